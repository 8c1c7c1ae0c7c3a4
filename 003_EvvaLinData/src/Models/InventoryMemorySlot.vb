' Holds one memory slot of a computer with its module's size, speed and identifiers, keyed by
' SlotHandle plus ComputerId.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_memoryslots")>
Public Class InventoryMemorySlot

    <Key>
    <Column(Order:=1)>
    Public Property SlotHandle As Integer

    ''' <summary>
    ''' Order 2 puts ComputerId second in the key, after SlotHandle, so the same handle can recur on
    ''' other computers.
    ''' </summary>
    <Column(Order:=2), Key()>
    Public Property ComputerId As Integer

    Public Property Name As String
    Public Property Bank As String
    Public Property FormFactor As Integer
    Public Property TotalWidth As Integer
    Public Property DataWidth As Integer
    Public Property Size As Integer
    Public Property MemoryType As Integer
    Public Property Speed As Integer
    Public Property Manufacturer As String
    Public Property SerialNumber As String
    Public Property PartNumber As String
    Public Property AssetTag As String
    Public Property DateUpdated As DateTime

End Class
End Namespace
