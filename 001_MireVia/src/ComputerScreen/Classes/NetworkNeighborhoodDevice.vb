' Tree node for network neighborhood devices; the constructor gives Children an empty list, so
' children can be appended without null checks.
Option Strict On

Namespace ComputerScreen.Classes
    Public Class NetworkNeighborhoodDevice

        Public Sub New()
            Me.Children = New List(Of NetworkNeighborhoodDevice)
        End Sub
        Public Property Type As EvvaLinCommon.ManagedEnums.NetworkNeighborhoodDeviceType
        Public Property Name As String
        Public Property ParentName As String
        Public Property Children As List(Of NetworkNeighborhoodDevice)
    End Class
End Namespace
