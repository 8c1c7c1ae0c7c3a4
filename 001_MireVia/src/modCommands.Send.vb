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
    ''' when the user's command level is too low or nothing was queued.
    ''' </summary>
    Friend Function sendCommand(computerId As Integer, command As Integer, parameters As String, Optional console As Integer = -1,
                                Optional fastTalk As Boolean = False, Optional status As Integer = 0, Optional nodeKey As String = "",
                                Optional allClients As Boolean = False, Optional allLocations As Boolean = False, Optional allComputers As Boolean = False,
                                Optional groupId As Integer = 0, Optional searchId As Integer = 0, Optional redirectorInfo As String = "",
                                Optional reason As String = "", Optional ByRef cmdId As Integer = 0) As Boolean
        cmdId = -9999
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
    ''' Runs one command of a menu whose arguments GetCommandLocation has had ProcessCommandArgs
    ''' ask for (a menu item or a button; a tree clicked without a menu is asked here). The item's
    ''' command is its command id (its Tag, or the one ProcessCommandArgs chose) with the arguments
    ''' asked for; the items of the computer window's lists and the scheduled scripts window, which
    ''' carry none, have theirs from MenuItemCommands. An item with neither has had its work done
    ''' by ProcessCommandArgs or MenuItemRoutes (or by nothing yet) and queues nothing. A shift-click puts the
    ''' commands into the script being collected (SavedScript), otherwise they are sent to the
    ''' target (sendCommand).
    ''' </summary>
    Friend Function ProcessCommand(ByRef LTA As EvvaLinCommandArgs, Optional commandNameOverride As String = Nothing) As Boolean
        If LTA.TargetForm Is Nothing AndAlso TypeOf LTA.Sender Is TreeView AndAlso Not ProcessCommandArgs(LTA, commandNameOverride) Then Return False
        ' The computer menu's Edit Config opens the computer's own settings (frmTemplate).
        If LTA.CommandName = "Edit Config" Then Return objFrmMain.OpenWindow_TemplatesToSection(Nothing, Nothing, 0, LTA.computerID) IsNot Nothing
        Dim commands As List(Of MessagingService.RemoteCommands.IRemoteCommandMessage) = Nothing
        If LTA.CommandID = 0 Then commands = MenuItemCommands(LTA)
        If commands Is Nothing Then
            If LTA.CommandID = 0 Then
                If MenuItemRoutes(LTA) Then Return True
                LogEvent(String.Format("'{0}' has no command to queue.", LTA.CommandName))
                Return False
            End If
            commands = New List(Of MessagingService.RemoteCommands.IRemoteCommandMessage) From {
                New MessagingService.RemoteCommands.RemoteCommandMessage(LTA.computerID, MessagingService.Constants.TargetTypes.Computer, CType(LTA.CommandID, ManagedEnums.RemoteCommandIDs), If(LTA.CommandArguments Is Nothing, "", String.Join("|", LTA.CommandArguments)))}
        End If
        Dim targetId As Integer = LTA.computerID
        If LTA.bAllLocations AndAlso LTA.ClientID > 0 Then
            targetId = LTA.ClientID
        ElseIf LTA.bAllComputers AndAlso LTA.LocationID > 0 Then
            targetId = LTA.LocationID
        End If
        Dim sent As Boolean = False
        For Each command As MessagingService.RemoteCommands.IRemoteCommandMessage In commands
            If LTA.ShiftClicked Then
                If SavedScript Is Nothing Then SavedScript = New Queue
                SavedScript.Enqueue(New LTScriptStep(CInt(command.RemoteCommandID), If(command.Parameters, "")))
                sent = True
            ElseIf sendCommand(targetId, CInt(command.RemoteCommandID), If(command.Parameters, ""), -1, False, 0, LTA.Nodekey, LTA.bAllClients, LTA.bAllLocations, LTA.bAllComputers, LTA.GroupID, LTA.SearchID, "", "", 0) Then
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
