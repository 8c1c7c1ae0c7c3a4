' Enables a link only when the bound value exists and its text is not "0".
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class LinkEnabledConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Both the integer 0 and the string "0" give False, and so does Nothing.
        Return value IsNot Nothing AndAlso value.ToString <> "0"
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
