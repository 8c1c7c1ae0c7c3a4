' Chooses a font size for deployment statistic labels from a text length. The label kind is passed
' as a LabelTypes converter parameter.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class DeploymentStatFontSizeConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The value is the text length, and the thresholds below compare against it strictly.
        Dim textLength As Integer = CInt(value)
        Select Case CType(parameter, LabelTypes)
            Case LabelTypes.OverallDeploymentNumber
                ' For example, a length of 260 fails the first test and passes "> 250", giving 64.
                ' A length of exactly 200 falls through to 32.
                If textLength > 275 Then
                    Return 72.0
                ElseIf textLength > 250 Then
                    Return 64.0
                ElseIf textLength > 225 Then
                    Return 56.0
                ElseIf textLength > 200 Then
                    Return 48.0
                Else
                    Return 32.0
                End If

            Case LabelTypes.OverallDeploymentPercentLabel
                ' The percent label gets 28 above 225, 20 from 201 to 225, and 32 at 200 or below.
                If textLength > 275 Then
                    Return 28.0
                ElseIf textLength > 250 Then
                    Return 28.0
                ElseIf textLength > 225 Then
                    Return 28.0
                ElseIf textLength > 200 Then
                    Return 20.0
                Else
                    Return 32.0
                End If

            ' Any other label type uses the default size of 32.
            Case Else
                Return 32.0
        End Select
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
