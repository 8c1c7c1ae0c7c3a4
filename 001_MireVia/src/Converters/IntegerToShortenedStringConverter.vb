' Shortens numbers above 999 into thousands with a "k" suffix.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class IntegerToShortenedStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim number As Double = CType(value, Double)
        If number > 999 Then
            ' 1500 has a remainder, so it gives "1.5k" with one decimal. 2000 has none, so it
            ' gives "2k". 999 and below print as is.
            If number Mod 1000 > 0 Then
                ' No format provider is passed, so the decimal separator follows the current
                ' culture, not the culture argument.
                Return String.Format("{0:F1}k", number / 1000)
            End If
            Return String.Format("{0}k", number / 1000)
        Else
            Return number.ToString()
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
