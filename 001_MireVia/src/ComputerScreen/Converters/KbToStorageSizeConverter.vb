Imports System.Windows.Data
Imports System.Globalization
Namespace ComputerScreen.Converters
''' <summary>
''' Formats a kilobyte count as a KB, MB or GB display string for a WPF binding, converting one way
''' only and ignoring the culture argument.
''' </summary>
Public Class KbToStorageSizeConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' Value is in KB. The comparisons are strict, so 1024 shows "1024 KB" and 1536 shows "1.50
        ' MB".
        Dim kilobytes As Integer = CInt(value)
        ' 1048576 is 1024 × 1024, so 1048576 itself is not over it and falls to the MB branch as
        ' "1024.00 MB"; negative counts reach the KB branch.
        If kilobytes > 1048576 Then
            ' VB "/" divides as Double, so 1572864 gives "1.50 GB".
            Return String.Format("{0} GB", (kilobytes / 1048576).ToString("F2"))
        ElseIf kilobytes > 1024 Then
            Return String.Format("{0} MB", (kilobytes / 1024).ToString("F2"))
        Else
            Return String.Format("{0} KB", kilobytes)
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
