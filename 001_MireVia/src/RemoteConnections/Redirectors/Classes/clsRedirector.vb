' Redirector holds one port-redirection session on a tunnel. It stores the commands to run before
' and after, launches the local program or shows a message, and when that program ends it runs the
' after-command over the tunnel and waits for the reply. It then runs the client-side after step,
' writes a history row and removes itself from the tunnel. mTunnel is either a frmTunnel or a
' clsTunnel, and every access branches on which one it is. RedirectorPort holds one local/remote
' endpoint pair with a tunnel type and uses loopback for blank addresses.
Imports System.IO
Imports EvvaLin.NET.Library
Imports System.Threading
Imports System.Windows.Forms

Namespace RemoteConnections.Redirectors.Classes
Public Class Redirector
    ''' <summary>
    ''' RunMainProcess (in the VNC case) and PingPort read only element 0, so at least one port must
    ''' be set before they run.
    ''' </summary>
    Public mPorts() As RedirectorPort
    ''' <summary>
    ''' mRunning is True from construction until the end of DoRunAfterProcess. mFinishing is True
    ''' only while the after-command is being sent and awaited.
    ''' </summary>
    Public mRunning, mFinishing As Boolean
    Public mThread As Thread
    Public mVarlist As Hashtable
    Public mComputerID As Integer
    Public mConsoleNumber As Integer
    Public mRunBeforeReturn As String
    ''' <summary>
    ''' DoRunAfterProcess resets this to False before sending the after-command, then waits until it
    ''' becomes True or the tunnel finishes.
    ''' </summary>
    Public mRunBeforeReturned As Boolean
    Public mRunBefore, mRunAfter As String
    Public mClientRunBefore As String
    Public mClientRunAfter As String
    Public mRunProgram, mRunProgramArgs As String
    Public mName As String
    Public mLocalIP As String
    Public mRemoteIP As String
    ''' <summary>
    ''' Must be a frmTunnel or a clsTunnel, because the Else branches cast to clsTunnel without
    ''' checking.
    ''' </summary>
    Public mTunnel As Object
    Public mPID As ArrayList
    Public mBasic As Integer
    Public mStarted As Date
    Public mNeedLogging As Boolean = False
    ''' <summary>
    ''' mName joins Name and RemoteIP with "&amp;": Name "VNC" and RemoteIP "hostA" give
    ''' "VNC&amp;hostA". The history insert strips the IP back out. mPorts, mTunnel and mComputerID
    ''' are not set here.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal RunBefore As String, ByVal RunAfter As String, ByVal RunProgram As String, ByVal RunProgramArgs As String, ByVal ClientRunBefore As String, ByVal ClientRunAfter As String, ByVal ConsoleNumber As Integer, ByVal RemoteIP As String, ByVal LocalIP As String, ByVal Basic As Integer)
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
    Public Sub RunMainProcess(Optional ByVal ProcessWatch As Boolean = False)
        Dim b As Boolean = True
        Dim OrgRunProgram As String = mRunProgram
        ' A leading "!" launches the program without tracking it, so it is not added to mPID and
        ' gets no Exited handler.
        If mRunProgram.StartsWith("!") Then
            OrgRunProgram = mRunProgram.Substring(1)
            b = False
        End If
        ' This tests mRunProgram, not the "!"-stripped text. A "MESSAGE:" entry shows the text
        ' after its 8-character prefix, titled with the computer name, and launches nothing.
        If mRunProgram.StartsWith("MESSAGE:") Then
            If TypeOf mTunnel Is frmTunnel Then
                MessageBox.Show(objFrmMain, mRunProgram.Substring(8), CType(mTunnel, frmTunnel).ComputerName, MessageBoxButtons.OK)
            Else
                MessageBox.Show(objFrmMain, mRunProgram.Substring(8), CType(mTunnel, clsTunnel).ComputerName, MessageBoxButtons.OK)
            End If
            Exit Sub
        End If
        ' If the expanded program path does not exist, nothing is started and mPID is cleared.
        If File.Exists(Environment.ExpandEnvironmentVariables(OrgRunProgram)) Then
            If OrgRunProgram.Contains("\vncviewer.exe") Then
                ' The viewer is configured with the first port's local endpoint before launch.
                ConfigVNC(mPorts(0).mLocalIp, mPorts(0).mLocalPort)
            End If
            Dim mStartInfo As System.Diagnostics.ProcessStartInfo
            mStartInfo = New System.Diagnostics.ProcessStartInfo(Environment.ExpandEnvironmentVariables(OrgRunProgram), Environment.ExpandEnvironmentVariables(mRunProgramArgs))
            If OrgRunProgram.ToLower.Contains("cmd.exe") Then mStartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If ProcessWatch = True Then
                ' Redirecting standard output requires UseShellExecute to be False.
                mStartInfo.UseShellExecute = False
                mStartInfo.RedirectStandardOutput = True
            Else
                mStartInfo.UseShellExecute = True
            End If
            Dim Pid As New System.Diagnostics.Process()
            Pid.StartInfo = mStartInfo
            ' Exited is raised only when EnableRaisingEvents is True, which the handler attached
            ' below relies on.
            Pid.EnableRaisingEvents = True
            Pid.Start()
            If ProcessWatch = True Then
                ' ReadToEnd blocks until the process closes its output. The text is discarded, and
                ' the run-after step then runs on this same thread.
                Dim Console As String = Pid.StandardOutput.ReadToEnd()
                DoRunAfterProcess()
            End If
            ' When NewTunnels is off, the process is tracked but no Exited handler is attached, so
            ' its exit does not trigger the run-after step from here.
            If objConfig.Prop("NewTunnels", "False") = False Then
                Application.DoEvents()
                If b = True Then
                    mPID.Add(Pid)
                End If
            Else
                If b = True Then
                    mPID.Add(Pid)
                    AddHandler Pid.Exited, AddressOf DoRunAfterProcess
                End If
            End If
        Else
            mPID.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Matches a callback taking a state object. It acts only when the first port has tunnel type 0
    ''' and the program name contains "vncview", making two TCP probes 100 ms apart and logging both
    ''' results.
    ''' </summary>
    Public Sub PingPort(ByVal state As Object)
        If mPorts(0).mTunnelType = 0 And mRunProgram.Contains("vncview") Then
            LogEvent("Bang Port1 " & NetMonitor.GetTCPString(mPorts(0).mLocalPort, Net.IPAddress.Parse(mPorts(0).mLocalIp), "", 0, 20, True))
            Thread.Sleep(100)
            LogEvent("Bang Port2 " & NetMonitor.GetTCPString(mPorts(0).mLocalPort, Net.IPAddress.Parse(mPorts(0).mLocalIp), "", 0, 20, True))
        End If
    End Sub
    ''' <summary>
    ''' Adapts the Process.Exited event signature to the parameterless overload.
    ''' </summary>
    Public Sub DoRunAfterProcess(ByVal sender As Object, ByVal e As EventArgs)
        DoRunAfterProcess()
    End Sub
    ''' <summary>
    ''' The steps run in order: mark tunnel activity, send the after-command and wait, run the
    ''' client after step, record history, then clear mRunning and deregister.
    ''' </summary>
    Public Sub DoRunAfterProcess()
        Try
            LogEvent("DoRunAfterProcess:" & mName)
            If TypeOf mTunnel Is frmTunnel Then
                CType(mTunnel, frmTunnel).LastTunnelActivity = Now
            Else
                CType(mTunnel, clsTunnel).LastTunnelActivity = Now
            End If
            mFinishing = True
            ' Builds the command as "C|||name|||console|||command". For example, "VNC&hostA" on
            ' console 0 with command "x" gives "C|||VNC&hostA|||0|||x". If sending fails, the
            ' tunnel is marked finished or stopped and the wait is skipped.
            If mRunAfter.Length > 0 Then
                mRunBeforeReturned = False
                If TypeOf mTunnel Is frmTunnel Then
                    If Not CType(mTunnel, frmTunnel).SendText("C|||" & mName & "|||" & mConsoleNumber & "|||" & mRunAfter) Then
                        CType(mTunnel, frmTunnel).mFinished = True
                        Exit Try
                    End If
                Else
                    If Not CType(mTunnel, clsTunnel).SendText("C|||" & mName & "|||" & mConsoleNumber & "|||" & mRunAfter) Then
                        CType(mTunnel, clsTunnel).Stop()
                        Exit Try
                    End If
                End If
                mPID.Clear()
                ' Polls every 5 ms and pumps UI messages with DoEvents. The loop ends only when
                ' mRunBeforeReturned is set or the tunnel reports it has finished.
                While Not mRunBeforeReturned
                    Thread.Sleep(5)
                    Application.DoEvents()
                    If TypeOf mTunnel Is frmTunnel Then
                        If CType(mTunnel, frmTunnel).mFinished Then Exit While
                    ElseIf CType(mTunnel, clsTunnel).Finished Then
                        Exit While
                    End If
                End While
            End If
        Catch ex As Exception
            LogEvent("DoRunAfterProcess:" & ex.Message)
        End Try
        ' Cleared whether the after-command succeeded, failed or threw.
        mFinishing = False
        Try
            If mClientRunAfter.Length > 0 Then
                If TypeOf mTunnel Is frmTunnel Then
                    ClientRunAfter(Me, CType(mTunnel, frmTunnel).mComputerID)
                Else
                    ClientRunAfter(Me, CType(mTunnel, clsTunnel).ComputerID)
                End If
            End If

            ' This block has its own error handler, so a failed insert is logged and the
            ' redirector is still marked stopped and removed.
            Try
                Dim Summary As String = "Insert Into h_Redirector (UserID,ComputerID,StartTime,EndTime,`Duration`,`RedirName`,`Reason`,`RemoteIP`) Values(@UserID,@ComputerID,@StartTime,@EndTime,@Duration,@RedirName,@Reason,@RemoteIP)"
                Dim Reason As String
                If TypeOf mTunnel Is frmTunnel Then
                    Reason = CType(mTunnel, frmTunnel).mReason
                Else
                    Reason = CType(mTunnel, clsTunnel).Reason
                End If
                Dim pqParameters As Generic.List(Of EvvaLin.Interfaces.IQueryParameter) = New Generic.List(Of EvvaLin.Interfaces.IQueryParameter)
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@UserID", g_Permissions.User.UserID.ToString))
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@ComputerID", mComputerID.ToString))
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@StartTime", mStarted.ToString("yyyy-MM-dd HH:mm:ss")))
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@EndTime", Now.ToString("yyyy-MM-dd HH:mm:ss")))
                ' Duration is in minutes and at least 1. A 30-second run gives 0.5, which becomes
                ' 1, while a 90-second run is recorded as 1.5.
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@Duration", Math.Max(1, Now.Subtract(mStarted).TotalMinutes).ToString))
                ' "VNC&hostA" with the IP removed becomes "VNC&", and trimming "&" gives "VNC".
                ' Replace removes every occurrence of the IP text.
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@RedirName", mName.ToString.Replace(mRemoteIP.ToString, "").TrimEnd("&"c)))
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@Reason", Reason))
                pqParameters.Add(New EvvaLin.Interfaces.QueryParameter("@RemoteIP", mRemoteIP.ToString))
                Dim pQuery As New EvvaLin.Interfaces.ParameterizedQuery3() With {
                    .Query = Summary,
                    .Parameters = pqParameters
                }
                ' The insert runs only for its side effect, so the returned DataSet is disposed
                ' straight away.
                Using ds As DataSet = objdbfrm.ParameterizedQuery(pQuery)
                End Using
                LogEvent("DoRunAfterProcess: Recording Rediretor" & mName)
            Catch ex As Exception
                LogEvent("Error Recording Redirector History:" & ex.Message)
            End Try
            mRunning = False
            ' Only a clsTunnel is asked to remove the redirector, keyed by the combined mName.
            If TypeOf mTunnel Is clsTunnel Then
                CType(mTunnel, clsTunnel).RemoveRedirector(mName)
            End If
            LogEvent("Tunnel Finished Redirector Run After:")
        Catch : End Try
    End Sub
End Class
''' <summary>
''' Ports are stored as strings. mName and mIndex are not set by the constructor.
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
        ' A blank local or remote address falls back to 127.0.0.1.
        If LocalIp = "" Then
            LocalIp = "127.0.0.1"
        End If
        If RemoteIp = "" Then
            RemoteIp = "127.0.0.1"
        End If

        mLocalIp = LocalIp
        mLocalPort = LocalPort
        mRemoteIp = RemoteIp
        mRemotePort = RemotePort
        mTunnelType = TunnelType
    End Sub
End Class
End Namespace
