Public Partial Module modTunnels

    ''' <summary>
    ''' Opens (or finds) the tunnel of this console to a computer and returns its name: the agent
    ''' is asked to join the tunnel (command 127) through the session's mediator and the local end
    ''' is started (FireTunnel). A tunnel for a redirector (redir) closes with it unless keepOpen;
    ''' reason is recorded with the session.
    ''' </summary>
    Public Function StartTunnel(computerId As Integer, redir As Boolean, Optional keepOpen As Boolean = False, Optional reason As String = "") As String
        Dim name As String = "Tunnel_" & TunnelID & "_" & objConfig.Username & "_" & getComputerName(computerId) & "_" & computerId
        If Tunnels IsNot Nothing AndAlso Tunnels.ContainsKey(name) Then Return name
        Dim mediator As String = CStr(objConfig.Prop("TunnelMediator", objConfig.Main("RedirHost")))
        Dim port As Integer = CInt(Val(objConfig.Prop("TunnelMediatorPort", objConfig.Main("RedirPort"))))
        Dim password As String = Guid.NewGuid().ToString("N").Substring(0, 16)
        Dim relay As String = CStr(objConfig.Prop("TunnelRelay", ""))
        modCommands.sendCommand(computerId, modEnums.RemoteCommandIDs.CreateTunnel, TunnelID & "|" & mediator & "|" & port & "|" & password & "|" & relay)
        If CBool(objConfig.Prop("NewTunnels", "False")) Then
            StartNewTunnel(name, computerId, redir AndAlso Not keepOpen, If(reason, ""))
        Else
            FireTunnel(TunnelID.ToString(), computerId.ToString(), mediator, port, password, name, computerId, redir AndAlso Not keepOpen, If(reason, ""), relay)
        End If
        Return name
    End Function

    ''' <summary>
    ''' The local end of a new (peer-to-peer) tunnel: a clsTunnel under the tunnel's name, whose
    ''' start, end and redirectors the tunnel manager follows; the tunnel panel is told it opens.
    ''' </summary>
    Private Sub StartNewTunnel(name As String, computerId As Integer, closeWithRedirector As Boolean, reason As String)
        Dim tunnel As New clsTunnel With {.Name = name, .ComputerID = computerId, .ComputerName = getComputerName(computerId), .KeepRunning = Not closeWithRedirector, .mReason = reason}
        Dim manager As RemoteConnections.Tunnels.Interfaces.ITunnelManager = objConfig.TunnelManager
        If manager IsNot Nothing Then
            AddHandler tunnel.TunnelStarted, AddressOf manager.TunnelStartedHandler
            AddHandler tunnel.TunnelFinished, AddressOf manager.TunnelFinishedHandler
            AddHandler tunnel.RedirectorStarted, AddressOf manager.RedirectorStartedHandler
            AddHandler tunnel.RedirectorStopped, AddressOf manager.RedirectorStoppedHandler
        End If
        Tunnels(name) = tunnel
        MessagingService.MessagingService.Instance.Publish(New MessagingService.InternalCommands.Tunnel.OpeningTunnelMessage(computerId, tunnel.ComputerName))
        tunnel.Start()
    End Sub

    ''' <summary>
    ''' Opens a "probe://computer|address" link: the HTTP Connect redirector (-2) runs through the
    ''' computer (the probe of the address's network) to the address.
    ''' </summary>
    Public Function RunLinkRedirector(computerId As Integer, address As String) As String
        Return RunRedirector(-2, computerId, address, 0, computerId)
    End Function
End Module
