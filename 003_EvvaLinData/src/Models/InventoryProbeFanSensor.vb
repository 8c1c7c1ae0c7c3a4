' Holds one sensor reading per computer and SensorId, with the current Value and its MaxValue
' stored as Decimal.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_probefansensor")>
Public Class InventoryProbeFanSensor
    <Key>
    <Column(Order:=1)>
    Public Property ComputerId As Integer

    <Key>
    <Column(Order:=2)>
    Public Property SensorId As Integer

    Public Property Sensor As String
    Public Property Monitor As String
    Public Property Value As Decimal
    Public Property DeviceType As Integer
    Public Property MaxValue As Decimal

End Class
End Namespace
