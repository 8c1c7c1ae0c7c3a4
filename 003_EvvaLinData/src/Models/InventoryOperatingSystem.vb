' Holds the operating system record of a computer; ComputerId alone is the key, so each computer
' has at most one row here, unlike the multi-row inventory tables.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_operatingsystem")>
Public Class InventoryOperatingSystem

    <Key>
    Public Property ComputerId As Integer
    Public Property Name As String
    Public Property MajorVersion As Integer
    Public Property MiniorVersion As Integer
    Public Property Version As String
    Public Property ServicePack As Decimal
    Public Property ServicePackName As String
    Public Property ProductType As Integer
    Public Property Suite As Integer
    Public Property ProductInfo As Integer
    Public Property Licensed As Integer
    Public Property Tablet As Integer
    Public Property Starter As Integer
    Public Property MediaCenter As Integer
    Public Property BaseFolder As String
    Public Property SystemDrive As String
    Public Property NoGUI As Integer
    ''' <summary>
    ''' A Visual Basic identifier cannot start with a digit, so the property takes another name and
    ''' this attribute maps it to the column 64Bit.
    ''' </summary>
    <Column("64Bit")>
    Public Property SixityFourBit As Integer
    Public Property Domain As String
    Public Property DomainController As Integer
    Public Property Server As Integer
    Public Property InstallDate As DateTime
    Public Property DateUpdated As DateTime
End Class
End Namespace
