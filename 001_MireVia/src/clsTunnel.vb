''' <summary>
''' Stand-in for the peer-to-peer tunnel to an agent (the "new tunnels" of the P2P engine, which
''' is not available here): it keeps the tunnel's state and its redirectors and sends nothing,
''' so a tunnel never connects. Code that opens tunnels falls back to the TCP redirectors.
''' </summary>
Public Class clsTunnel
    Implements IDisposable

    Public Property Name As String = ""
    Public Property ComputerID As Integer
    Public Property ComputerName As String = ""
    Public ReadOnly Property TimeCreated As Date = Date.Now
    Public Property LastTunnelActivity As Date = Date.Now
    Public Property LogLevel As Integer
    Public Property KeepRunning As Boolean
    ''' <summary>Megabytes a second measured by the last bandwidth test.</summary>
    Public Property Bandwidth As String = "0"
    Public ReadOnly Property Redirectors As New Hashtable
    ''' <summary>The console command that asked the agent for this tunnel.</summary>
    Public Property CommandID As Integer
    ''' <summary>When the local end was started (Start); Date.MinValue before.</summary>
    Public Property TimeStarted As Date = Date.MinValue
    ''' <summary>Set by the user to keep the tunnel from being tested.</summary>
    Public Property DisabledTest As Boolean

    ' How the peers reach each other once connected: through a relay (peerRelay, Relay,
    ' RelayPort) or directly by TCP or UDP (PeerTCP, PeerAddress, PeerPort); ConnectionType names
    ' it. Nothing is set while the tunnel is not connected.
    Public Property peerRelay As Boolean
    Public Property Relay As String = ""
    Public Property RelayPort As Integer
    Public Property PeerTCP As Boolean
    Public Property PeerAddress As String = ""
    Public Property PeerPort As Integer
    Public Property ConnectionType As String = ""

    ''' <summary>Round-trip times of the pings (ms): the average and the last one.</summary>
    Public Property PingTimeAvg As Double
    Public Property PingTimeLast As Double

    ''' <summary>
    ''' Progress of a bandwidth test: bytes sent (Position) of Size, and the rate so far.
    ''' </summary>
    Public Event BandwitdhProgressChanged(Position As Long, Size As Long, Bandwidth As Double)

    Public mFinished As Boolean
    Public mReason As String = ""

    ' What the tunnel manager follows (ITunnelManager's handlers): the local end started, the
    ' tunnel ended (once), a redirector began or ended on it.
    Public Event TunnelStarted(sender As clsTunnel)
    Public Event TunnelFinished(sender As clsTunnel, errorCode As Integer, errorText As String)
    Public Event RedirectorStarted(sender As clsTunnel, redirector As RemoteConnections.Redirectors.Classes.Redirector)
    Public Event RedirectorStopped(sender As clsTunnel, redirector As RemoteConnections.Redirectors.Classes.Redirector)

    ''' <summary>False: without the P2P engine the tunnel never connects.</summary>
    Public ReadOnly Property Connected As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Started As Boolean
        Get
            Return Not mFinished
        End Get
    End Property

    Public ReadOnly Property Finished As Boolean
        Get
            Return mFinished
        End Get
    End Property

    Public ReadOnly Property Reason As String
        Get
            Return mReason
        End Get
    End Property

    Public ReadOnly Property TunnelStatus As String
        Get
            Return String.Format("Tunnel {0} to {1} ({2}): {3}, {4} redirector(s){5}", Name, ComputerName, ComputerID,
                                 If(mFinished, "finished", "not connected"), Redirectors.Count, If(mReason = "", "", ". " & mReason))
        End Get
    End Property

    ''' <summary>
    ''' Text for the agent; False, as nothing can be sent without a connection.
    ''' </summary>
    Public Function SendText(text As String) As Boolean
        Return Connected
    End Function

    ''' <summary>
    ''' Starts the local end once the agent waits for the connection.
    ''' </summary>
    Public Sub Start()
        TimeStarted = Date.Now
        LastTunnelActivity = Date.Now
        RaiseEvent TunnelStarted(Me)
    End Sub

    ''' <summary>
    ''' Pings the agent over the tunnel; the answer updates PingTimeLast and PingTimeAvg. A tunnel
    ''' that is not connected cannot ping, so the times stay.
    ''' </summary>
    Public Sub Ping()
        If Not Connected Then Return
        LastTunnelActivity = Date.Now
    End Sub

    ''' <summary>
    ''' Sends size bytes to the agent and reports the progress; a tunnel that is not connected
    ''' sends nothing: the test ends at once with a bandwidth of 0.
    ''' </summary>
    Public Sub BandwidthTest(size As Integer)
        If Not Connected Then
            Bandwidth = "0"
            RaiseEvent BandwitdhProgressChanged(size, size, 0)
            Return
        End If
        LastTunnelActivity = Date.Now
    End Sub

    Public Sub AddRedirector(redirector As Object)
        Dim redir As RemoteConnections.Redirectors.Classes.Redirector = TryCast(redirector, RemoteConnections.Redirectors.Classes.Redirector)
        Dim key As String = If(redir?.mName, redirector.ToString())
        Redirectors(key) = redirector
        LastTunnelActivity = Date.Now
        If redir IsNot Nothing Then RaiseEvent RedirectorStarted(Me, redir)
    End Sub

    Public Sub RemoveRedirector(name As String)
        Dim redir As RemoteConnections.Redirectors.Classes.Redirector = TryCast(Redirectors(name), RemoteConnections.Redirectors.Classes.Redirector)
        Redirectors.Remove(name)
        LastTunnelActivity = Date.Now
        If redir IsNot Nothing Then RaiseEvent RedirectorStopped(Me, redir)
    End Sub

    Public Sub [Stop]()
        If mFinished Then Return
        mFinished = True
        If mReason = "" Then mReason = "Stopped"
        Redirectors.Clear()
        RaiseEvent TunnelFinished(Me, 0, "Stopped")
    End Sub

    Public Sub Close(state As Object)
        [Stop]()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub
End Class

''' <summary>
''' How much a tunnel logs (the values of TunnelTools.TunnelLoggingLevel).
''' </summary>
Public Enum Tunnel_Log_Level
    ltlNone = 0
    ltlInfo = 2
    ltlVerbose = 5
End Enum
