' Opens and supervises one peer-to-peer VPN tunnel from this agent to a remote computer, then
' layers named port redirectors and their helper programs over it. Load starts the VPN on a
' randomized local port and searches for the peer. SearchDone, TCPConnected, Connected and
' FindMTUDone then carry the connection forward, falling back to a TCP relay when the UDP path
' fails. Timer1_Tick polls the connection, enforces the command and connect timeouts, watches
' redirector processes and reports status to the main form. AddRedirector waits, pumping messages,
' until Connected is set, then opens channels and launches programs. The shared flags mFinished
' and Connected coordinate everything: setting mFinished makes the next tick close the form, and
' the closing handler ends processes and stops the VPN.
Imports IxbeDor
Imports MireVia.modMain

Public Class frmTunnel
    ''' <summary>
    ''' Redirector objects keyed by their mName. Created in Load, filled by AddRedirector, pruned by
    ''' RedirectorMaint and RemoveRedirector, and scanned on each tick for exited processes.
    ''' </summary>
    Public Redirectors As Hashtable
    Friend WithEvents VPN As Interop.wodVPN.wodVPNCom
    ''' <summary>
    ''' Set true by a disconnect, a timeout, a failed send or closing. The next timer tick then
    ''' closes the form, and every wait loop in AddRedirector exits early when it sees it.
    ''' </summary>
    Public mFinished As Boolean
    Public mName As String
    ''' <summary>
    ''' The local port the VPN actually started on, as text, filled in Load.
    ''' </summary>
    Public mPort As String = ""
    Public mComputerID As Integer
    Public mReason As String
    Public ComputerName As String
    Public mLocalAgentID As String
    Public mTunnelPassword As String
    Public mControlCenterID As String
    Public mSearchServer As String
    Public mSearchPort As Integer
    Public Started As Boolean
    ''' <summary>
    ''' True only once the tunnel is usable. That happens after MTU discovery or, when
    ''' TUNNELAgentConnect is on, after the peer sends an "S" message. AddRedirector waits on this
    ''' flag.
    ''' </summary>
    Public Connected As Boolean
    ''' <summary>
    ''' Running total of upload bytes across channels. It grows only by the positive difference
    ''' between the current tick's total and LastBytesOut.
    ''' </summary>
    Private BytesOut As Long
    Public KeepRunning As Boolean
    Private HadRedirectors As Boolean
    ''' <summary>
    ''' Count of characters passed to SendText, added to BytesOut for the displayed traffic figure.
    ''' </summary>
    Private TextSent As Long
    Private LastBytesOut As Long
    Private TimeStarted As Date
    ''' <summary>
    ''' Baseline for the 30-second connect timeout and the waiting countdown. Failover pushes it
    ''' forward 10 seconds.
    ''' </summary>
    Private CommandRecievedTime As Date
    Public CommandRecieved As Boolean
    Private SetTopmost As Boolean = False
    Public LastTunnelActivity As Date
    Public mRemoteHost As String
    Public mRemotePort As Integer
    Public mRelay As String
    Public mTCPHost As String
    Public mTCPPort As String
    Private Intr As Interop.wodVPN.VPNInterface
    ''' <summary>
    ''' Limits the tick path to starting the TCP relay once. Once it is set, the next connect
    ''' timeout closes the tunnel instead of retrying.
    ''' </summary>
    Private TCPStarted As Boolean = False
    Private DisconnectedTimes As Integer
    Private WasConnected As Boolean
    ''' <summary>
    ''' Stores the connection parameters only. The VPN object, redirector table and timer are
    ''' created in Load, so the VPN-backed methods expect the form to have loaded first.
    ''' </summary>
    Public Sub New(ByVal LocalAgentID As String, ByVal ControlCenterID As String, ByVal SearchServer As String, ByVal SearchPort As Integer, ByVal TunnelPassword As String, ByVal TunnelName As String, ByVal PCID As Integer, ByVal Reason As String,
Relay As String)

        mFinished = False
        CommandRecieved = False
        Started = False
        Connected = False
        mName = TunnelName
        mComputerID = PCID
        HadRedirectors = False
        mLocalAgentID = LocalAgentID
        mTunnelPassword = TunnelPassword
        mControlCenterID = ControlCenterID
        mSearchServer = SearchServer
        mSearchPort = SearchPort
        mReason = Reason
        mRelay = Relay
        LastTunnelActivity = Now()
        Intr = Nothing
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub frmTunnel_FormClosed(ByVal sender As Object,
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed

        Try
            ' Pairs with the List.Add in Load. Failures are ignored so closing never throws from
            ' here.
            g_OpenWindows.Close(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTunnel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Rand As Random
        Try
            ' Created here rather than in the constructor, so Redirectors is Nothing until the
            ' form loads; RedirectorMaint checks for that.
            Redirectors = New Hashtable
            ComputerName = modDBaseHelper.getComputerName(mComputerID)
            Me.Text = "Tunnel to " & ComputerName
            ' Gives a tag such as "Tunnel\42\PC01" for computer 42 named PC01. The tag serves as
            ' this window's key in g_OpenWindows.List.
            Me.Tag = "Tunnel\" & mComputerID & "\" & ComputerName
            CommandRecievedTime = Now()
            TimeStarted = Now()
            Try
                g_OpenWindows.List.Add(Me.Tag, Me)
                ' BeginInvoke posts the tunnel button creation to the main form's thread without
                ' waiting for it to finish.
                objFrmMain.BeginInvoke(New frmMain.add_TunnelButton_Delegate(AddressOf objFrmMain.add_TunnelButton), {Me, objFrmMain.pnlTunnels})
            Catch ex As Exception
            End Try
            VPN = New Interop.wodVPN.wodVPNCom()
            VPN.LicenseKey = "XXXX-XXXX-XXXX-XXXX"
            If objConfig.Prop("TunnelThreads", "True") Then
                VPN.Threads = True
            Else
                VPN.Threads = False
            End If
            ' Initial generous retry settings. SetCommandRecieved later shrinks RetryCount to the
            ' elapsed time plus ten.
            VPN.RetryWait = 1000
            VPN.RetryCount = 2000
            VPN.UseUPnP = objConfig.Prop("TunnelsUPNP", "True")
            ' With encryption on, the tunnel password is the shared key and TunnelAES256 picks
            ' AES-256 over AES-128. With it off, the password is cleared as well.
            If objConfig.Prop("EncryptTunnel", "True") Then
                VPN.Password = mTunnelPassword
                If objConfig.Prop("TunnelAES256", "False") Then
                    VPN.Encryption = Interop.wodVPN.EncryptionEnum.encAES256
                Else
                    VPN.Encryption = Interop.wodVPN.EncryptionEnum.encAES128
                End If
            Else
                VPN.Encryption = Interop.wodVPN.EncryptionEnum.encNone
                VPN.Password = ""
            End If
            ' Short timeout while searching and connecting. VPN_Connected raises it to 120 once
            ' the peer is reached.
            VPN.Timeout = 14
            VPN.MyID = mLocalAgentID
            Dim hasError As Boolean = False
            Rand = New Random()
            ' Tries ports until the search call is accepted. With TunnelPort 40000 and
            ' TunnelRandom 1000, the candidate is 40000 plus Random.Next(0, 1000), which is 40000
            ' to 40999 because the upper bound is exclusive.
            Do
                Dim mtport As Integer = objConfig.Prop("TunnelPort", "40000")
                If CInt(objConfig.Prop("TunnelRandom", "1000")) > 0 Then
                    mtport += Rand.Next(0, objConfig.Prop("TunnelRandom", "1000"))
                End If
                ' The value returned by Start, not the requested number, is kept as mPort.
                mPort = VPN.Start(mtport).ToString()
                LogEvent("Tunnel Port Choosen: " & mPort)
                Application.DoEvents()
                System.Threading.Thread.Sleep(2)
                Try
                    ' Asks the search server over UDP where the control center ID is reachable.
                    ' The answer arrives asynchronously in VPN_SearchDone.
                    VPN.Search(Interop.wodVPN.SearchEnum.SrchUDPSingle, mControlCenterID, mSearchServer, mSearchPort)
                    hasError = False
                Catch ex As Exception
                    LogEvent("Tunnel Port Error: " & ex.Message)
                    ' Retries only when randomizing is on, since a zero range would pick the same
                    ' port again. "Host not found" ends the loop because a different local port
                    ' cannot reach an unresolvable search server.
                    If CInt(objConfig.Prop("TunnelRandom", "1000")) > 0 Then
                        If ex.Message.Contains("Host not found") Then Exit Do
                        hasError = True
                    End If
                End Try
            Loop While hasError
            Rand = Nothing
            Started = True
            ' Reached only when setup completes. An exception earlier is logged, and the timer,
            ' which drives timeouts and closing, never starts.
            Timer1.Enabled = True
        Catch ex As Exception
            LogEvent("New Tunnel1 " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a control message to the peer and counts its length. It returns False instead of
    ''' throwing, so AddRedirector can end the tunnel when a send fails.
    ''' </summary>
    Public Function SendText(ByVal TextToSend As String) As Boolean
        Try
            LogEvent("VPN Sending Text: " & TextToSend)
            VPN.SendText(TextToSend, True)
            TextSent += TextToSend.Length
            LastTunnelActivity = Now()
            Return True
        Catch ex As Exception
            LogEvent("Tunnel Send Text Error:" & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Records the TCP relay endpoint for fallback and starts the 30-second connect window.
    ''' RetryCount becomes elapsed seconds plus ten: 25.3 seconds after Load gives CInt(35.3) = 35.
    ''' </summary>
    Public Sub SetCommandRecieved(ByVal TCPHost As String, ByVal TCPPort As String)
        CommandRecieved = True
        CommandRecievedTime = Now()
        mTCPHost = TCPHost
        mTCPPort = TCPPort
        VPN.RetryCount = CInt(Now().Subtract(TimeStarted).TotalSeconds + 10)
    End Sub

    ''' <summary>
    ''' Matches SetPosition's signature so callers on other threads can marshal the call through
    ''' Invoke or BeginInvoke.
    ''' </summary>
    Public Delegate Sub SetPositionDelegate(ByVal Top As Integer, ByVal Left As Integer)

    Public Sub SetPosition(ByVal Top As Integer, ByVal Left As Integer)
        Me.Top = Top
        Me.Left = Left
        ToolStripMenuItem1.Checked = True

    End Sub

    ''' <summary>
    ''' Polls the tunnel. The connected branch watches redirector processes and traffic; the other
    ''' branch enforces timeouts and starts TCP fallback. S1 collects status text, S2 the traffic
    ''' text and S4 a countdown in seconds, where -1 means none. All three are reported once, at the
    ''' end.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim CurrentLine As Integer = 1
        Try
            ' Disabled for the whole tick so message pumping inside a tick cannot re-enter it; it
            ' is re-enabled at the end.
            Timer1.Enabled = False
            ' Doesn't do any good to keep sending text when the tunnel is down
            If mFinished Then
                Timer1.Enabled = False
                Me.Close()
                ' Return leaves before the re-enable at the end, so the timer stays off once the
                ' form closes.
                Return
            End If
            Dim S1 As String, S2 As String, Cnt As Integer, S4 As Integer
            S1 = "" : S2 = "" : Cnt = 0 : S4 = -1
            ' Hidden on every tick; status is shown through the main form's tunnel button instead.
            Me.Visible = False
            If VPN Is Nothing Then
                Exit Try
            End If
            ' Both the VPN state and the Connected flag must hold, since Connected is set only
            ' after MTU discovery or the peer's "S" message.
            If VPN.State = Interop.wodVPN.StatesEnum.Connected AndAlso Connected Then
                For Each r As Redirector In Redirectors.Values
                    For Each P As Process In r.mPID
                        If Not P Is Nothing Then
                            ' An exited process ends a session when it was the redirector's last
                            ' one. A VNC viewer started under 120 seconds ago offers a rerun;
                            ' anything else goes straight to the run-after step.
                            If P.HasExited Then
                                If r.mPID.Count = 1 Then
                                    BringFormToFront(Me)
                                    If r.mRunProgram.Contains("vncview") And Now().Subtract(r.mStarted).TotalSeconds < 120 Then
                                        If PopUpMessage("VNC has disconnected, would you like to run it again?", Me.Text, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                                            r.DoRunAfterProcess()
                                        Else
                                            Dim Z As Integer
                                            ' Pauses about two seconds, pumping messages, before
                                            ' restarting the viewer.
                                            For Z = 1 To 200
                                                System.Threading.Thread.Sleep(10)
                                                Application.DoEvents()
                                            Next
                                            r.RunMainProcess()
                                        End If
                                    Else
                                        Try
                                            r.DoRunAfterProcess()
                                        Catch ex As Exception
                                            LogEvent("Run after error " & ex.Message)
                                        End Try
                                    End If
                                    SetStatusPanel(VPN.StateText, "", "", -1)
                                End If
                                ' Removing from mPID changes the collection being enumerated, so
                                ' the inner loop stops here. At most one exited process per
                                ' redirector is handled per tick.
                                r.mPID.Remove(P)
                                Exit For
                            End If
                        End If
                    Next
                Next
                CurrentLine += 1
                Dim T As Long = 0
                Dim C As Interop.wodVPN.VPNChannel
                Try
                    ' Sums upload bytes over the channels open now and counts them for lblUsers
                    ' and the status panel.
                    For Each C In VPN.Channels
                        T += C.BytesUpload
                        Cnt += 1
                    Next
                    lblUsers.Text = Cnt
                Catch ex As Exception

                End Try
                CurrentLine += 1
                ' Only growth is added: if the last total was 5000 and the sum is now 8000, 3000
                ' is added. If channels close and the sum drops, nothing is subtracted and
                ' LastBytesOut resets to the lower figure.
                If T > LastBytesOut Then
                    BytesOut += T - LastBytesOut
                    Dim OutP As Long = BytesOut + TextSent
                    ' Uses binary units: 1,572,864 bytes is above 1,048,576 and shows as "1.50mb".
                    If OutP > 1073741824 Then
                        S2 = FormatNumber(OutP / 1073741824, 4) & "gb"
                    ElseIf OutP > 1048576 Then
                        S2 = FormatNumber(OutP / 1048576, 2) & "mb"
                    ElseIf OutP > 1024 Then
                        S2 = FormatNumber(OutP / 1024, 1) & "kb"
                    Else
                        S2 = FormatNumber(OutP, 0) & " bytes"

                    End If
                    lblBytesOut.Text = S2
                End If
                LastBytesOut = T
                CurrentLine += 1
                ' Status texts starting with a space are progress messages from AddRedirector. The
                ' tick restores the VPN state text only when no such message is showing and the
                ' text has changed.
                If Not StatusBar.Text.StartsWith(" ") AndAlso Not StatusBar.Text = VPN.StateText Then
                    S1 = VPN.StateText
                End If
                CurrentLine += 1
            Else
                CurrentLine = 100
                ' Any tick outside the connected branch more than 501 seconds after Load ends the
                ' tunnel, including after an earlier connection has dropped.
                If Now().Subtract(TimeStarted).TotalSeconds > 501 Then
                    LogEvent("Close Tunnel Cause Command timeout occurred:")
                    mFinished = True
                Else
                    ' Thirty seconds after the command with no connection, the first timeout
                    ' starts the TCP relay and moves the baseline forward 10 seconds, giving the
                    ' relay about 10 more seconds. The next timeout closes the tunnel; so does the
                    ' first one if the relay was already started.
                    If CommandRecieved AndAlso Now().Subtract(CommandRecievedTime).TotalSeconds > 30 Then
                        If Not Connected Then
                            If Not TCPStarted Then
                                LogEvent("Tunnel Do Failover TCP Connection:" & mTCPHost & " " & mTCPPort)
                                TCPStarted = True
                                VPN.TCPHandler.RemoteTCPHost = mTCPHost
                                VPN.TCPHandler.RemoteTCPPort = CInt(mTCPPort)
                                VPN.TCPHandler.Connect(mControlCenterID)
                                CommandRecievedTime = CommandRecievedTime.AddSeconds(10)
                            Else
                                LogEvent("Close Tunnel Cause timeout occurred:")
                                mFinished = True
                            End If
                        End If
                    Else
                        If CommandRecieved Then
                            ' With TunnelTCPModeFast on, the relay starts on the first waiting
                            ' tick rather than after the timeout.
                            If Not Connected AndAlso Not TCPStarted AndAlso objConfig.Prop("TunnelTCPModeFast", "False") Then
                                LogEvent("Tunnel Do Auto TCP Connection:" & mTCPHost & " " & mTCPPort)
                                TCPStarted = True
                                VPN.TCPHandler.RemoteTCPHost = mTCPHost
                                VPN.TCPHandler.RemoteTCPPort = CInt(mTCPPort)
                                VPN.TCPHandler.Connect(mControlCenterID)
                            End If
                            S1 = "Waiting to connect"
                            ' Countdown shown while waiting: 12 seconds after the command it shows
                            ' 33 - 12 = 21.
                            S4 = 33 - Math.Round(Now().Subtract(CommandRecievedTime).TotalSeconds, 0)
                        Else
                            ' A connection seen before the command was recorded counts as the
                            ' command having arrived.
                            If Connected Then CommandRecieved = True
                            S1 = "Command Pending"
                            ' Countdown toward the 501-second limit; for example, 480 seconds
                            ' after Load it shows 20.
                            S4 = 500 - Math.Round(Now().Subtract(TimeStarted).TotalSeconds, 0)
                        End If
                    End If
                End If
                CurrentLine += 1
            End If
            CurrentLine += 1
            ' With no status text, the panel is updated only when there is traffic text or a
            ' positive countdown, so idle ticks do not overwrite other messages.
            If S1 = "" Then
                If S2 <> "" OrElse S4 > 0 Then
                    SetStatusPanel(S1, S2, CStr(Cnt), S4)
                End If
            Else
                SetStatusPanel(S1, S2, CStr(Cnt), S4)
            End If
            CurrentLine += 1
        Catch ex As Exception

        End Try
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Posts the status, traffic text, channel count and countdown to the main form's tunnel button
    ''' asynchronously. Callers pass -1 as Count when there is no countdown.
    ''' </summary>
    Public Sub SetStatusPanel(ByVal Status As String, ByVal Bytes As String, ByVal Channels As String, ByVal Count As Integer)
        objFrmMain.BeginInvoke(New frmMain.Set_TunnelButton_Delegate(AddressOf objFrmMain.Set_TunnelButton), {Me, Status, Bytes, Channels, Count})
    End Sub

    ''' <summary>
    ''' Drops redirectors whose mRunning is false, closing their channels through RemoveRedirector,
    ''' and discards entries that hold Nothing. It does nothing until the tunnel is connected.
    ''' </summary>
    Public Sub RedirectorMaint()
        Dim RemoveMe As ArrayList
        Dim Rd As Redirector
        Dim KeyName As String

        Try
            If Redirectors Is Nothing Then Exit Sub
            If Not Connected Then Exit Sub
            ' Keys are copied first because removing from a Hashtable while enumerating it throws.
            RemoveMe = New ArrayList(Redirectors.Keys)
            For Each KeyName In RemoveMe
                Rd = DirectCast(Redirectors.Item(KeyName), Redirector)
                If Not Rd Is Nothing Then
                    If Not Rd.mRunning Then
                        RemoveRedirector(KeyName)
                        Redirectors.Remove(KeyName)
                    End If
                Else
                    Redirectors.Remove(KeyName)
                End If
            Next
            RemoveMe = Nothing
        Catch ex As Exception
            LogEvent("Redirector Maint:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the channel's local port; Allow is left unchanged.
    ''' </summary>
    Private Sub VPN_ChannelStart(ByVal Chan As Interop.wodVPN.VPNChannel, ByRef Allow As Boolean) Handles VPN.ChannelStart
        LogEvent("Channel Start: " & Chan.LocalPort)
    End Sub

    Friend Delegate Sub AddRedirector_Delegate(ByVal tn As Redirector)

    ''' <summary>
    ''' Brings up one redirector. It waits for Connected, builds the runvar placeholder table, runs
    ''' the remote pre-step, opens the channels and launches the local program. If the name is
    ''' already present, the program is rerun when the redirector is running and not finishing;
    ''' otherwise the user is told to retry. All waits pump messages and stop when the form is
    ''' disposed or mFinished is set.
    ''' </summary>
    Friend Sub AddRedirector(ByVal RedirDef As Redirector)
        Dim runvar As Hashtable, I As Integer, M As RedirectorPort, C As Interop.wodVPN.IVPNChannel, ChannelError As Exception
        Dim i2 As Integer
        Try
            Do Until Connected
                System.Threading.Thread.Sleep(5)
                Application.DoEvents()
                If Me.IsDisposed OrElse mFinished Then Exit Sub
            Loop
            LastTunnelActivity = Now()
            runvar = New Hashtable
            ' Loads variables for the computer, its location and its client into one table, keyed
            ' by the numbers passed here.
            LoadVariables(runvar, RedirDef.mComputerID, 1, objdbCMD.Conn)
            LoadVariables(runvar, RedirDef.mComputerID, 7, objdbCMD.Conn)
            LoadVariables(runvar, RedirDef.mComputerID, 8, objdbCMD.Conn)
            LoadVariables(runvar, RedirDef.mComputerID, 10, objdbCMD.Conn)
            LoadVariables(runvar, getLocationID(RedirDef.mComputerID, objdbCMD), 3, objdbCMD.Conn)
            LoadVariables(runvar, getLocationID(RedirDef.mComputerID, objdbCMD), 12, objdbCMD.Conn)
            LoadVariables(runvar, getClientID(RedirDef.mComputerID, objdbCMD), 2, objdbCMD.Conn)
            LoadVariables(runvar, getClientID(RedirDef.mComputerID, objdbCMD), 11, objdbCMD.Conn)
            runvar.Add("%LocalIP%", RedirDef.mLocalIP)
            runvar.Add("%RemoteIP%", RedirDef.mRemoteIP)
            If runvar.ContainsKey("%localaddress%") Then
                runvar.Add("%AltRemoteIP%", IIf(RedirDef.mRemoteIP = "127.0.0.1", runvar("%localaddress%").ToString, RedirDef.mRemoteIP).ToString())
            Else
                runvar.Add("%AltRemoteIP%", IIf(RedirDef.mRemoteIP = "127.0.0.1", "127.0.0.2", RedirDef.mRemoteIP).ToString())
            End If
            runvar.Add("%VNCOptions%", objConfig.Windows("VNCOptions").ToString())
            runvar.Add("%TVNCOptions%", objConfig.Windows("TVNCOptions").ToString())
            runvar.Add("%startpath%", Application.StartupPath)
            Application.DoEvents()
            If Not Redirectors.ContainsKey(RedirDef.mName) Then
                Redirectors.Add(RedirDef.mName, RedirDef)
                HadRedirectors = True
                ' The pre-step is sent to the peer as "B|||name|||console|||command".
                ' VPN_IncomingText answers by setting mRunBeforeReturn and mRunBeforeReturned.
                RedirDef.mRunBefore = ReplaceVariables(RedirDef.mRunBefore, runvar)
                If Not RedirDef.mRunBefore Is Nothing AndAlso RedirDef.mRunBefore.Length > 0 Then
                    StatusBar.Text = " Run  " & RedirDef.mRunBefore
                    SetStatusPanel(" Run  " & RedirDef.mRunBefore, "", "", -1)
                    ' A failed send ends the whole tunnel, not just this redirector.
                    If Not SendText("B|||" & RedirDef.mName & "|||" & RedirDef.mConsoleNumber & "|||" & RedirDef.mRunBefore) Then
                        mFinished = True
                        Exit Sub
                    End If
                    Application.DoEvents()
                    Do Until RedirDef.mRunBeforeReturned
                        System.Threading.Thread.Sleep(5)
                        Application.DoEvents()
                        If mFinished Then Exit Sub
                    Loop
                    StatusBar.Text = " Run Complete"
                    SetStatusPanel(" Run Complete", "", "", -1)
                    Application.DoEvents()
                    ' The two special return codes drop the redirector after telling the user why.
                    ' Any other value is passed on as %RunB4%.
                    If RedirDef.mRunBeforeReturn = "-9999" Then
                        PopUpMessage("The user or some other program denied the connection", "", MessageBoxButtons.OK)
                        Redirectors.Remove(RedirDef.mName)
                        Exit Sub
                    ElseIf RedirDef.mRunBeforeReturn = "-9998" Then
                        PopUpMessage("The VNC is already connected to another user.", "", MessageBoxButtons.OK)
                        Redirectors.Remove(RedirDef.mName)
                        Exit Sub
                    End If
                End If
                ' Added even when no pre-step ran, carrying whatever mRunBeforeReturn held.
                runvar.Add("%RunB4%", RedirDef.mRunBeforeReturn)
                If Me.IsDisposed OrElse mFinished Then Exit Sub
                RedirDef.mClientRunBefore = ReplaceVariables(RedirDef.mClientRunBefore, runvar)
                If Not RedirDef.mClientRunBefore Is Nothing AndAlso RedirDef.mClientRunBefore.Length > 0 Then
                    StatusBar.Text = " Client Run  " & RedirDef.mClientRunBefore
                    SetStatusPanel(" Client Run  " & RedirDef.mClientRunBefore, "", "", -1)
                    runvar.Add("%ClientRunB4%", ClientRunBefore(RedirDef, mComputerID))
                    StatusBar.Text = " Run Complete  " & RedirDef.mClientRunBefore
                    SetStatusPanel(" Run Complete  " & RedirDef.mClientRunBefore, "", "", -1)
                End If
                If Me.IsDisposed OrElse mFinished Then Exit Sub
                i2 = 1
                Application.DoEvents()

                ' Iterates the entry just added, which is RedirDef itself. The port list ends at
                ' its first Nothing entry.
                For Each M In (CType(Redirectors.Item(RedirDef.mName), Redirector)).mPorts
                        If M Is Nothing Then Exit For
                        M.mLocalIp = ReplaceVariables(M.mLocalIp, runvar)
                        M.mRemoteIp = ReplaceVariables(M.mRemoteIp, runvar)
                        M.mLocalPort = ReplaceVariables(M.mLocalPort, runvar)
                        M.mRemotePort = ReplaceVariables(M.mRemotePort, runvar)
                        StatusBar.Text = " Building Channel " & M.mRemotePort
                        SetStatusPanel(" Building Channel " & M.mRemotePort, "", "", -1)
                        Try
                            ' Type 6 ports open no channel. They use the VPN interface named
                            ' "RMMVPNint1", or the first interface when that name is absent, and
                            ' turn on redirection only when its local IP is not 0.0.0.0.
                            If M.mTunnelType = 6 Then
                                If VPN.VPNInterfaces.Count > 0 Then
                                    Intr = VPN.VPNInterfaces("RMMVPNint1")
                                    If Intr Is Nothing Then
                                        Intr = VPN.VPNInterfaces(0)
                                        If Not Intr.LocalIP = "0.0.0.0" Then
                                            Intr.RedirectActive = True
                                        End If
                                    Else
                                        Intr = VPN.VPNInterfaces("RMMVPNint1")
                                        If Not Intr.LocalIP = "0.0.0.0" Then
                                            Intr.RedirectActive = True
                                        End If
                                    End If
                                End If
                            Else
                                ' Other types are cast to the channel type enum and opened. The
                                ' loop then waits for activation, and if mFinished is set it jumps
                                ' to FinishChannel, skipping the variables for this port.
                                C = VPN.Channels.Add(CType(M.mTunnelType, Interop.wodVPN.ChannelTypesEnum), M.mLocalIp, CInt(M.mLocalPort), M.mRemoteIp, CInt(M.mRemotePort))
                                Do Until C.Activated
                                    System.Threading.Thread.Sleep(5)
                                    Application.DoEvents()
                                    If mFinished Then GoTo FinishChannel
                                Loop
                                ' Copies the addresses and ports the channel actually used back
                                ' into the port definition.
                                If Not C.LocalAddress = "" Then M.mLocalIp = C.LocalAddress
                                If Not C.LocalPort.ToString() = "" Then M.mLocalPort = C.LocalPort.ToString()
                                If Not C.RemoteAddress = "" Then M.mRemoteIp = C.RemoteAddress
                                If Not C.RemotePort.ToString() = "" Then M.mRemotePort = C.RemotePort.ToString()
                                ' The name is the remote port followed by the local port, so
                                ' remote 5900 and local 15900 give "590015900". M.mName keeps it
                                ' so RemoveRedirector can close the channel later.
                                C.Name = C.RemotePort.ToString() & C.LocalPort.ToString()
                                M.mName = C.Name
                                ' Numbered variables count channel ports only, starting at 1; type
                                ' 6 ports do not advance i2.
                                runvar.Add("%LocalIP" & CStr(i2) & "%", M.mLocalIp)
                                runvar.Add("%LocalPort" & CStr(i2) & "%", M.mLocalPort)
                                runvar.Add("%RemoteIP" & CStr(i2) & "%", M.mRemoteIp)
                                runvar.Add("%RemotePort" & CStr(i2) & "%", M.mRemotePort)
                                i2 += 1
                            End If
                            StatusBar.Text = " Channel Up " & M.mLocalPort & " to " & M.mRemotePort
                            SetStatusPanel(" Channel Up " & M.mLocalPort & " to " & M.mRemotePort, "", "", -1)
                        Catch ChannelError
                            ' A failed channel removes the redirector from the table, but the loop
                            ' still goes on to the remaining ports.
                            PopUpMessage("Error Starting Channel:" & ChannelError.Message, "", MessageBoxButtons.OK)
                            Redirectors.Remove(RedirDef.mName)
                        End Try
FinishChannel:
                        Application.DoEvents()
                    Next
                    ' Run-after commands are resolved now, while the port variables exist.
                    RedirDef.mRunAfter = ReplaceVariables(RedirDef.mRunAfter, runvar)
                    RedirDef.mClientRunAfter = ReplaceVariables(RedirDef.mClientRunAfter, runvar)
                    Application.DoEvents()
                    If Me.IsDisposed OrElse mFinished Then Exit Sub
                ElseIf Not DirectCast(Redirectors.Item(RedirDef.mName), Redirector).mRunning Then
                    GoTo WaitABit
                Else
                    If Not DirectCast(Redirectors.Item(RedirDef.mName), Redirector).mFinishing Then
                        If Me.IsDisposed OrElse mFinished Then Exit Sub
                        I = 1
                        ' Rerun path: rebuilds the numbered port variables from the stored ports,
                        ' counting every port, then reruns the program.
                        For Each Port As RedirectorPort In (CType(Redirectors.Item(RedirDef.mName), Redirector)).mPorts
                            If Port Is Nothing Then Exit For
                            runvar.Add("%LocalIP" & CStr(I) & "%", Port.mLocalIp)
                            runvar.Add("%LocalPort" & CStr(I) & "%", Port.mLocalPort)
                            runvar.Add("%RemoteIP" & CStr(I) & "%", Port.mRemoteIp)
                            runvar.Add("%RemotePort" & CStr(I) & "%", Port.mRemotePort)
                            I += 1
                        Next
                        CType(Redirectors.Item(RedirDef.mName), Redirector).RunMainProcess()
                        StatusBar.Text = VPN.StateText
                        SetStatusPanel(VPN.StateText, "", "", -1)
                        Exit Sub
                    End If
' Reached both for a redirector that is no longer running and for one that is still finishing.
WaitABit:
                    PopUpMessage("Previous Redirector is still cleaning up. Please run the command again.", "", MessageBoxButtons.OK)
                    Exit Sub
                End If
                If Me.IsDisposed OrElse mFinished Then Exit Sub
                Dim z As Integer
                ' Waits about two seconds, pumping messages, before starting the program.
                For z = 1 To 200
                    System.Threading.Thread.Sleep(10)
                    Application.DoEvents()
                Next
                Application.DoEvents()
                If RedirDef.mRunProgram.Length > 0 Then
                    ' %computerdomain% falls back to %computername% when it is missing, empty or
                    ' ".".
                    If Not runvar.Contains("%computerdomain%") Then
                        runvar.Add("%computerdomain%", runvar("%computername%"))
                    ElseIf runvar.Contains("%computerdomain%") Then
                        If runvar("%computerdomain%").ToString = "." OrElse String.IsNullOrEmpty(runvar("%computerdomain%")) Then
                            runvar("%computerdomain%") = runvar("%computername%")
                        End If
                    End If
                    RedirDef.mRunProgram = ReplaceVariables(RedirDef.mRunProgram, runvar)
                    RedirDef.mRunProgramArgs = ReplaceVariables(RedirDef.mRunProgramArgs, runvar)
                    StatusBar.Text = " Running " & RedirDef.mRunProgram
                    SetStatusPanel(" Running " & IO.Path.GetFileName(RedirDef.mRunProgram), "", "", -1)
                    If Me.IsDisposed OrElse mFinished Then Exit Sub
                    RedirDef.RunMainProcess()
                    StatusBar.Text = VPN.StateText
                    SetStatusPanel(VPN.StateText, "", "", -1)
                End If
                runvar.Clear()
                runvar = Nothing
        Catch ex As Exception
            LogEvent("Add Redirector:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each channel by the name AddRedirector stored in the port, then clears the
    ''' redirector's mTunnel link and drops it from the table. Unknown names are ignored.
    ''' </summary>
    Public Sub RemoveRedirector(ByVal Name As String)
        Dim R As RedirectorPort
        Try
            If Redirectors.ContainsKey(Name) Then
                For Each R In (CType(Redirectors.Item(Name), Redirector).mPorts)
                    If R Is Nothing Then Exit For
                    VPN.Channels.Remove(R.mName)
                Next
                CType(Redirectors.Item(Name), Redirector).mTunnel = Nothing
                Redirectors.Remove(Name)
            End If
        Catch ex As Exception
            LogEvent("Remove Redirector:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each step has its own Try, so a failed farewell message or disconnect still lets Stop run.
    ''' The "X|||999" message is sent only while connected.
    ''' </summary>
    Public Sub StopTunnel()
        Try
            If VPN.State = Interop.wodVPN.StatesEnum.Connected Then
                Try
                    VPN.SendText("X|||999", True)
                Catch
                End Try
            End If
            Try
                VPN.Disconnect()
            Catch
            End Try
            If VPN IsNot Nothing Then
                VPN.Stop()
            End If
        Catch ex As Exception
            LogEvent("Stop Tunnel: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only marks the tunnel finished; the next tick closes the form.
    ''' </summary>
    Private Sub VPN_Disconnected(ByVal ErrorCode As Integer, ByVal ErrorText As String) Handles VPN.Disconnected
        Try
            LogEvent("Tunnel Disconnect Event " & DisconnectedTimes & " " & WasConnected)
            mFinished = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Messages use "|||" as the separator, and text without it is ignored. "B|||name|||result"
    ''' completes a redirector's pre-step wait, and a message starting with "S" marks the tunnel
    ''' usable. A B message with too few parts fails on indexing and is only logged.
    ''' </summary>
    Private Sub VPN_IncomingText(ByVal Message As String) Handles VPN.IncomingText
        Try
            LogEvent("VPN Incoming Text: " & Message)
            If Not Message.Contains("|||") Then Exit Sub
            Dim Cmd() As String = Split(Message, "|||")
            If Cmd(0) = "B" Then
                Dim name As String
                name = Cmd(1)
                If Redirectors.ContainsKey(name) Then
                    CType(Redirectors.Item(name), Redirector).mRunBeforeReturn = Cmd(2)
                    CType(Redirectors.Item(name), Redirector).mRunBeforeReturned = True
                End If
                name = Nothing
            ElseIf Cmd(0) = "S" Then
                Connected = True
            End If
            Cmd = Nothing
        Catch ex As Exception
            LogEvent("VPN Incoming Text: " & ex.Message)
        End Try
        End Sub

    ''' <summary>
    ''' Once the TCP relay is up, the VPN connects to the relay's local UDP port on loopback, so the
    ''' normal Connected and MTU path follows.
    ''' </summary>
    Private Sub VPN_TCPConnected(ByVal RemoteID As String) Handles VPN.TCPConnected
        Try
            LogEvent("VPN TCP Connected: " & RemoteID)
            If RemoteID <> "" Then
                VPN.Connect("127.0.0.1", VPN.TCPHandler.LocalUDPPort)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears an mFinished that an earlier timeout or search failure may have set before the next
    ''' tick acted on it. The timeout rises from 14 to 120, and MTU discovery starts, finishing in
    ''' VPN_FindMTUDone.
    ''' </summary>
    Private Sub VPN_Connected(ByVal PeerID As String, ByVal IP As String, ByVal Port As Integer) Handles VPN.Connected
        Try
            LogEvent("VPN Connected: " & PeerID & " " & IP & " " & Port)
            mFinished = False
            WasConnected = True
            mRemoteHost = IP
            mRemotePort = Port
            VPN.Timeout = 120
            VPN.FindMTU(5)
        Catch ex As Exception
            LogEvent("VPN Connected: " & ex.Message)
        End Try
    End Sub

    Private Sub VPN_FindMTUDone(ByVal MTU As Integer, ByVal ErrorCode As Integer, ByVal ErrorText As String) Handles VPN.FindMTUDone
        Try
            ' A positive TUNNELMTU caps the discovered value, so 1450 with 1400 found gives 1400.
            ' Zero or less uses the discovered value with a floor of 200, so 150 becomes 200.
            If CInt(objConfig.Prop("TUNNELMTU", "1450")) > 0 Then
                VPN.MTU = Math.Min(CInt(objConfig.Prop("TUNNELMTU", "1450")), MTU)
            Else
                If MTU > 200 Then
                    VPN.MTU = MTU
                Else
                    VPN.MTU = 200
                End If
            End If
            ' When TUNNELAgentConnect is on, Connected waits for the peer's "S" message instead.
            If Not CBool(objConfig.Prop("TUNNELAgentConnect", "False")) Then
                Connected = True
            End If
            LogEvent("TUNNEL MTU Set: " & VPN.MTU)
        Catch ex As Exception
            LogEvent("VPN FindMTU: " & ex.Message)
        End Try
    End Sub

    Private Sub VPN_SearchDone(ByVal IP As String, ByVal Port As Integer, ByVal ErrorCode As Integer, ByVal ErrorText As String) Handles VPN.SearchDone
        Try
            LogEvent("Tunnel Search Done:" & IP & " " & Port & " " & ErrorText)
            ' A successful search connects directly over UDP. Otherwise the TCP relay is tried if
            ' SetCommandRecieved supplied a host; if not, the tunnel ends.
            If ErrorCode = 0 Then
                VPN.Connect(IP, Port)
            Else
                If Not mTCPHost = "" Then
                    LogEvent("Tunnel Do TCP Connection:" & mTCPHost & " " & mTCPPort)
                    TCPStarted = True
                    VPN.TCPHandler.RemoteTCPHost = mTCPHost
                    VPN.TCPHandler.RemoteTCPPort = CInt(mTCPPort)
                    VPN.TCPHandler.Connect(mControlCenterID)
                Else
                    mFinished = True
                End If
            End If
        Catch ex As Exception
            LogEvent("VPN Search Done: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timer first so no tick runs during shutdown. For each redirector process still
    ''' running, it asks the process to close its main window, runs the run-after step and kills the
    ''' process if it is still alive. It then turns off the interface's media status, stops the VPN
    ''' and sets mFinished so pending AddRedirector waits end.
    ''' </summary>
    Private Sub frmTunnel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim R As Redirector
        Dim P As Process
        Try
            Timer1.Enabled = False
            Try
                For Each R In Redirectors.Values
                    For Each P In R.mPID
                        If Not P.HasExited Then
                            P.CloseMainWindow()
                            R.DoRunAfterProcess()
                            If Not P.HasExited Then P.Kill()
                        End If
                    Next
                Next
            Catch ex As Exception

            End Try
            Try
                If Not Intr Is Nothing Then
                    Intr.MediaStatus = False
                    Intr = Nothing
                End If
            Catch
            End Try
            StopTunnel()
        Catch ex As Exception
            LogEvent("Tunnels Closed Error: " & ex.Message)
        End Try
        LogEvent("Tunnels Closed finished")
        mFinished = True
    End Sub

    Private Sub VPN_UPnPMapping(ByVal IntIP As String, ByVal IntPort As Integer, ByVal ExtIP As String, ByVal ExtPort As Integer) Handles VPN.UPnPMapping
        LogEvent("UPNPMapping " & IntPort & " " & ExtIP & " " & ExtPort)
    End Sub
End Class
