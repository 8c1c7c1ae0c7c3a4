Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Chooses a font size from the length of the value's text, not its numeric size.
''' </summary>
Public Class PercentLabelFontSizeConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Text longer than two characters, such as "100", gets the smaller size.
        If value.ToString.Length > 2 Then Return 62
        ' Texts of up to two characters, such as "50", "7" or an empty string, keep the larger
        ' size.
        Return 72
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Any binding using this converter must be one-way, because converting back always throws.
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
