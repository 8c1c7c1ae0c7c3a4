' Supplies the second pipe-separated segment of an extra field's Fill string as its tooltip, or
' Nothing when that segment is absent.
Imports System.Globalization
Imports System.Windows.Data

Namespace Classes.Converters
    Public Class ExtraDataFieldFillToTooltipConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim Fill As String = DirectCast(value, String)
            Dim result = Fill.Split("|"c)

            ' "A~B|Pick one|1" gives "Pick one", while "A" and "A|" both give Nothing rather than
            ' an empty string.
            If (result.Length > 1 AndAlso Not String.IsNullOrEmpty(result(1))) Then
                Return result(1)
            End If
            Return Nothing

        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
