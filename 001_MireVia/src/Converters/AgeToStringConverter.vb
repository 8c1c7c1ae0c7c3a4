' Formats a day count as the number followed by " d", and shows "- -" for missing, non-numeric or
' negative input; ConvertBack throws.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters

    ''' <summary>
    ''' Converts age in integer days to string representation
    ''' </summary>
    Public Class AgeToStringConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse Not IsNumeric(value) Then Return "- -"

            Dim _age As Integer = CInt(value)

            ' Values above 9999 are capped, so 10000 gives "9999+ d" and 42 gives "42 d"; CInt
            ' rounds fractional input, so "3.6" shows "4 d".
            If _age > 9999 Then
                Return "9999+ d"
            ElseIf _age < 0 Then
                Return "- -"
            Else
                Return String.Format("{0} {1}", _age, "d")
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException
        End Function
    End Class
End Namespace
