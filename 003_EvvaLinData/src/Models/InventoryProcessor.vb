' Holds one processor of a computer, with cache sizes, core and thread counts and feature values,
' keyed by ProcessorHandle then ComputerId so handles can repeat across computers.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_processor")>
Public Class InventoryProcessor

    <Key>
    <Column(Order:=1)>
    Public Property ProcessorHandle As Integer

    <Key>
    <Column(Order:=2)>
    Public Property ComputerId As Integer

    Public Property Socket As String
    Public Property Enabled As Integer
    Public Property Family As Integer
    Public Property Manufacturer As String
    Public Property Speed As Integer
    Public Property L1Cache As Integer
    Public Property L2Cache As Integer
    Public Property L3Cache As Integer
    Public Property SerialNumber As String
    Public Property PartNumber As String
    Public Property Cores As Integer
    Public Property Threads As Integer
    ''' <summary>
    ''' With no Column attribute this property maps to a column named SixityFourBit, not to 64Bit as
    ''' in InventoryOperatingSystem.
    ''' </summary>
    Public Property SixityFourBit As Integer
    Public Property DEP As Integer
    Public Property Virutalization As Integer
    Public Property PowerControl As Integer
    Public Property HardwareThread As Integer
    Public Property DateUpdated As DateTime
    Public Property Name As String
End Class
End Namespace
