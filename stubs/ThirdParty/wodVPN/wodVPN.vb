' Stand-in for WeOnlyDo's wodVPN COM component (Interop.wodVPN), the peer-to-peer VPN/tunnel engine
' of the old tunnels (frmTunnel, modTunnels.TestTunnels). The engine itself can't be had, so this
' stand-in keeps the settings the program gives it, hands out the port asked for, and never finds
' or connects a peer: State stays Disconnected, no Connected/SearchDone event is ever raised and
' channels can't be built, so a tunnel waits and then closes on its own time-outs.
Imports System.Runtime.InteropServices

Namespace Interop.wodVPN

    Public Enum EncryptionEnum
        encNone = 0
        encAES128 = 1
        encAES256 = 2
    End Enum

    Public Enum SearchEnum
        SrchUDPSingle = 0
    End Enum

    Public Enum StatesEnum
        Disconnected = 0
        Listening = 1
        Searching = 2
        Connecting = 3
        Connected = 4
    End Enum

    ''' <summary>
    ''' Kind of a channel; the program passes its redirector's tunnel type number (0 = TCP port
    ''' forward, as used for VNC).
    ''' </summary>
    Public Enum ChannelTypesEnum
        TCPForward = 0
    End Enum

    Public Interface IVPNChannel
        Property Name As String
        ReadOnly Property Activated As Boolean
        ReadOnly Property LocalAddress As String
        ReadOnly Property LocalPort As Integer
        ReadOnly Property RemoteAddress As String
        ReadOnly Property RemotePort As Integer
        ReadOnly Property BytesUpload As Long
    End Interface

    Public Class VPNChannel
        Implements IVPNChannel
        Public Property Name As String = "" Implements IVPNChannel.Name
        Public ReadOnly Property Activated As Boolean = False Implements IVPNChannel.Activated
        Public ReadOnly Property LocalAddress As String = "" Implements IVPNChannel.LocalAddress
        Public ReadOnly Property LocalPort As Integer Implements IVPNChannel.LocalPort
        Public ReadOnly Property RemoteAddress As String = "" Implements IVPNChannel.RemoteAddress
        Public ReadOnly Property RemotePort As Integer Implements IVPNChannel.RemotePort
        Public ReadOnly Property BytesUpload As Long Implements IVPNChannel.BytesUpload
    End Class

    ''' <summary>
    ''' The channels of a connection; without a peer none can be added.
    ''' </summary>
    Public Class VPNChannels
        Implements IEnumerable
        Private ReadOnly _items As New List(Of VPNChannel)

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Add(type As ChannelTypesEnum, localAddress As String, localPort As Integer, remoteAddress As String, remotePort As Integer) As VPNChannel
            Throw New COMException("Not connected")
        End Function

        Public Sub Remove(name As String)
            _items.RemoveAll(Function(c) c.Name = name)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class VPNInterface
        Public Property Name As String = ""
        Public Property LocalIP As String = "0.0.0.0"
        Public Property RedirectActive As Boolean
        Public Property MediaStatus As Boolean
    End Class

    ''' <summary>
    ''' The virtual network adapters of the engine: the stand-in installs none.
    ''' </summary>
    Public Class VPNInterfaces
        Private ReadOnly _items As New List(Of VPNInterface)

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As VPNInterface
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As VPNInterface
            Get
                Return _items.Find(Function(i) i.Name = name)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The TCP fall-back of a connection (through a relay host); the relay is never reached.
    ''' </summary>
    Public Class VPNTCPHandler
        Public Property RemoteTCPHost As String = ""
        Public Property RemoteTCPPort As Integer
        Public ReadOnly Property LocalUDPPort As Integer

        Public Sub Connect(remoteId As String)
        End Sub
    End Class

    <ComVisible(True), Guid("459C65ED-AA9C-4CF1-9A24-7685505F919A"), ProgId("wodVPN.wodVPNCom")>
    Public Class wodVPNCom
        Public Event ChannelStart(Chan As VPNChannel, ByRef Allow As Boolean)
        Public Event Disconnected(ErrorCode As Integer, ErrorText As String)
        Public Event IncomingText(Message As String)
        Public Event TCPConnected(RemoteID As String)
        Public Event Connected(PeerID As String, IP As String, Port As Integer)
        Public Event FindMTUDone(MTU As Integer, ErrorCode As Integer, ErrorText As String)
        Public Event SearchDone(IP As String, Port As Integer, ErrorCode As Integer, ErrorText As String)
        Public Event UPnPMapping(IntIP As String, IntPort As Integer, ExtIP As String, ExtPort As Integer)

        Public Property LicenseKey As String = ""
        Public Property Threads As Boolean
        Public Property RetryWait As Integer
        Public Property RetryCount As Integer
        Public Property UseUPnP As Boolean
        Public Property Password As String = ""
        Public Property Encryption As EncryptionEnum
        Public Property Timeout As Integer
        Public Property MyID As String = ""
        Public Property MTU As Integer = 1450
        Public ReadOnly Property Channels As New VPNChannels
        Public ReadOnly Property VPNInterfaces As New VPNInterfaces
        Public ReadOnly Property TCPHandler As New VPNTCPHandler

        Private _state As StatesEnum = StatesEnum.Disconnected

        Public ReadOnly Property State As StatesEnum
            Get
                Return _state
            End Get
        End Property

        Public ReadOnly Property StateText As String
            Get
                Select Case _state
                    Case StatesEnum.Listening : Return "Listening"
                    Case StatesEnum.Searching : Return "Searching"
                    Case Else : Return "Not connected"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Starts listening on the given UDP port and returns it.
        ''' </summary>
        Public Function Start(port As Integer) As Integer
            _state = StatesEnum.Listening
            Return port
        End Function

        ''' <summary>
        ''' Looks for the peer through the search server; the stand-in never finds it.
        ''' </summary>
        Public Sub Search(kind As SearchEnum, peerId As String, server As String, port As Integer)
            _state = StatesEnum.Searching
        End Sub

        Public Sub Connect(ip As String, port As Integer)
            _state = StatesEnum.Searching
        End Sub

        Public Sub SendText(text As String, reliable As Boolean)
            Throw New COMException("Not connected")
        End Sub

        Public Sub FindMTU(tries As Integer)
        End Sub

        Public Sub Disconnect()
            _state = StatesEnum.Listening
        End Sub

        Public Sub [Stop]()
            _state = StatesEnum.Disconnected
        End Sub
    End Class
End Namespace
