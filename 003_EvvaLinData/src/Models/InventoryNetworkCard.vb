' Holds one network adapter of a computer, with addressing, link state and traffic counters, keyed
' by ComputerId plus PnPDeviceId so each computer lists an adapter once.
Imports System.ComponentModel.DataAnnotations
Namespace Models
<Table("inv_networkcard")>
Public Class InventoryNetworkCard
    <Key>
    <Column(Order:=1)>
    Public Property ComputerId As Integer

    <Key>
    <Column(Order:=2)>
    Public Property PnPDeviceId As String

    Public Property AdapterType As String
    Public Property MAC As String
    Public Property IPAddress As String
    Public Property NetMask As String
    Public Property Gateway As String
    Public Property DateUpdated As DateTime
    Public Property IPv6 As String
    Public Property Status As String
    Public Property Speed As Integer
    Public Property Description As String
    ''' <summary>
    ''' Long holds counts beyond Integer's maximum of 2,147,483,647, which about two gigabytes of
    ''' traffic would exceed.
    ''' </summary>
    Public Property BytesRec As Long
    Public Property BytesSent As Long
    Public Property MTU As Integer
    Public Property DHCPEnabled As Integer
    Public Property RoutingEnabled As Integer

End Class
End Namespace
