' Chooses a row brush from three bound values: a selected flag, the row's ProcessClassification
' and a maximum classification. The three brushes it returns are supplied through its properties.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports EvvaLinCommon.ManagedEnums

Namespace ComputerScreen.Converters
Public Class ProcessRowToColorConverter
    Implements IMultiValueConverter

    Public Property SelectedBrush As SolidColorBrush
    Public Property NotSelectedBrush As SolidColorBrush
    Public Property ClassificationBrush As SolidColorBrush

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' If the count is not three, or until all three bindings have produced values, the row
        ' gets NotSelectedBrush.
        If values.Count <> 3 OrElse values(0) Is DependencyProperty.UnsetValue OrElse values(1) Is DependencyProperty.UnsetValue OrElse values(2) Is DependencyProperty.UnsetValue Then
            Return NotSelectedBrush
        End If
        ' values(0) must be a Boolean and the other two must be ProcessClassification values, or
        ' DirectCast throws.
        Dim isSelected As Boolean = DirectCast(values(0), Boolean)
        Dim classification As ProcessClassification = DirectCast(values(1), ProcessClassification)
        Dim maxClassification As ProcessClassification = DirectCast(values(2), ProcessClassification)
        ' A row whose classification equals the maximum gets ClassificationBrush even when it is
        ' selected, so that highlight wins over selection.
        If classification = maxClassification Then
            Return ClassificationBrush
        ElseIf isSelected Then
            Return SelectedBrush
        Else
            Return NotSelectedBrush
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
