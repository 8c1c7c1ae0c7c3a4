' Formats a numeric compliance value as a percentage string, showing "N/A" for null, non-numeric
' or negative input.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ComplianceToStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' IsNumeric also accepts numeric strings, which are then parsed below.
        If value Is Nothing OrElse Not IsNumeric(value) Then Return "N/A"
        Dim doubleValue As Double = Double.Parse(value.ToString())
        If doubleValue < 0 Then Return "N/A"
        ' For example, 87.5 becomes "87.5 %".
        Return String.Format("{0} {1}", doubleValue, "%")
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
