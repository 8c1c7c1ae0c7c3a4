' Colours an extra field's text red when the last pipe-separated segment of its Fill string is
' exactly "1", and white otherwise. ConvertBack throws, so the binding is one-way.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls.Primitives

Namespace Classes.Converters
    Public Class ExtraDataFieldFillToForegroundConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            Dim Fill As String = DirectCast(value, String)
            Dim result = Fill.Split("|"c)

            ' Only "1" counts here, while the font-weight converter also accepts "2", so "X|Tip|2"
            ' shows bold but stays white.
            If (result.Length > 1 AndAlso result.Last() = "1") Then
                Return New SolidColorBrush(Colors.Red)
            End If
            Return New SolidColorBrush(Colors.White)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
