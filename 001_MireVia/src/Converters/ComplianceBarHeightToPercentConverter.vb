Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Maps a bar height onto a 0–100 percent scale, where a height of 220 counts as full.
''' </summary>
Public Class ComplianceBarHeightToPercentConverter
    Implements IValueConverter
    ''' <summary>
    ''' IsNumeric also accepts numeric strings, so "110" gives 50 like the number does, and the
    ''' result is boxed as an Integer.
    ''' </summary>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Divides by 2.2 and rounds, e.g. 220 gives 100 and 110 gives 50. Non-numeric input gives
        ' 0.
        If IsNumeric(value) Then Return CInt((CDbl(value) / 2.2))
        Return 0
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Only one-way bindings are supported, since converting back always throws.
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
