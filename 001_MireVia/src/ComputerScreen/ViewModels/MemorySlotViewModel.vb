' Holds the details of one memory slot as plain settable properties for display. The empty
' constructor lets callers create the object first and fill each property afterwards. It adds no
' logic beyond inheriting ViewModelBase.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
    Public Class MemorySlotViewModel : Inherits ViewModelBase

        Public Property Name() As String
        Public Property Bank() As String
        Public Property FormFactor() As String
        Public Property TotalWidth() As Int32
        Public Property Size() As Int32
        Public Property MemoryType() As String
        Public Property Speed() As Int32
        Public Property Manufacturer() As String
        Public Property SerialNumber() As String
        Public Property PartNumber() As String
        Public Property AssetTag() As String

        Public Sub New()

        End Sub

    End Class
End Namespace
