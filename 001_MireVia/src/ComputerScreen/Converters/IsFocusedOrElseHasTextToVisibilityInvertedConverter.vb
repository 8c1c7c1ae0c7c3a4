' Hides an element while a control is focused or has text, and shows it when the control is both
' unfocused and empty.
Imports System.Windows
Imports System.Windows.Data

Namespace ComputerScreen.Converters
Public Class IsFocusedOrElseHasTextToVisibilityInvertedConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' values(0) is the IsFocused state; anything other than a Boolean counts as not focused.
        Dim isFocused As Boolean = False
        'Value 0: IsFocused property
        If TypeOf values(0) Is Boolean Then
            isFocused = CBool(values(0))
        End If
        'Value 1: Text property
        Dim hasText As String = String.Empty
        ' values(1) is the text; a missing or non-string value counts as empty.
        If TypeOf values(1) Is String Then
            hasText = values(1).ToString
        End If
        If isFocused OrElse Not String.IsNullOrEmpty(hasText) Then
            ' Hidden, not Collapsed, so the element keeps its layout space.
            Return Visibility.Hidden
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
