Imports EvvaLin.Interfaces

Partial Module modCommands

    ''' <summary>
    ''' Queues an agent command. For one computer it becomes a row of the commands table (or is
    ''' sent through the open tunnel of the console's session); with allClients / allLocations /
    ''' allComputers, groupId or searchId, the id names a client, location, group or search and the
    ''' server's sp_RunCommand* procedure queues it for each computer there. cmdId gets the id of
    ''' the queued row. False when the user's command level is too low or nothing was queued.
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
            Case modConsole.ConsoleCmdTypes.AllComputers : allComputers = True
            Case modConsole.ConsoleCmdTypes.ClientComputers : allClients = True
            Case modConsole.ConsoleCmdTypes.LocationComputers : allLocations = True
        End Select

        Dim procedure As String = Nothing
        Dim targetId As Integer = computerId
        If groupId > 0 Then
            procedure = "sp_RunCommandGroup"
            targetId = groupId
        ElseIf searchId > 0 Then
            procedure = "sp_RunCommandSearch"
            targetId = searchId
        ElseIf allClients Then
            procedure = "sp_RunCommandClient"
        ElseIf allLocations Then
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
        ElseIf allComputers Then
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
        End If

        If Not String.IsNullOrEmpty(redirectorInfo) OrElse Not String.IsNullOrEmpty(reason) Then
            LogEvent(String.Format("Command {0} ({1}) queued for {2}: {3} {4}", command, cmdId, targetId, redirectorInfo, reason))
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs one command of a menu: ProcessCommandArgs asks for its arguments (or does the work
    ''' itself); when it lets the command go on, a shift-click puts it into the script being
    ''' collected (SavedScript), otherwise it is sent to the target (sendCommand).
    ''' </summary>
    Friend Function ProcessCommand(ByRef LTA As EvvaLinCommandArgs, Optional commandNameOverride As String = Nothing) As Boolean
        If Not ProcessCommandArgs(LTA, commandNameOverride) Then Return False
        Dim args As String = If(LTA.CommandArguments Is Nothing, "", String.Join("|", LTA.CommandArguments))
        If LTA.ShiftClicked Then
            If SavedScript Is Nothing Then SavedScript = New Queue
            SavedScript.Enqueue(New LTScriptStep(LTA.CommandID, args))
            Return True
        End If
        Dim targetId As Integer = LTA.computerID
        If LTA.bAllClients Then
            targetId = LTA.ClientID
        ElseIf LTA.bAllLocations Then
            targetId = LTA.LocationID
        End If
        Return sendCommand(targetId, LTA.CommandID, args, -1, False, 0, LTA.Nodekey, LTA.bAllClients, LTA.bAllLocations, LTA.bAllComputers, LTA.GroupID, LTA.SearchID, "", "", 0)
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
