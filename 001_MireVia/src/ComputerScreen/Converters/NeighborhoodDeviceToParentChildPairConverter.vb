' Bundles a TreeView and a NetworkNeighborhoodDevice from a multi-binding into a single Tuple, so
' that both travel as one bound value.
Imports System.Globalization
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace ComputerScreen.Converters
Public Class NeighborhoodDeviceToParentChildPairConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim parentTree As TreeView = TryCast(values(0), TreeView)
        Dim device As Classes.NetworkNeighborhoodDevice = TryCast(values(1), Classes.NetworkNeighborhoodDevice)
        ' Returns Nothing if values(0) is not a TreeView or values(1) is not a
        ' NetworkNeighborhoodDevice, which includes bindings that have not yet produced a value.
        If parentTree Is Nothing OrElse device Is Nothing Then
            Return Nothing
        End If
        Return New Tuple(Of TreeView, Classes.NetworkNeighborhoodDevice)(parentTree, device)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
