' Hides a footer item when it is the last element of its collection. The multi-binding supplies
' the item and then the collection, and the converter returns Collapsed only when the collection's
' last element equals the item.
Imports System.Windows
Imports System.Windows.Data

Namespace ControlCenter.Controls.FooterItems.Converters
Public Class LastItemToVisibilityConverter
    Implements IMultiValueConverter


    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' A wrong value count or a second value that is not an IEnumerable(Of Object) makes the
        ' converter fall back to Visible.
        If values Is Nothing OrElse values.Count() <> 2 OrElse Not TypeOf values(1) Is IEnumerable(Of Object) Then
            Return Visibility.Visible
        End If
        Dim vals As IEnumerable(Of Object) = TryCast(values(1), IEnumerable(Of Object))
        If vals Is Nothing OrElse vals.Count = 0 Then
            Return Visibility.Visible
        End If

        ' The comparison uses the element's Equals, so an equal but separate object also counts as
        ' last.
        If vals.Last().Equals(values(0)) Then
            Return Visibility.Collapsed
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes As Type(), parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
