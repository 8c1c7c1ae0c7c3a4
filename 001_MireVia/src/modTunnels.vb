Imports System.IO
Imports System.Web
Partial Module modTunnels
#Region "Module Variables"
    ''' <summary>
    ''' Holds every open tunnel under a name built as "Tunnel_" &amp; TunnelID &amp; "_" &amp;
    ''' Username &amp; "_" &amp; computer name &amp; "_" &amp; ComputerID. The values are frmTunnel
    ''' objects when NewTunnels is off and clsTunnel objects when it is on.
    ''' TunnelStartThread.StartThreads adds legacy entries and removes them when the tunnel form's
    ''' message loop ends; SendCommandTunnel, TunnelExists and RunRedirector look tunnels up by
    ''' rebuilding the same name.
    ''' </summary>
    Public Tunnels As Hashtable
    ''' <summary>
    ''' Maps a computer ID to its tunnel name. StartThreads uses Add, which raises an exception for
    ''' a key that is already present, so a computer's entry must be removed before another tunnel
    ''' for it registers.
    ''' </summary>
    Public ComputerTunnels As Hashtable
    ''' <summary>
    ''' Set once by InitTunnels from TestTunnels, and read in RunRedirector as one of the conditions
    ''' for taking the tunnel path.
    ''' </summary>
    Public TunnelAvailable As Boolean
    Public TunnelVPNAvailable As Boolean
    ''' <summary>
    ''' A random five-digit number picked in InitTunnels and built into every tunnel name, so names
    ''' differ from one run of the program to the next.
    ''' </summary>
    Public TunnelID As Integer
    Public TunnelComputers As ArrayList
    ''' <summary>
    ''' InitTunnels starts this at 123, and each call to TunnelExists adds one to it, whether or not
    ''' a tunnel is found.
    ''' </summary>
    Public TunnelCount As Integer
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Must run before the other members, because they use Tunnels and ComputerTunnels without
    ''' creating them; for example, SendCommandTunnel calls Tunnels.ContainsKey outside any Try.
    ''' </summary>
    Public Sub InitTunnels()
        LogEvent("Init Tunnel Handlers")
        Tunnels = Hashtable.Synchronized(New Hashtable)
        ComputerTunnels = Hashtable.Synchronized(New Hashtable)
        TunnelComputers = New ArrayList
        ' Random.Next excludes its upper bound, so the ID falls in 10000 to 99998.
        TunnelID = New Random().Next(10000, 99999)
        ' TestTunnels returns whether tunnels can be used, and through its ByRef argument sets
        ' whether the legacy COM component reports any VPN interfaces.
        TunnelAvailable = TestTunnels(TunnelVPNAvailable)
        TunnelCount = 123
        LogEvent("Tunnels Enabled:" & TunnelAvailable)
    End Sub
    ''' <summary>
    ''' When NewTunnels is off, silently registers the tunnel COM DLL with regsvr32, waits for that
    ''' process to end, then pauses five seconds. When NewTunnels is on, it returns True without
    ''' doing anything. It returns False only if reading the setting, starting the process or
    ''' waiting raises an exception, which is logged.
    ''' </summary>
    Public Function InstallTunnels(Clean As Boolean) As Boolean
        Try
            ' CBool raises an exception for a setting value that is not a Boolean string; the
            ' Catch turns that into a False result.
            If CBool(objConfig.Prop("NewTunnels", "False")) = False Then
                Dim oProcess As Process = Process.Start(System.Environment.ExpandEnvironmentVariables("%Windir%\System32\regsvr32.exe"), "/s """ & System.Environment.ExpandEnvironmentVariables("%programfiles%\RemoteCare client\wodVPN.dll") & """")
                If Not oProcess.HasExited Then oProcess.WaitForExit()
                Threading.Thread.Sleep(5000)
            End If
            Return True
        Catch ex As Exception
            LogEvent("Reg Tunnel error: " & ex.Message)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Checks, without keeping anything open, that the configured tunnel engine can be created. The
    ''' legacy branch creates the COM object from its CLSID and returns True, setting VPNAvail to
    ''' whether it lists at least one VPN interface. The native branch creates a P2P handle, logs
    ''' its version string and destroys the handle. Any exception, such as an unregistered CLSID,
    ''' gives False, and in that case VPNAvail keeps whatever value it had before.
    ''' </summary>
    Private Function TestTunnels(ByRef VPNAvail As Boolean) As Boolean
        Try
            If CBool(objConfig.Prop("NewTunnels", "False")) = False Then
                Dim VPNGuid As New Guid("459C65ED-AA9C-4CF1-9A24-7685505F919A")
                Dim wodVPNComObj As Interop.wodVPN.wodVPNCom = CType(Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(VPNGuid)), Interop.wodVPN.wodVPNCom)

                wodVPNComObj.LicenseKey = "XXXX-XXXX-XXXX-XXXX"

                ' VPNAvail only affects the ByRef flag; the function returns True here even with
                ' zero interfaces.
                If wodVPNComObj.VPNInterfaces.Count > 0 Then
                    VPNAvail = True

                Else
                    VPNAvail = False
                End If
                wodVPNComObj = Nothing
                Return True
            Else
                ' The native engine never reports VPN interfaces, so the flag is always cleared on
                ' this path.
                VPNAvail = False
                Dim obj As IntPtr = P2P_Create()
                ' A zero handle means the native library could not create its object, and tunnels
                ' are reported as unavailable.
                If obj = IntPtr.Zero Then Return False
                ' The native call writes the version text into this buffer, whose capacity is 255
                ' characters.
                Dim stringVersion As New System.Text.StringBuilder(255)
                P2P_GetVersion(obj, stringVersion)
                LogEvent("Tunnel Version:" & stringVersion.ToString)
                P2P_Destroy(obj)
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Called repeatedly to close idle tunnels. For legacy tunnels it runs RedirectorMaint on each
    ''' unfinished tunnel, then marks a tunnel finished when it is connected, has no redirectors and
    ''' has been idle longer than TunnelAutoCloseSeconds (180 by default). For new tunnels it stops
    ''' one that is still unconnected 360 seconds after it was created; for example, a tunnel
    ''' created at 12:00:00 and unconnected at 12:06:01 is 361 seconds old, so it gets Stop. Any
    ''' exception ends the pass and is logged.
    ''' </summary>
    Public Sub MaintainTunnels()
        Try
            ' The keys are copied first because tunnel threads remove entries while this loop
            ' runs, and enumerating a Hashtable that changes during the loop raises an exception.
            Dim TunnelRef As New ArrayList(Tunnels.Keys)
            Dim TunnelsClosed As Integer = 0
            For Each TunnelName As String In TunnelRef
                ' An entry can vanish between the copy and this lookup; the indexer then returns
                ' Nothing and the tunnel is skipped.
                If Tunnels.Item(TunnelName) IsNot Nothing Then

                    If CBool(objConfig.Prop("NewTunnels", "False")) = False Then
                        Dim aTunnel As frmTunnel = CType(Tunnels(TunnelName), frmTunnel)
                        If aTunnel.mFinished = False Then aTunnel.RedirectorMaint()
                        If aTunnel.mFinished = False And aTunnel.Connected = True And aTunnel.Redirectors.Count = 0 And _
                        Now.Subtract(aTunnel.LastTunnelActivity).TotalSeconds > CInt(objConfig.Prop("TunnelAutoCloseSeconds", "180")) Then
                            ' Only the flag is set here; this method does not close the form
                            ' itself.
                            aTunnel.mFinished = True
                        End If
                    Else
                        Dim aTunnel As clsTunnel = CType(Tunnels(TunnelName), clsTunnel)
                        If aTunnel.Connected = False Then
                            If Now.Subtract(aTunnel.TimeCreated).TotalSeconds > 360 Then
                                LogEvent("Maintain Tunnels: Stop issued")
                                aTunnel.Stop()
                            End If
                        End If
                    End If
                End If
            Next
            TunnelRef = Nothing
        Catch ex As Exception
            LogEvent("Maintain Tunnels:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a command over the computer's open tunnel. It first inserts a commands row with status
    ''' 2, then sends "A|||Cmd|||0|||&lt;id&gt;*!*&lt;command&gt;*!*&lt;args&gt;"; if SendText
    ''' fails, the row's status is set to 0. For example, ComputerID 42, Commandid 7, args "x",
    ''' console 2 and a new row ID of 1001 give args "x|2" and the text
    ''' "A|||Cmd|||0|||1001*!*7*!*x|2". It returns True once the row exists, even when sending
    ''' failed. It returns False, leaving CmdID unchanged, when there is no tunnel or it is not
    ''' connected.
    ''' </summary>
    Public Function SendCommandTunnel(ByVal ComputerID As Integer, ByVal Commandid As Integer, ByVal CommandArgs As String, ByVal console As Integer, ByRef CmdID As Integer) As Boolean
        ' The name must match the one used when the tunnel was started, so a change in
        ' getComputerName's result for this ID makes the lookup miss.
        Dim TunnelName As String = "Tunnel_" & TunnelID & "_" & objConfig.Username & "_" & getComputerName(ComputerID) & "_" & ComputerID
        Dim CmdResult As Integer
        If Tunnels.ContainsKey(TunnelName) Then
            If CBool(objConfig.Prop("NewTunnels", "False")) = False Then
                Dim aTunnel As frmTunnel = CType(Tunnels(TunnelName), frmTunnel)
                If aTunnel.Connected = True Then
                    ' A console number of 0 or less is left out of the arguments.
                    If console > 0 Then
                        CommandArgs = CommandArgs & "|" & console
                    End If
                    CmdResult = objdbCMD.ExecuteSQLL("Insert Into commands (ComputerID, Command, Parameters,Status) values ('" & ComputerID & "', '" & Commandid & "', '" & CheckString(CommandArgs, "", True) & "',2)")  'Auto Executing
                    CmdID = CmdResult
                    If aTunnel.SendText("A|||Cmd|||0|||" & CmdResult & "*!*" & Commandid & "*!*" & CommandArgs) = False Then
                        objdbCMD.Execute("Update Commands Set Status=0 Where CommandID=" & CmdResult)
                    End If
                    Return True
                End If
            Else
                Dim aTunnel As clsTunnel = CType(Tunnels(TunnelName), clsTunnel)
                If aTunnel.Connected = True Then
                    If console > 0 Then
                        CommandArgs = CommandArgs & "|" & console
                    End If
                    CmdResult = objdbCMD.ExecuteSQLL("Insert Into commands (ComputerID, Command, Parameters,Status) values ('" & ComputerID & "', '" & Commandid & "', '" & CheckString(CommandArgs, "", True) & "',2)")  'Auto Executing
                    CmdID = CmdResult
                    If aTunnel.SendText("A|||Cmd|||0|||" & CmdResult & "*!*" & Commandid & "*!*" & CommandArgs) = False Then
                        objdbCMD.Execute("Update Commands Set Status=0 Where CommandID=" & CmdResult)
                    End If
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reports whether a tunnel is registered for the computer under the name SendCommandTunnel
    ''' also builds. Any exception in the lookup is swallowed and reported as no tunnel.
    ''' </summary>
    Public Function TunnelExists(ByVal ComputerID As Integer) As Boolean
        TunnelCount += 1
        Dim TunnelName As String = "Tunnel_" & TunnelID & "_" & objConfig.Username & "_" & getComputerName(ComputerID) & "_" & ComputerID
        Try
            If Tunnels.ContainsKey(TunnelName) Then
                Return True
            End If
        Catch : End Try
        Return False
    End Function
    ''' <summary>
    ''' Starts a legacy tunnel on its own thread and returns at once. The arguments map onto
    ''' TunnelStartThread as MyID to LocalAgentID, RemoteID to ControlCenterID, Mediator to
    ''' SearchServer, Port to SearchPort and Name to TunnelName. The tunnel is only in Tunnels once
    ''' the new thread has built its form, which is why RunRedirector polls for it.
    ''' </summary>
    Public Sub FireTunnel(ByVal MyID As String, ByVal RemoteID As String, ByVal Mediator As String, ByVal Port As Integer, ByVal Password As String, ByVal Name As String, ByVal ComputerID As Integer, ByVal Redir As Boolean, ByVal Reason As String, ByVal Relay As String)
        Dim aStartThread As New TunnelStartThread(MyID, RemoteID, Mediator, Port, Password, Name, ComputerID, Redir, Reason, Relay)
        Dim aThread As New Threading.Thread(AddressOf aStartThread.StartThreads)
        aThread.Priority = Threading.ThreadPriority.Normal
        ' As a background thread, it does not keep the process running after the main threads
        ' exit.
        aThread.IsBackground = True
        ' The thread runs a Windows Forms message loop through Application.Run, which needs a
        ' single-threaded apartment; the apartment state has to be set before Start.
        aThread.SetApartmentState(Threading.ApartmentState.STA)
        aThread.Start()
        ' Clearing the locals does not stop the tunnel; the running thread holds its own reference
        ' to aStartThread through the delegate.
        aStartThread = Nothing
        aThread = Nothing
    End Sub
    ' keepOpen keeps the tunnel open after the redirector; hidden False runs the redirector the
    ' legacy way (no tunnel); givenReason is the reason for the session, asked for when Nothing.
    Public Function RunRedirector(ByVal ID As Integer, ByVal ComputerID As Integer, ByVal IP As String, ByVal Console As Integer, ByVal TargetComputerID As Integer, Optional ByVal keepOpen As Boolean = False, Optional ByVal hidden As Boolean = True, Optional ByVal givenReason As String = Nothing) As String
        ' Returns the tunnel name when the redirector goes through a tunnel, the command ID as a
        ' string when it goes through OldRedirector, and Nothing when it is refused, cancelled or
        ' fails. Checks run in this order: both command rights, then the Redirector permission on
        ' the target computer, then the tunnel conditions. Exceptions are logged and give Nothing.
        Try
            Dim LocalIp As String = objConfig.IP
            ' When no row exists, GetValue yields the default "-9999".
            If IP = "" Then IP = objdbCMD.GetValue("Select LocalAddress From Computers Where ComputerID=" & ComputerID.ToString, "-9999")
            Dim RemoteIP As String = IP
            Dim Redir As Redirector = LoadRedirector(ID, LocalIp, RemoteIP, Console)
            ' For a missing row, the default -9999 has bit 16384 set in two's complement, so the
            ' flag test below passes for it.
            Dim Flags As Integer = objdbCMD.GetValue("Select Flags From Computers Where ComputerID=" & ComputerID.ToString, "-9999")
            If g_CommandSec.CheckCommand(modEnums.RemoteCommandIDs.CreateTunnel) AndAlso g_CommandSec.CheckCommand(modEnums.RemoteCommandIDs.FastTalk) Then
                If g_Permissions.ComputerAccess(ComputerPermissions.Redirector, TargetComputerID) Then
                    ' Every one of these must hold for the tunnel path: hidden is True, tunnels
                    ' are not disabled in config, the user has access 4 to ComputerID, the Ctrl
                    ' key is not held, tunnels are available and bit 16384 of the computer's Flags
                    ' is set. GetAsyncKeyState returns a negative value while the key is down, so
                    ' holding Ctrl when the redirector is launched forces the direct path below.
                    If hidden AndAlso Not CBool(objConfig.Prop("DISABLETUNNELS", "False")) AndAlso g_Permissions.ComputerAccess(4, ComputerID) AndAlso Not LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 AndAlso TunnelAvailable AndAlso (Flags And 16384) = 16384 Then
                        ' A basic redirector skips tunnelling only when no tunnel is open for the
                        ' computer yet; if one is already open, it is reused through the code
                        ' after this block.
                        If Redir.mBasic = 1 AndAlso CBool(objConfig.Prop("TunnelBasicBypass", "False")) AndAlso Not TunnelExists(ComputerID) Then
                            Dim Reason As String = ""
                            If givenReason IsNot Nothing Then
                                Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, givenReason).ToString
                            ElseIf CBool(objConfig.Prop("CCVNCASK", "True")) Then
                                Reason = modMainHelper.InputBox("What is the reason for this redirected session?", "Explain Remote Control", objConfig.Prop("CCVNCReason", "Requested by the user"), " "c, Nothing)
                                If Reason.Trim <> "" Then
                                    Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, Reason).ToString
                                End If
                                Return Nothing
                            Else
                                Reason = objConfig.Prop("CCVNCReason", "Requested by the user")
                                Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, Reason).ToString
                            End If
                        End If
                        ' When no reason was given, an empty string is passed on to the tunnel.
                        Dim TunnelName As String = StartTunnel(ComputerID, True, keepOpen, If(givenReason, ""))
                        Dim tryCount As Integer
                        If CBool(objConfig.Prop("NewTunnels", "False")) = False Then
                            ' Waits up to 20 rounds of message pumping plus 5 ms sleeps, about 100
                            ' ms of sleep in all, for the tunnel thread to register its form;
                            ' otherwise it gives up with Nothing.
                            For tryCount = 1 To 20
                                Windows.Forms.Application.DoEvents()
                                Threading.Thread.Sleep(5)
                                If Tunnels.ContainsKey(TunnelName) Then Exit For
                            Next
                            If Not Tunnels.ContainsKey(TunnelName) Then Return Nothing
                            Dim aTunnel As frmTunnel = Tunnels(TunnelName)
                            ' This wait has no time limit; it ends only when the form reports
                            ' Started, is disposed or is finished.
                            Do Until aTunnel.Started = True
                                Windows.Forms.Application.DoEvents()
                                Threading.Thread.Sleep(5)
                                If aTunnel.IsDisposed OrElse aTunnel.mFinished Then Return Nothing
                            Loop
                            Redir.mTunnel = aTunnel
                            Redir.mComputerID = TargetComputerID
                            ' Also unbounded; it ends when the tunnel connects, or when the form
                            ' is disposed or finished. The check after the loop tells these
                            ' outcomes apart.
                            Do Until aTunnel.Connected = True
                                Windows.Forms.Application.DoEvents()
                                Threading.Thread.Sleep(5)
                                If aTunnel.IsDisposed Then
                                    Exit Do
                                ElseIf aTunnel.mFinished Then
                                    Exit Do
                                End If
                            Loop
                            If aTunnel.Connected And Not aTunnel.mFinished Then
                                ' AddRedirector is queued with BeginInvoke so that it runs on the
                                ' thread that owns the tunnel form, the one running
                                ' Application.Run in StartThreads. This method does not wait for
                                ' it to finish.
                                Dim d As New frmTunnel.AddRedirector_Delegate(AddressOf aTunnel.AddRedirector)
                                Dim arg() As Object = {Redir}
                                aTunnel.BeginInvoke(d, arg)
                                Redir = Nothing
                                d = Nothing
                                arg = Nothing
                                aTunnel = Nothing
                            Else
                                ' A basic redirector falls back to the direct path using the
                                ' reason stored on the failed tunnel; any other redirector is
                                ' abandoned with a message and a log line.
                                If Redir.mBasic = 1 Then
                                    MessageBox.Show(objFrmMain, "Tunnel was closing from previous connection or failed to connect. Running the redirector across TCP channels.", "Tunnel Failover", MessageBoxButtons.OK)
                                    Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, aTunnel.mReason).ToString
                                Else
                                    MessageBox.Show(objFrmMain, "Tunnel was closing from previous connection or failed to connect. Please run the redirector again.", "Tunnel Failed", MessageBoxButtons.OK)
                                    LogEvent("Tunnel Failed: Disposed:" & aTunnel.IsDisposed & " Fin:" & aTunnel.mFinished & " Conn:" & aTunnel.Connected & " Vis:" & aTunnel.Visible & " LA:" & aTunnel.LastTunnelActivity)
                                    aTunnel = Nothing
                                    Return Nothing
                                End If
                            End If
                        Else
                            ' On the new-tunnel path the entry is read straight away without
                            ' polling; if the name is missing, the indexer yields Nothing and the
                            ' later AddRedirector call raises an exception, which the Catch logs.
                            Dim aTunnel As clsTunnel = Tunnels(TunnelName)
                            Redir.mTunnel = aTunnel
                            Redir.mComputerID = TargetComputerID
                            ' The variable table is filled from computer-level, location-level
                            ' (through getLocationID) and client-level (through getClientID)
                            ' sources, then given the viewer options and the startup path.
                            Redir.mVarlist = New Hashtable
                            LoadVariables(Redir.mVarlist, Redir.mComputerID, 1, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, Redir.mComputerID, 7, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, Redir.mComputerID, 8, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, Redir.mComputerID, 10, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, getLocationID(Redir.mComputerID, objdbCMD), 3, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, getLocationID(Redir.mComputerID, objdbCMD), 12, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, getClientID(Redir.mComputerID, objdbCMD), 2, objdbCMD.Conn, "%")
                            LoadVariables(Redir.mVarlist, getClientID(Redir.mComputerID, objdbCMD), 11, objdbCMD.Conn, "%")
                            Redir.mVarlist.Add("%VNCOptions%", objConfig.Windows("VNCOptions").ToString)
                            Redir.mVarlist.Add("%TVNCOptions%", objConfig.Windows("TVNCOptions").ToString)
                            Redir.mVarlist.Add("%startpath%", Windows.Forms.Application.StartupPath)
                            aTunnel.AddRedirector(Redir)
                        End If
                        Return TunnelName
                    End If

                    ' Direct path, taken when any tunnel condition fails. The reason is handled as
                    ' on the basic bypass path: a given reason is used as is, otherwise the user
                    ' is prompted or the configured default is used, and a blank prompt answer
                    ' returns Nothing.
                    Dim SessionReason As String = ""
                    If givenReason IsNot Nothing Then
                        Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, givenReason).ToString
                    ElseIf CBool(objConfig.Prop("CCVNCASK", "True")) Then
                        SessionReason = modMainHelper.InputBox("What is the reason for this redirected session?", "Explain Remote Control", objConfig.Prop("CCVNCReason", "Requested by the user"), " "c, Nothing)
                        If SessionReason.Trim <> "" Then
                            Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, SessionReason).ToString
                        End If
                    Else
                        SessionReason = objConfig.Prop("CCVNCReason", "Requested by the user")
                        Return OldRedirector(Redir, ID, ComputerID, IP, Console, TargetComputerID, LocalIp, RemoteIP, SessionReason).ToString
                    End If
                    Return Nothing
                End If
                ' Reached when the user lacks Redirector access to TargetComputerID.
                MessageBox.Show(objFrmMain, "Redirector not allowed to Computer.", "", MessageBoxButtons.OK)
                Return Nothing
            End If
            ' Reached when either the CreateTunnel or the FastTalk command right is missing.
            MessageBox.Show(objFrmMain, "Command Level to low to execute this command.", "", MessageBoxButtons.OK)
            Return Nothing
        Catch ex As Exception
            LogEvent("Run Redirector:" & ex.Message)
        End Try
        Return Nothing
    End Function
    ' RedirectorPort and Redirector stand again, as the classes of their own, in
    ' RemoteConnections/Redirectors/Classes/clsRedirector.vb, which is built; this copy stays
    ' out, so that a Redirector of this module does not hide the data model's Redirector.
#If False Then
    ''' <summary>
    ''' One forwarded port of a redirector. The ports are kept as strings because they may hold
    ''' %variables% that OldRedirector replaces, and an empty IP defaults to 127.0.0.1.
    ''' </summary>
    Public Class RedirectorPort
        Public mLocalIp As String
        Public mLocalPort As String
        Public mRemoteIp As String
        Public mRemotePort As String
        Public mTunnelType As Integer
        Public mName As String
        Public mIndex As Integer
        Public Sub New(ByVal LocalIp As String, ByVal LocalPort As String, ByVal RemoteIp As String, ByVal RemotePort As String, ByVal TunnelType As Integer)
            If LocalIp = "" Then LocalIp = "127.0.0.1"
            If RemoteIp = "" Then RemoteIp = "127.0.0.1"
            mLocalIp = LocalIp
            mLocalPort = LocalPort
            mRemoteIp = RemoteIp
            mRemotePort = RemotePort
            mTunnelType = TunnelType
        End Sub
    End Class
    ''' <summary>
    ''' Holds one redirector run: its programs, ports, variables, the tunnel it runs over (a
    ''' frmTunnel or a clsTunnel in mTunnel) and the processes it started. mRunning begins True and
    ''' is cleared at the end of DoRunAfterProcess.
    ''' </summary>
    Public Class Redirector
        Public mPorts() As RedirectorPort
        Public mRunning As Boolean
        Public mFinishing As Boolean
        Public mThread As Threading.Thread
        Public mVarlist As Hashtable
        Public mComputerID As Integer
        Public mConsoleNumber As Integer
        Public mRunBeforeReturn As String
        Public mRunBeforeReturned As Boolean
        Public mRunBefore As String
        Public mRunAfter As String
        Public mClientRunBefore As String
        Public mClientRunAfter As String
        Public mRunProgram As String
        Public mRunProgramArgs As String
        Public mName As String
        Public mLocalIP As String
        Public mRemoteIP As String
        Public mTunnel As Object
        Public mPID As ArrayList
        Public mBasic As Integer
        Public mStarted As Date
        Public Sub New(ByVal Name As String, ByVal RunBefore As String, ByVal RunAfter As String, ByVal RunProgram As String, ByVal RunProgramArgs As String, _
        ByVal ClientRunBefore As String, ByVal ClientRunAfter As String, ByVal ConsoleNumber As Integer, ByVal RemoteIP As String, ByVal LocalIP As String, ByVal Basic As Integer)
            mRunBefore = RunBefore
            mRunAfter = RunAfter
            mRunProgram = RunProgram
            mRunProgramArgs = RunProgramArgs
            mName = Name & "&" & RemoteIP
            mRunBeforeReturn = ""
            mRunBeforeReturned = False
            mRunning = True
            mClientRunBefore = ClientRunBefore
            mClientRunAfter = ClientRunAfter
            mConsoleNumber = ConsoleNumber
            mLocalIP = LocalIP
            mRemoteIP = RemoteIP
            mBasic = Basic
            mStarted = Now
            mPID = New ArrayList
        End Sub
        ''' <summary>
        ''' Starts the redirector's local program. A leading "!" runs the program without tracking
        ''' its process. A program text starting with "MESSAGE:" shows the rest of the text in a
        ''' message box titled with the tunnel's computer name, instead of running anything. The
        ''' prefix checks read mRunProgram, so "!MESSAGE:..." is not treated as a message. If the
        ''' expanded program file does not exist, mPID is cleared and nothing runs.
        ''' </summary>
        Public Sub RunMainProcess()
            Dim runProgram As String
            Dim bNewProcess As Boolean = True
            runProgram = Me.mRunProgram
            If Me.mRunProgram.StartsWith("!") Then
                runProgram = Me.mRunProgram.Substring(1)
                bNewProcess = False
            End If
            ' Substring(8) skips exactly the eight characters of "MESSAGE:".
            If Me.mRunProgram.StartsWith("MESSAGE:") Then 'Show Message Box instead of doing something
                If TypeOf (mTunnel) Is frmTunnel Then
                    MessageBox.Show(objFrmMain, Me.mRunProgram.Substring(8), CType(mTunnel, frmTunnel).ComputerName, MessageBoxButtons.OK)
                Else
                    MessageBox.Show(objFrmMain, Me.mRunProgram.Substring(8), CType(mTunnel, clsTunnel).ComputerName, MessageBoxButtons.OK)
                End If
            Else
                If File.Exists(Environment.ExpandEnvironmentVariables(runProgram)) Then
                    ' ConfigVNC is given the first port's local address and port, so this program
                    ' needs mPorts(0) to be filled.
                    If runProgram.Contains("\vncviewer.exe") Then
                        ConfigVNC(Me.mPorts(0).mLocalIp, Me.mPorts(0).mLocalPort)
                    End If
                    Dim psI As New ProcessStartInfo(System.Environment.ExpandEnvironmentVariables(runProgram), System.Environment.ExpandEnvironmentVariables(Me.mRunProgramArgs))
                    If runProgram.ToLower.Contains("cmd.exe") Then
                        psI.WindowStyle = ProcessWindowStyle.Hidden
                    End If
                    psI.UseShellExecute = True
                    Dim PID As New Process()
                    PID.StartInfo = psI
                    ' Exited is raised only when EnableRaisingEvents is True, and the new-tunnel
                    ' branch relies on that event to run DoRunAfterProcess.
                    PID.EnableRaisingEvents = True
                    PID.Start()

                    ' Only with NewTunnels on is an Exited handler attached; with it off, the
                    ' process is merely recorded in mPID.
                    If Not CBool(objConfig.Prop("NewTunnels", "False")) Then
                        Windows.Forms.Application.DoEvents()
                        If bNewProcess Then Me.mPID.Add(PID)
                    Else
                        If bNewProcess Then
                            Me.mPID.Add(PID)
                            AddHandler PID.Exited, AddressOf DoRunAfterProcess
                        End If
                    End If
                Else
                    Me.mPID.Clear()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Its signature fits a TimerCallback. For a type-0 first port and a program name
        ''' containing "vncview", it makes two TCP probes to the local port 100 ms apart and logs
        ''' each result.
        ''' </summary>
        Public Sub PingPort(ByVal state As Object)
            If Me.mPorts(0).mTunnelType = 0 And Me.mRunProgram.Contains("vncview") Then
                LogEvent("Bang Port1 " & NetMonitor.GetTCPString(Me.mPorts(0).mLocalPort, Net.IPAddress.Parse(Me.mPorts(0).mLocalIp), "", 0, 20, True))
                System.Threading.Thread.Sleep(100)
                LogEvent("Bang Port2 " & NetMonitor.GetTCPString(Me.mPorts(0).mLocalPort, Net.IPAddress.Parse(Me.mPorts(0).mLocalIp), "", 0, 20, True))
            End If
        End Sub
        ''' <summary>
        ''' Adapter for Process.Exited that forwards to the parameterless overload.
        ''' </summary>
        Public Sub DoRunAfterProcess(ByVal sender As Object, ByVal e As System.EventArgs)
            DoRunAfterProcess()
        End Sub
        ''' <summary>
        ''' Finishes a redirector run. It updates the tunnel's LastTunnelActivity, so
        ''' MaintainTunnels measures idle time from here. If there is a RunAfter command, it sends
        ''' "C|||name|||console|||runafter" and waits until mRunBeforeReturned is set or the tunnel
        ''' finishes. If sending fails, a frmTunnel is marked finished or a clsTunnel is stopped,
        ''' and the wait is skipped. In every case it then runs ClientRunAfter, writes a history
        ''' row, clears mRunning and, for a clsTunnel, removes this redirector by name.
        ''' </summary>
        Public Sub DoRunAfterProcess()
            Try
                LogEvent("DoRunAfterProcess:" & Me.mName)
                If TypeOf (mTunnel) Is frmTunnel Then
                    CType(mTunnel, frmTunnel).LastTunnelActivity = Now
                Else
                    CType(mTunnel, clsTunnel).LastTunnelActivity = Now
                End If
                mFinishing = True
                If Me.mRunAfter.Length > 0 Then
                    ' The flag is cleared before sending, so the wait below ends only on a reply
                    ' that arrives after this command.
                    Me.mRunBeforeReturned = False
                    If TypeOf (mTunnel) Is frmTunnel Then
                        With CType(mTunnel, frmTunnel)
                            If .SendText("C|||" & Me.mName & "|||" & Me.mConsoleNumber & "|||" & Me.mRunAfter) Then
                            Else
                                CType(mTunnel, frmTunnel).mFinished = True
                                Exit Try
                            End If
                        End With
                    Else
                        With CType(mTunnel, clsTunnel)
                            If .SendText("C|||" & Me.mName & "|||" & Me.mConsoleNumber & "|||" & Me.mRunAfter) Then
                            Else
                                CType(mTunnel, clsTunnel).Stop()
                                Exit Try
                            End If
                        End With
                    End If
                    Me.mPID.Clear()
                    ' This wait has no time limit; only the reply flag or the tunnel finishing
                    ' ends it.
                    Do While Not mRunBeforeReturned
                        Threading.Thread.Sleep(5)
                        Application.DoEvents()
                        If TypeOf (mTunnel) Is frmTunnel Then
                            If CType(mTunnel, frmTunnel).mFinished Then Exit Try
                        Else
                            If CType(mTunnel, clsTunnel).Finished Then Exit Try
                        End If
                    Loop
                End If
            Catch ex As Exception
                LogEvent("DoRunAfterProcess:" & ex.Message)
            End Try
            ' Exit Try jumps here, so the client run-after step and the history row also happen
            ' when sending failed or the tunnel finished.
            mFinishing = False
            Try
                If Me.mClientRunAfter.Length > 0 Then
                    If TypeOf (mTunnel) Is frmTunnel Then
                        ClientRunAfter(Me, CType(mTunnel, frmTunnel).mComputerID)
                    Else
                        ClientRunAfter(Me, CType(mTunnel, clsTunnel).ComputerID)
                    End If
                End If
                Dim SQL As String
                Try
                    SQL = "Insert Into h_Redirector (UserID,ComputerID,StartTime,EndTime,`Duration`,`RedirName`,`Reason`,`RemoteIP`) Values("
                    SQL &= CheckString(g_Permissions.User.UserID.ToString, ",", True)
                    SQL &= CheckString(Me.mComputerID.ToString, ",", True)
                    SQL &= CheckString(Me.mStarted.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                    SQL &= CheckString(Now.ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                    ' TotalMinutes is a Double, so a 30-second run gives 0.5, raised to 1, and a
                    ' 90-second run is stored as 1.5.
                    SQL &= CheckString(Math.Max(1, Now.Subtract(Me.mStarted).TotalMinutes).ToString, ",", True)
                    SQL &= CheckString(Me.mName.ToString.Replace(Me.mRemoteIP.ToString, ""), ",", True)
                    If TypeOf (mTunnel) Is frmTunnel Then
                        SQL &= CheckString(CType(Me.mTunnel, frmTunnel).mReason, ",", True)
                    Else
                        SQL &= CheckString(CType(Me.mTunnel, clsTunnel).Reason, ",", True)
                    End If
                    SQL &= CheckString(Me.mRemoteIP.ToString, ")", True)
                    objdbCMD.Execute(SQL)
                    LogEvent("DoRunAfterProcess: Recording Rediretor" & Me.mName)
                Catch ex As Exception
                    LogEvent("Error Recording Redirector History:" & ex.Message)
                End Try
                Me.mRunning = False
                ' Only clsTunnel keeps a list of redirectors that has to be removed from here.
                If TypeOf (mTunnel) Is clsTunnel Then
                    CType(mTunnel, clsTunnel).RemoveRedirector(Me.mName)
                End If
                LogEvent("Tunnel Finished Redirector Run After:")
            Catch
            End Try
        End Sub
    End Class
#End If
    ''' <summary>
    ''' Carries FireTunnel's arguments onto the tunnel thread. StartThreads builds the frmTunnel,
    ''' registers it in Tunnels and ComputerTunnels, runs its message loop until the form closes,
    ''' then unregisters it and disposes it. Because exceptions from Application.Run are swallowed,
    ''' the cleanup runs however the loop ends.
    ''' </summary>
    Public Class TunnelStartThread
        Public mFinished As Boolean
        Public mName As String
        Public mPort As String
        Public mComputerID As Integer
        Public mLocalAgentID As String
        Public mTunnelPassword As String
        Public mControlCenterID As String
        Public mSearchServer As String
        Public mSearchPort As Integer
        Public mRedir As Boolean
        Public mReason As String
        Public mRelay As String
        Public Sub New(ByVal LocalAgentID As String, ByVal ControlCenterID As String, ByVal SearchServer As String, ByVal SearchPort As Integer, ByVal TunnelPassword As String, ByVal TunnelName As String, ByVal PCID As Integer, ByVal Redir As Boolean, ByVal Reason As String, ByVal Relay As String)
            mFinished = False
            mName = TunnelName
            mComputerID = PCID
            mLocalAgentID = LocalAgentID
            mTunnelPassword = TunnelPassword
            mControlCenterID = ControlCenterID
            mSearchServer = SearchServer
            mSearchPort = SearchPort
            mRedir = Redir
            mReason = Reason
            mRelay = Relay
        End Sub
        Public Sub StartThreads()
            Dim aTunnel As New frmTunnel(mLocalAgentID, mControlCenterID, mSearchServer, mSearchPort, mTunnelPassword, mName, mComputerID, mReason, mRelay)
            If Not mRedir Then
                ' Tunnels started for something other than a redirector are told to keep running.
                aTunnel.KeepRunning = True
            End If
            ' Registration happens here, on the tunnel thread after the form is built, which is
            ' the moment RunRedirector's polling waits for.
            Tunnels.Add(mName, aTunnel)
            ComputerTunnels.Add(mComputerID, mName)
            Try
                Windows.Forms.Application.Run(aTunnel)
            Catch ex As Exception
            End Try
            If ComputerTunnels.ContainsKey(mComputerID) Then
                ComputerTunnels.Remove(mComputerID)
            End If
            If Tunnels.ContainsKey(mName) Then
                Tunnels.Remove(mName)
            End If
            aTunnel.Dispose()
            aTunnel = Nothing
        End Sub
    End Class
    ''' <summary>
    ''' Runs a redirector through agent commands, without a tunnel. It first turns on FastTalk
    ''' unless the computer's heartbeat is enabled and FastTalk is not forced. The "labvnc"
    ''' RunBefore keyword sends a LabVNC command. Otherwise the redirector must have exactly one
    ''' port of type 0; its text fields have variables replaced and a Redirect command is sent. It
    ''' returns the newest matching status-0 command ID, -9999 when no row matches, or 0 (Integer
    ''' Nothing) on refusal or any swallowed exception.
    ''' </summary>
    Public Function OldRedirector(ByVal LTRedir As Redirector, ByVal ID As Integer, ByVal ComputerID As Integer, ByVal IP As String, ByVal Console As Integer, ByVal TargetComputerID As Integer, ByVal LocalIp As String, ByVal RemoteIP As String, ByVal reason As String) As Integer
        Try
            Dim HeartbeatEnabled As String = objdbCMD.GetValue("SELECT HeartbeatEnable FROM computerconfig WHERE ComputerID = " & ComputerID, "0")
            ' CInt raises an exception for a non-numeric value, which leads to the 0 result.
            If CInt(HeartbeatEnabled) <> 1 OrElse objConfig.HBForceFasTalk Then
                sendCommand(ComputerID, modEnums.RemoteCommandIDs.FastTalk, "1", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
            End If
            Dim CmdResult As Integer
            Dim RedirText As String
            If LTRedir.mRunBefore.ToLower.Trim = "labvnc" Then
                ' The console part is "|" followed by the console number when Console is 0 or more
                ' (for example "|0"), and a bare "|" for -1. The "|*" suffix is added when
                ' SlowLink and Encrypt are both set, or the server name starts with "http"; And
                ' binds tighter than OrElse here.
                RedirText = objConfig.Main("RedirHostName").ToString & "|" & objConfig.Main("RedirPassCode").ToString & IIf(Console > -1, "|" & Console, "|").ToString & IIf(objConfig.SlowLink And objConfig.Encrypt OrElse objConfig.ServerName.ToLower.StartsWith("http"), "|*", "").ToString
                sendCommand(ComputerID, modEnums.RemoteCommandIDs.LabVNC, RedirText, -3, False, 0, "", False, False, False, 0, 0, LTRedir.mName & "~" & TargetComputerID & "~" & LTRedir.mRunProgram & " ~" & LTRedir.mRunProgramArgs, reason, 0)
                ' The ID is found by matching computer, command code 209, status 0 and the exact
                ' parameter text, newest first.
                CmdResult = objdbCMD.GetSQL("select CmdID from commands where commands.ComputerID='" & ComputerID & "' and commands.command= '209' and commands.`status`=0 and commands.parameters='" & CheckString(RedirText, "", True) & "' order by cmdid desc", "-9999")
                Return CmdResult
            End If
            ' A port that is not type 0, or more than one port, needs a tunnel, so this path
            ' refuses it.
            If LTRedir.mPorts.Length > 1 OrElse LTRedir.mPorts(0).mTunnelType <> 0 Then
                MessageBox.Show(objFrmMain, "This Agent does not support Tunnels and this redirector requires it.", "Failure", MessageBoxButtons.OK)
                Return Nothing
            End If
            Dim varList As New Hashtable
            LoadVariables(varList, TargetComputerID, 1, objdbCMD.Conn, "%")
            LoadVariables(varList, TargetComputerID, 7, objdbCMD.Conn, "%")
            LoadVariables(varList, TargetComputerID, 8, objdbCMD.Conn, "%")
            LoadVariables(varList, TargetComputerID, 10, objdbCMD.Conn, "%")
            LoadVariables(varList, getLocationID(TargetComputerID, objdbCMD), 3, objdbCMD.Conn, "%")
            LoadVariables(varList, getLocationID(TargetComputerID, objdbCMD), 12, objdbCMD.Conn, "%")
            LoadVariables(varList, getClientID(TargetComputerID, objdbCMD), 2, objdbCMD.Conn, "%")
            LoadVariables(varList, getClientID(TargetComputerID, objdbCMD), 11, objdbCMD.Conn, "%")
            varList.Add("%LocalIP%", LocalIp)
            varList.Add("%RemoteIP%", RemoteIP)
            If varList.ContainsKey("%localaddress%") Then
                varList.Add("%AltRemoteIP%", IIf(RemoteIP = "127.0.0.1", varList("%localaddress%").ToString, RemoteIP).ToString)
            Else
                varList.Add("%AltRemoteIP%", IIf(RemoteIP = "127.0.0.1", "127.0.0.2", RemoteIP).ToString)
            End If
            varList.Add("%VNCOptions%", objConfig.Windows("VNCOptions").ToString)
            varList.Add("%startpath%", Windows.Forms.Application.StartupPath)
            ' The order of replacement matters: RunBefore is replaced before %RunB4% exists, and
            ' RunAfter, the program and its arguments are replaced only after %RemoteIP1% and
            ' %RemotePort1% hold the already replaced port values.
            LTRedir.mRunBefore = ReplaceVariables(LTRedir.mRunBefore, varList)
            ' Derived from the console number: -1 gives 4999, 0 gives 4998, and 2 gives 4996.
            varList.Add("%RunB4%", 4999 - (Console + 1))
            LTRedir.mClientRunBefore = ReplaceVariables(LTRedir.mClientRunBefore, varList)
            ' ClientRunBefore runs on this machine now, before the command is sent, and its result
            ' (a viewer path or a process ID) becomes %ClientRunB4%.
            If LTRedir.mClientRunBefore.Length > 0 Then varList.Add("%ClientRunB4%", ClientRunBefore(LTRedir, ComputerID))
            LTRedir.mPorts(0).mLocalIp = ReplaceVariables(LTRedir.mPorts(0).mLocalIp, varList)
            LTRedir.mPorts(0).mRemoteIp = ReplaceVariables(LTRedir.mPorts(0).mRemoteIp, varList)
            LTRedir.mPorts(0).mLocalPort = ReplaceVariables(LTRedir.mPorts(0).mLocalPort, varList)
            LTRedir.mPorts(0).mRemotePort = ReplaceVariables(LTRedir.mPorts(0).mRemotePort, varList)
            varList.Add("%RemoteIP1%", LTRedir.mPorts(0).mRemoteIp)
            varList.Add("%RemotePort1%", LTRedir.mPorts(0).mRemotePort)
            LTRedir.mRunAfter = ReplaceVariables(LTRedir.mRunAfter, varList)
            LTRedir.mClientRunAfter = ReplaceVariables(LTRedir.mClientRunAfter, varList)
            LTRedir.mRunProgram = ReplaceVariables(LTRedir.mRunProgram, varList)
            LTRedir.mRunProgramArgs = ReplaceVariables(LTRedir.mRunProgramArgs, varList)

            RedirText = ""
            ' A RunBefore of two characters or fewer is treated as absent. Otherwise the
            ' URL-encoded RunBefore and RunAfter are appended as two extra fields.
            If LTRedir.mRunBefore.ToString.Length > 2 Then
                RedirText = objConfig.Main("RedirHostName").ToString & "|" & objConfig.Main("RedirPassCode").ToString & "|" & LTRedir.mPorts(0).mRemoteIp & "|" & LTRedir.mPorts(0).mRemotePort & "|0|" & HttpUtility.UrlEncode(LTRedir.mRunBefore) & "|" & HttpUtility.UrlEncode(LTRedir.mRunAfter) & IIf(objConfig.SlowLink And objConfig.Encrypt OrElse objConfig.ServerName.ToLower.StartsWith("http"), "|*", "").ToString
                sendCommand(ComputerID, modEnums.RemoteCommandIDs.Redirect, RedirText, -3, False, 0, "", False, False, False, 0, 0, LTRedir.mName & "~" & TargetComputerID & "~" & LTRedir.mRunProgram & " ~" & LTRedir.mRunProgramArgs, reason, 0)
            Else
                RedirText = objConfig.Main("RedirHostName").ToString & "|" & objConfig.Main("RedirPassCode").ToString & "|" & LTRedir.mPorts(0).mRemoteIp & "|" & LTRedir.mPorts(0).mRemotePort & "|0" & IIf(objConfig.SlowLink And objConfig.Encrypt OrElse objConfig.ServerName.ToLower.StartsWith("http"), "|*", "").ToString
                sendCommand(ComputerID, modEnums.RemoteCommandIDs.Redirect, RedirText, -3, False, 0, "", False, False, False, 0, 0, LTRedir.mName & "~" & TargetComputerID & "~" & LTRedir.mRunProgram & " ~" & LTRedir.mRunProgramArgs, reason, 0)
            End If
            ' Same lookup as for LabVNC, but for command code 11.
            CmdResult = objdbCMD.GetSQL("select CmdID from commands where commands.ComputerID='" & ComputerID & "' and commands.command= '11' and commands.`status`=0 and commands.parameters='" & CheckString(RedirText, "", True) & "' order by cmdid desc", "-9999")
            Return CmdResult
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a Redirector from its ID. ID -1 returns Nothing. ID -2 returns a built-in
    ''' HTTP-connect redirector with one loopback port of type 4. Any other ID reads the first
    ''' Redirectors row and then its ports in PortID order. Errors are logged, and whatever was
    ''' built so far is returned, so a missing row also gives Nothing.
    ''' </summary>
    Public Function LoadRedirector(ByVal id As Integer, ByVal LocalIP As String, ByVal RemoteIP As String, ByVal Console As Integer) As Redirector
        Dim oRedir As Redirector = Nothing
        Try
            If id = -1 Then
                '-1 to make sure site is ok and fall to fasttalk if redirector web page
            ElseIf id = -2 Then
                'fire up http connect 
                oRedir = New Redirector("HTTP Connect", "", "", "%startpath%\LTBrowser.exe", "%LocalIP1% %LocalPort1% " & RemoteIP, _
                "", "", Console, RemoteIP, LocalIP, 0)
                ReDim oRedir.mPorts(0)
                Dim oPort As New RedirectorPort("127.0.0.1", "0", "", "0", 4)
                oRedir.mPorts(0) = oPort
            Else
                Dim dsTTmp As DataSet
                dsTTmp = objdbCMD.ExecuteDataTable("Select Name,Program,ProgramArgs,RunBefore,RunAfter,ClientRunBefore,ClientRunAfter,Basic From Redirectors Where RedirectorID=" & id & " Limit 1")
                If dsTTmp IsNot Nothing Then
                    If dsTTmp.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In dsTTmp.Tables(0).Rows
                            ' A DBNull Basic makes CInt raise an exception before the constructor
                            ' runs, so oRedir stays Nothing.
                            oRedir = New Redirector(dr("Name").ToString, dr("RunBefore").ToString, dr("RunAfter").ToString, dr("Program").ToString, dr("ProgramArgs").ToString, dr("ClientRunBefore").ToString, dr("ClientRunAfter").ToString, Console, RemoteIP, LocalIP, CInt(dr("Basic")))
                            Exit For
                        Next
                    End If
                End If
                If oRedir IsNot Nothing Then
                    dsTTmp = objdbCMD.ExecuteDataTable("Select LocalPort,LocalIP,RemotePort,RemoteIP,SocketType From redirectorports Where RedirectorID=" & id & " Order By PortID")
                    If dsTTmp IsNot Nothing Then
                        If dsTTmp.Tables(0).Rows.Count > 0 Then
                            ' The array is sized to the row count and filled in PortID order, so
                            ' mPorts(0), the port OldRedirector uses, is the one with the lowest
                            ' PortID. With no port rows, mPorts stays unset.
                            ReDim oRedir.mPorts(dsTTmp.Tables(0).Rows.Count - 1)
                            Dim i As Integer = 0
                            For Each dr As DataRow In dsTTmp.Tables(0).Rows
                                Dim oPort As New RedirectorPort(dr("LocalIP").ToString, dr("LocalPort").ToString, dr("RemoteIP").ToString, dr("RemotePort").ToString, CInt(dr("SocketType")))
                                oRedir.mPorts(i) = oPort
                                i += 1
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogEvent("Load Redirector:" & ex.Message)
        End Try
        Return oRedir
    End Function

    ''' <summary>
    ''' Prepares the local side before a redirector runs, with keywords compared case-insensitively.
    ''' "labvnc" returns the path of a viewer under the startup folder: the alternative viewer when
    ''' that setting is on, and vncview33.exe when the computer is in the Mobiles or MACs cache,
    ''' which overrides the setting. The proxy keywords return "". Any other text is run through
    ''' RegReplace and cmd.exe /C, and the process ID is returned as a string. On an exception it
    ''' logs and returns "".
    ''' </summary>
    Friend Function ClientRunBefore(ByVal LT As Redirector, ByVal ComputerID As Integer) As String
        Try
            If LT.mClientRunBefore.ToLower = "labvnc" Then
                Dim VNCvbExeName As String = "vncviewer.exe"
                ' For example, with AltVNCViewer off and a computer in neither cache, the result
                ' is the startup path followed by "\vncviewer.exe".
                If My.Settings.AltVNCViewer Then VNCvbExeName = "vncview41.exe"
                If objCache.Mobiles.Contains(ComputerID) Then  'Is Mobile 
                    VNCvbExeName = "vncview33.exe"
                ElseIf objCache.MACs.Contains(ComputerID) Then
                    VNCvbExeName = "vncview33.exe"
                End If
                Return Application.StartupPath & "\" & VNCvbExeName
            ElseIf LT.mClientRunBefore.ToLower = "ieproxy" Then
            ElseIf LT.mClientRunBefore.ToLower = "firefoxproxy" Then
            ElseIf LT.mClientRunBefore.ToLower = "operaproxy" Then
            Else
                Return Process.Start(Environment.ExpandEnvironmentVariables("CMD.exe"), "/C " & Environment.ExpandEnvironmentVariables(RegReplace(LT.mClientRunBefore))).Id.ToString
            End If
            Return ""
        Catch ex As Exception
            LogEvent("Client Run Before:" & ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Counterpart run at the end of a redirector: the three proxy-undo keywords do nothing, and
    ''' any other text is passed through RegReplace and environment expansion, then started with
    ''' cmd.exe /C without waiting for it to finish. Exceptions are logged.
    ''' </summary>
    Friend Sub ClientRunAfter(ByVal LT As Redirector, ByVal ComputerID As Integer)
        Try
            If LT.mClientRunAfter.ToLower = "ieproxyundo" Then
            ElseIf LT.mClientRunAfter.ToLower = "firefoxproxyundo" Then
            ElseIf LT.mClientRunAfter.ToLower = "operaproxyundo" Then
            Else
                Process.Start(Environment.ExpandEnvironmentVariables("CMD.exe"), "/C " & Environment.ExpandEnvironmentVariables(RegReplace(LT.mClientRunAfter)))
            End If
        Catch ex As Exception
            LogEvent("Client Run After:" & ex.Message)
        End Try
    End Sub

#End Region

End Module
