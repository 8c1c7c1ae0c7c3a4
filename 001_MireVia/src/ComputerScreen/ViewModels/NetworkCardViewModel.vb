' Wraps one InventoryNetworkCard for display, copying and converting its fields once in the
' constructor. It also acts as a search-engine item by exposing the adapter type as a search
' string. ToString returns the card's description.
Imports EvvaLin.Data.Access.Models
Imports System
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets

Namespace ComputerScreen.ViewModels
	Public Class NetworkCardViewModel : Inherits IxbeDor.ViewModelBase : Implements MireVia.ComputerScreen.Interfaces.ISearchEngineItem

		Public Property Name() As String

		Public Property AdapterType() As String

		Public Property Status() As String

		Public Property MacAddress() As String

        Public Property IpAddress() As String

        Public Property NetMask() As String

		Public Property Gateway() As String

		Public Property IPv6() As String

		Public Property Manufacturer() As String

		Public Property LinkSpeed() As Int32

		Public Property MTU() As Int32

		Public Property DhcpEnabled() As Boolean

		Public Property RoutingEnabled() As Boolean

		Public Property BytesReceived() As Int64

		Public Property BytesSent() As Int64

		Public ReadOnly Property SearchString() As String Implements MireVia.ComputerScreen.Interfaces.ISearchEngineItem.SearchString
			Get
				' The search string is the adapter type followed by " +DRIVER". Without an adapter
				' type, the string is empty.
				If Not String.IsNullOrEmpty(Me.AdapterType) Then
					Return String.Concat(Me.AdapterType, " +DRIVER")
				End If
				Return String.Empty
			End Get
		End Property

		Public Sub New(ByVal model As InventoryNetworkCard)
			Me.Name = model.Description
			Me.Manufacturer = String.Empty
			Me.AdapterType = model.AdapterType
			Me.Status = model.Status
			Me.MacAddress = model.MAC
            Me.IpAddress = model.IPAddress
            Dim maskAddressResult As System.Net.IPAddress = Nothing
            ' The mask is kept only if it parses as an IP address; anything else, including a
            ' missing value, shows as "--". The parsed address itself is discarded.
            Me.NetMask = If(System.Net.IPAddress.TryParse(model.NetMask, maskAddressResult), model.NetMask, "--")
			Me.Gateway = model.Gateway
			Me.IPv6 = model.IPv6
			' Integer division by one million, so 1,000,000,000 becomes 1000 and anything below
			' 1,000,000 becomes 0.
			Me.LinkSpeed = model.Speed \ 1000000
			Me.MTU = model.MTU
			' Only the value 1 counts as enabled; any other number gives False.
			Me.DhcpEnabled = If(model.DHCPEnabled = 1, True, False)
			Me.RoutingEnabled = If(model.RoutingEnabled = 1, True, False)
			Me.BytesReceived = model.BytesRec
			Me.BytesSent = model.BytesSent
		End Sub

		Public Overrides Function ToString() As String
			Return Me.Name
		End Function
	End Class

End Namespace
