' Holds one inventoried device and its driver details per computer; the key of ComputerId then
' PNPDeviceId lets a device identifier repeat across computers but only once within one.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_devices")>
Public Class InventoryDevice

    <Key>
    <Column(Order:=1)>
    Public Property ComputerId As Integer

    <Key>
    <Column(Order:=2)>
    Public Property PNPDeviceId As String

    Public Property Name As String
    Public Property DeviceType As String
    Public Property DriverVersion As String
    Public Property DriverDate As DateTime
    Public Property DriverName As String
    Public Property DriverFile As String
    Public Property Manufacturer As String
    Public Property DateUpdated As DateTime
End Class
End Namespace
