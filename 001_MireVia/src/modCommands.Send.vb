Imports EvvaLin.Interfaces

Partial Module modCommands

    ''' <summary>
    ''' Queues an agent command. For one computer it becomes a row of the commands table (or is
    ''' sent through the open tunnel of the console's session, console 0 and up). The tree's scopes
    ''' (EvvaLinCommandArgs) fan it out: allClients to every computer, allLocations to the
    ''' computers of the client computerId, allComputers to those of the location computerId; groupId
    ''' and searchId to a group's or a search's, through the server's sp_RunCommand* procedures. The
    ''' console targets of frmConsole (ConsoleCmdTypes) stand for the same three scopes. cmdId gets
    ''' the id of the queued row, which the console window then follows (ConsoleTrackCommand). False
    ''' when the user's command level is too low, there is no command or nothing was queued.
    ''' </summary>
    Friend Function sendCommand(computerId As Integer, command As Integer, parameters As String, Optional console As Integer = -1,
                                Optional fastTalk As Boolean = False, Optional status As Integer = 0, Optional nodeKey As String = "",
                                Optional allClients As Boolean = False, Optional allLocations As Boolean = False, Optional allComputers As Boolean = False,
                                Optional groupId As Integer = 0, Optional searchId As Integer = 0, Optional redirectorInfo As String = "",
                                Optional reason As String = "", Optional ByRef cmdId As Integer = 0) As Boolean
        cmdId = -9999
        If command <= 0 Then
            LogEvent(String.Format("No command to queue for {0} ({1}).", computerId, parameters))
            Return False
        End If
        If g_CommandSec IsNot Nothing AndAlso Not g_CommandSec.CheckCommand(command) Then
            MessageBox.Show(String.Format("Command Level too low to execute this command. Needed level is {0}.", g_CommandSec.GetCommandLevel(command)), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Select Case console
            Case modConsole.ConsoleCmdTypes.AllComputers : allClients = True
            Case modConsole.ConsoleCmdTypes.ClientComputers : allLocations = True
            Case modConsole.ConsoleCmdTypes.LocationComputers : allComputers = True
        End Select

        Dim procedure As String = Nothing
        Dim targetId As Integer = computerId
        If groupId > 0 Then
            procedure = "sp_RunCommandGroup"
            targetId = groupId
        ElseIf searchId > 0 Then
            procedure = "sp_RunCommandSearch"
            targetId = searchId
        ElseIf allLocations Then
            procedure = "sp_RunCommandClient"
        ElseIf allComputers Then
            procedure = "sp_RunCommandLocation"
        End If

        Dim objdb As db = If(objdbCMD, objdbfrm)
        Dim q As New ParameterizedQuery3
        q.Parameters.Add(New QueryParameter("@target", targetId.ToString()))
        q.Parameters.Add(New QueryParameter("@command", command.ToString()))
        q.Parameters.Add(New QueryParameter("@args", If(parameters, "")))
        If procedure IsNot Nothing Then
            q.Query = "call " & procedure & "(@target, @command, @args, @userId);"
            q.Parameters.Add(New QueryParameter("@userId", g_Permissions.User.UserID.ToString()))
            If Not objdb.ParameterizedNonQuery(q) Then Return False
            cmdId = 0
        ElseIf allClients Then
            q.Query = "INSERT INTO commands (ComputerID, Command, Parameters, FastTalk, Status) SELECT ComputerID, @command, @args, 0, @status FROM computers;"
            q.Parameters.Add(New QueryParameter("@status", status.ToString()))
            If Not objdb.ParameterizedNonQuery(q) Then Return False
            cmdId = 0
        Else
            If console > 0 AndAlso modTunnels.Tunnels IsNot Nothing Then
                Dim tunnelCommandId As Integer
                If modTunnels.SendCommandTunnel(computerId, command, parameters, console, tunnelCommandId) Then
                    cmdId = tunnelCommandId
                    Return True
                End If
            End If
            q.Query = "INSERT INTO commands (ComputerID, Command, Parameters, FastTalk, Status) VALUES (@target, @command, @args, @fasttalk, @status); SELECT LAST_INSERT_ID();"
            q.Parameters.Add(New QueryParameter("@fasttalk", If(fastTalk, "1", "0")))
            q.Parameters.Add(New QueryParameter("@status", status.ToString()))
            Dim id As Integer
            If Not Integer.TryParse(objdb.ParameterizedScalar(q, ""), id) OrElse id <= 0 Then Return False
            cmdId = id
            modConsole.ConsoleTrackCommand(cmdId, nodeKey, redirectorInfo)
            MessagingService.RemoteCommands.RemoteCommandMessageManager.Follow(cmdId)
        End If

        If Not String.IsNullOrEmpty(redirectorInfo) OrElse Not String.IsNullOrEmpty(reason) Then
            LogEvent(String.Format("Command {0} ({1}) queued for {2}: {3} {4}", command, cmdId, targetId, redirectorInfo, reason))
        End If
        Return True
    End Function
    ''' <summary>
    ''' The commands of the computer window's list menus (frmOutput.buildMenus), by the item's text:
    ''' the command id and its parameters, where {0} is the text and {1} the Tag of a selected row
    ''' (one command per row); parameters without either are sent once.
    ''' </summary>
    Private ReadOnly ComputerMenuCommands As New Dictionary(Of String, Tuple(Of Integer, String)) From {
        {"Resend Software", Tuple.Create(CInt(RemoteCommandIDs.getSoftware), "")},
        {"Resend Disk Info", Tuple.Create(CInt(RemoteCommandIDs.getDiskInfo), "")},
        {"Resend Services", Tuple.Create(CInt(RemoteCommandIDs.getServices), "")},
        {"Start Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Start), "{0}")},
        {"Restart Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Start), "{0}|1")},
        {"Stop Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Stop), "{0}")},
        {"AutoStart Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Stop), "{0}|2")},
        {"Manual Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Stop), "{0}|3")},
        {"Disable Service", Tuple.Create(CInt(RemoteCommandIDs.Service_Stop), "{0}|4")},
        {"End Process", Tuple.Create(CInt(RemoteCommandIDs.KillProcess), "{1}")},
        {"End Process by Name", Tuple.Create(CInt(RemoteCommandIDs.KillProcess), "{0}")},
        {"End Process on All Agents", Tuple.Create(CInt(RemoteCommandIDs.KillProcess), "{0}")},
        {"LockDown", Tuple.Create(CInt(RemoteCommandIDs.LockDown), "{0}")},
        {"Resend List", Tuple.Create(CInt(RemoteCommandIDs.getProcesses), "")},
        {"Request Screenshot", Tuple.Create(CInt(RemoteCommandIDs.GET_ScreenShot), "")},
        {"Resend Printers", Tuple.Create(CInt(RemoteCommandIDs.getPrinters), "")},
        {"Cancel All Jobs", Tuple.Create(CInt(RemoteCommandIDs.printCancelAll), "{0}")},
        {"Resume", Tuple.Create(CInt(RemoteCommandIDs.printResume), "{0}")},
        {"Set as Default", Tuple.Create(CInt(RemoteCommandIDs.printDefault), "{0}")},
        {"Print Test Page", Tuple.Create(CInt(RemoteCommandIDs.printTest), "{0}")}}

    ''' <summary>
    ''' Runs one command of a menu whose arguments GetCommandLocation has had ProcessCommandArgs
    ''' ask for (a menu item or a button; a tree clicked without a menu is asked here); an item of
    ''' the computer window's lists takes its command from ComputerMenuCommands. A shift-click
    ''' puts it into the script being collected (SavedScript), otherwise it is sent to the target
    ''' (sendCommand).
    ''' </summary>
    Friend Function ProcessCommand(ByRef LTA As EvvaLinCommandArgs, Optional commandNameOverride As String = Nothing) As Boolean
        If LTA.TargetForm Is Nothing AndAlso TypeOf LTA.Sender Is TreeView AndAlso Not ProcessCommandArgs(LTA, commandNameOverride) Then Return False
        ' The computer menu's Edit Config opens the computer's own settings (frmTemplate).
        If LTA.CommandName = "Edit Config" Then Return objFrmMain.OpenWindow_TemplatesToSection(Nothing, Nothing, 0, LTA.computerID) IsNot Nothing
        Dim argsList As New List(Of String)
        Dim menuCommand As Tuple(Of Integer, String) = Nothing
        If LTA.CommandID = 0 AndAlso TypeOf LTA.TargetForm Is frmOutput AndAlso ComputerMenuCommands.TryGetValue(LTA.CommandName, menuCommand) Then
            LTA.CommandID = menuCommand.Item1
            If LTA.CommandName = "End Process on All Agents" Then LTA.bAllClients = True
            If menuCommand.Item2.Contains("{") Then
                If LTA.ListItems Is Nothing Then Return False
                For Each row As ListViewItem In LTA.ListItems
                    argsList.Add(String.Format(menuCommand.Item2, row.Text, row.Tag))
                Next
            End If
        End If
        If argsList.Count = 0 Then argsList.Add(If(LTA.CommandArguments Is Nothing, "", String.Join("|", LTA.CommandArguments)))
        Dim targetId As Integer = LTA.computerID
        If LTA.bAllLocations AndAlso LTA.ClientID > 0 Then
            targetId = LTA.ClientID
        ElseIf LTA.bAllComputers AndAlso LTA.LocationID > 0 Then
            targetId = LTA.LocationID
        End If
        Dim sent As Boolean = False
        For Each args As String In argsList
            If LTA.ShiftClicked Then
                If SavedScript Is Nothing Then SavedScript = New Queue
                SavedScript.Enqueue(New LTScriptStep(LTA.CommandID, args))
                sent = True
            ElseIf sendCommand(targetId, LTA.CommandID, args, -1, False, 0, LTA.Nodekey, LTA.bAllClients, LTA.bAllLocations, LTA.bAllComputers, LTA.GroupID, LTA.SearchID, "", "", 0) Then
                sent = True
            End If
        Next
        Return sent
    End Function
    ''' <summary>
    ''' Queues a command for a network probe (a row of probecommands that the probe reads) and
    ''' returns its CmdId (0 when nothing was queued); notify writes it to the event log too.
    ''' </summary>
    Friend Function SendProbeCommand(probeId As Integer, command As Integer, parameters As String, notify As Boolean) As Integer
        Dim objdb As db = If(objdbCMD, objdbfrm)
        Dim q As New ParameterizedQuery3
        q.Query = "INSERT INTO probecommands (ProbeId, Command, Parameters, Status, DateUpdated) VALUES (@probe, @command, @args, 0, NOW()); SELECT LAST_INSERT_ID();"
        q.Parameters.Add(New QueryParameter("@probe", probeId.ToString()))
        q.Parameters.Add(New QueryParameter("@command", command.ToString()))
        q.Parameters.Add(New QueryParameter("@args", If(parameters, "")))
        Dim id As Integer
        Integer.TryParse(objdb.ParameterizedScalar(q, "0"), id)
        If notify Then LogEvent(String.Format("Probe command {0} ({1}) queued for probe {2}: {3}", command, id, probeId, parameters))
        Return id
    End Function
End Module
