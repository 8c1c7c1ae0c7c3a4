Imports EvvaLin.Interfaces
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.Constants

Partial Module modCommands

    ''' <summary>
    ''' The work of a menu item that carries no command id (the computer window's lists, the
    ''' scheduled scripts window), done by the routes the computer screen's tiles take for the
    ''' same jobs: the agent commands of RemoteCommandMessageEncoder, one for each selected row
    ''' (returned for ProcessCommand to queue), the internal commands the server carries out
    ''' (published on the bus), or a change of the window or the database itself (an empty list).
    ''' Nothing for an item that is none of these.
    ''' </summary>
    Private Function MenuItemCommands(ByRef LTA As EvvaLinCommandArgs) As List(Of IRemoteCommandMessage)
        If TypeOf LTA.TargetForm Is frmScheduledCommands Then Return ScheduledScriptCommands(LTA)
        ' The computer's own items of the tree (frmMain.TreeContextMenu.vb and frmMain.GroupsContextMenu.vb) are the command they name.
        Select Case LTA.CommandName
            Case "FasTalk" : Return New List(Of IRemoteCommandMessage) From {RemoteCommandMessageEncoder.CreateToggleFasTalkRemoteCommandMessage(LTA.computerID, TargetTypes.Computer)}
            Case "LabVNC" : Return New List(Of IRemoteCommandMessage) From {New RemoteCommandMessage(LTA.computerID, TargetTypes.Computer, CType(modEnums.RemoteCommandIDs.LabVNC, ManagedEnums.RemoteCommandIDs), "")}
        End Select
        Dim frm As frmOutput = TryCast(LTA.TargetForm, frmOutput)
        If frm Is Nothing Then Return Nothing
        Dim id As Integer = LTA.computerID
        Dim pc As TargetTypes = TargetTypes.Computer
        Dim rows As List(Of ListViewItem) = If(LTA.ListItems, New ListViewItem() {}).Where(Function(r) r IsNot Nothing).ToList()
        ' The lists without rows of their own (users, shares) give the item chosen in them.
        Dim chosen As String = ""
        If TypeOf LTA.Sender Is ListBox AndAlso DirectCast(LTA.Sender, ListBox).SelectedItem IsNot Nothing Then chosen = DirectCast(LTA.Sender, ListBox).SelectedItem.ToString()
        Dim args As String() = If(LTA.CommandArguments, New String() {})
        Dim bus As MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance
        Dim perRow As Func(Of Func(Of ListViewItem, IRemoteCommandMessage), List(Of IRemoteCommandMessage)) = Function(make) rows.Select(make).ToList()
        Dim one As Func(Of IRemoteCommandMessage, List(Of IRemoteCommandMessage)) = Function(m) New List(Of IRemoteCommandMessage) From {m}
        Dim none As New List(Of IRemoteCommandMessage)

        Select Case LTA.CommandName
            ' Services
            Case "Resend Services" : Return one(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(id, pc, ManagedEnums.InventoryTypes.Service))
            Case "Start Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateStartServiceRemoteCommandMessage(id, pc, r.Text))
            Case "Restart Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateRestartServiceRemoteCommandMessage(id, pc, r.Text))
            Case "Stop Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateStopServiceRemoteCommandMessage(id, pc, r.Text))
            Case "Disable Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateDisableServiceRemoteCommandMessage(id, pc, r.Text))
            Case "AutoStart Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateAutoStartServiceRemoteCommandMessage(id, pc, r.Text))
            Case "Manual Service" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateManualServiceRemoteCommandMessage(id, pc, r.Text))
            Case "Create Service Monitor"
                For Each r In rows
                    bus.Publish(New MessagingService.InternalCommands.Monitor.CreateServiceMonitorMessage(r.Text, id))
                Next
                Return none
            Case "Blacklist Service"
                For Each r In rows
                    Dim display As String = If(r.SubItems.Count > 1, r.SubItems(1).Text, r.Text)
                    bus.Publish(New MessagingService.InternalCommands.Service.BlackListMessage(CLng(ComputerValue("SELECT ServiceID FROM services WHERE ComputerID=@id AND Name=@name", id, r.Text)), r.Text, display, True, display))
                Next
                Return none
            Case "Remove Blacklisted Service"
                For Each r In rows
                    bus.Publish(New MessagingService.InternalCommands.Service.UnenforceBlacklistedMessage(r.Text))
                Next
                Return none

            ' Processes (Tag: the process id)
            Case "End Process" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateEndProcessRemoteCommandMessage(id, pc, CInt(r.Tag)))
            Case "End Process by Name" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateEndProcessByNameRemoteCommandMessage(id, pc, r.Text))
            Case "End Process on All Agents"
                LTA.bAllClients = True
                Return perRow(Function(r) RemoteCommandMessageEncoder.CreateEndProcessByNameRemoteCommandMessage(id, pc, r.Text))
            Case "LockDown", "Update LockDown"
                ' The processes allowed: those checked in the list (Toggle All checks them all), or
                ' the selected ones when none is checked.
                Dim allowed As List(Of String) = frm.lstProcesses.CheckedItems.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToList()
                If allowed.Count = 0 Then allowed = rows.Select(Function(r) r.Text).ToList()
                If allowed.Count = 0 Then Return none
                Return one(RemoteCommandMessageEncoder.CreateLockdownComputerProcessesRemoteCommandMessage(id, pc, allowed.Distinct()))
            Case "Disable LockDown" : Return one(RemoteCommandMessageEncoder.CreateLockdownComputerProcessesRemoteCommandMessage(id, pc, Nothing))
            Case "Toggle All"
                For Each r As ListViewItem In frm.lstProcesses.Items
                    r.Checked = Not r.Checked
                Next
                Return none
            Case "Virus or Spyware", "Good Program", "Grayware", "Update Description"
                ' The process row and its definition (processlist, by the process name).
                For Each r In rows
                    Dim q As New ParameterizedQuery3 With {.Query = "SELECT p.ProcessID, IFNULL((SELECT d.ID FROM processlist d WHERE d.ProcName=p.Name ORDER BY d.ID LIMIT 1), 0) AS DefinitionID FROM processes p WHERE p.ComputerID=@id AND p.ProcID=@procId LIMIT 1;"}
                    q.Parameters.Add(New QueryParameter("@id", id.ToString()))
                    q.Parameters.Add(New QueryParameter("@procId", Convert.ToString(r.Tag)))
                    Dim ds As DataSet = If(objdbCMD, objdbfrm).ParameterizedQuery(q)
                    If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Continue For
                    Dim processId As Long = CLng(ds.Tables(0).Rows(0)("ProcessID"))
                    Dim definitionId As Integer = CInt(ds.Tables(0).Rows(0)("DefinitionID"))
                    Select Case LTA.CommandName
                        Case "Update Description"
                            If args.Length > 0 Then bus.Publish(New MessagingService.InternalCommands.Process.UpdateInformationMessage(definitionId, r.Text, args(0)))
                        Case Else
                            Dim classification As ManagedEnums.ProcessClassification = ManagedEnums.ProcessClassification.AMBIVALENT
                            If LTA.CommandName = "Virus or Spyware" Then classification = ManagedEnums.ProcessClassification.MALEVOLENT
                            If LTA.CommandName = "Good Program" Then classification = ManagedEnums.ProcessClassification.BENEVOLENT
                            bus.Publish(New MessagingService.InternalCommands.Process.ClassifyMessage(id, processId, definitionId, classification))
                    End Select
                Next
                Return none
            Case "Resend List" : Return one(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(id, pc, ManagedEnums.InventoryTypes.Process))
            Case "Create Process Monitor"
                For Each r In rows
                    bus.Publish(New MessagingService.InternalCommands.Monitor.CreateProcessMonitorMessage(id, r.Text))
                Next
                Return none

            ' Printers
            Case "Resend Printers" : Return one(RemoteCommandMessageEncoder.CreateResendPrintersRemoteCommandMessage(id, pc))
            Case "Cancel All Jobs" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateCancelAllJobsRemoteCommandMessage(id, pc, r.Text))
            Case "Resume" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateResumePrinterRemoteCommandMessage(id, pc, r.Text))
            Case "Set as Default" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateSetPrinterAsDefaultRemoteCommandMessage(id, pc, r.Text))
            Case "Print Test Page" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreatePrintPrinterTestPageRemoteCommandMessage(id, pc, r.Text))

            ' Screenshot
            Case "Request Screenshot" : Return one(New RemoteCommandMessage(id, pc, CType(modEnums.RemoteCommandIDs.GET_ScreenShot, ManagedEnums.RemoteCommandIDs), ""))

            ' Drives (Tag: the drive id; the second column: its letter)
            Case "Resend Disk Info" : Return one(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(id, pc, ManagedEnums.InventoryTypes.DiskInfo))
            Case "Scan Disk" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateScanDriveRemoteCommandMessage(id, pc, DriveLetter(r)))
            Case "Defrag" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateDefragRemoteCommandMessage(id, pc, DriveLetter(r)))
            Case "Eject CD" : Return one(RemoteCommandMessageEncoder.CreateEjectCDRemoteCommandMessage(id, pc))
            Case "Delete", "UnMap"
                For Each r In rows
                    If LTA.CommandName = "Delete" Then
                        bus.Publish(New MessagingService.InternalCommands.Drive.DeleteMessage(id, CInt(r.Tag), DriveLetter(r)))
                    Else
                        bus.Publish(New MessagingService.InternalCommands.Drive.UnmapMessage(id, CInt(r.Tag), DriveLetter(r)))
                    End If
                Next
                Return none

            ' Software (the hidden Uninstall column: the uninstall command)
            Case "Resend Software" : Return one(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(id, pc, ManagedEnums.InventoryTypes.Software))
            Case "Uninstall Application", "Uninstall Application User"
                ' For the user: the console of the user chosen in the window.
                Dim user As Integer = If(LTA.CommandName = "Uninstall Application User", frm.ActiveUser, 0)
                Return rows.Select(Function(r) Convert.ToString(ComputerValue("SELECT Uninstall FROM software WHERE ComputerID=@id AND AppId=@name", id, Convert.ToString(r.Tag)))).
                    Where(Function(path) path <> "").Select(Function(path) RemoteCommandMessageEncoder.CreateUninstallAppRemoteCommandMessage(id, pc, path, user)).ToList()

            Case "Print Software"
                ' As Print List prints a list (the rows chosen, else all).
                Dim plv As New clsPrintListView With {.Printer = objConfig.Printer}
                plv.pListView(DirectCast(LTA.Sender, ListView))
                Return none

            ' Distributed apps (Tag: the availableapps row; its Uninstall command as frmDistributedApps stores it)
            Case "Uninstall"
                Return rows.Select(Function(r) Convert.ToString(ComputerValue("SELECT REPLACE(REPLACE(Uninstall, '%%', '%'), '%1', '|') FROM availableapps WHERE AppID=@name", id, Convert.ToString(r.Tag)))).
                    Where(Function(path) path <> "" AndAlso path <> "0").Select(Function(path) RemoteCommandMessageEncoder.CreateUninstallAppRemoteCommandMessage(id, pc, path)).ToList()

            ' Monitors (sensors: Tag the inv_probefansensor row; monitors: Tag the agent, negative for a device's)
            Case "Create Sensor Monitor"
                For Each r In rows
                    Dim sensor As String = Convert.ToString(r.Tag)
                    bus.Publish(New MessagingService.InternalCommands.Monitor.CreateSensorMonitorMessage(id, CInt(r.Tag), r.Text, CType(CInt(ComputerValue("SELECT DeviceType FROM inv_probefansensor WHERE ComputerId=@id AND SensorID=@name", id, sensor)), ManagedEnums.AgentSensorCheckAction),
                                                                                                      CDec(ComputerValue("SELECT `MaxValue` FROM inv_probefansensor WHERE ComputerId=@id AND SensorID=@name", id, sensor))))
                Next
                Return none
            Case "Add New Monitor" : objFrmMain.OpenWindow_AgentToSection(id, Nothing, 0) : Return none
            Case "Delete Monitor"
                If rows.Count = 0 OrElse MsgBox("Delete these Monitors?", vbYesNo) <> MsgBoxResult.Yes Then Return none
                For Each r In rows
                    bus.Publish(New MessagingService.InternalCommands.Monitor.DeleteMessage(Math.Abs(CInt(r.Tag))))
                    r.Remove()
                Next
                Return none

            ' Users (the account chosen in the list; ProcessCommandArgs asked for the rest)
            Case "Add User" : If args.Length > 1 Then Return one(RemoteCommandMessageEncoder.CreateAddUserRemoteCommandMessage(id, pc, args(0), args(1))) Else Return none
            Case "Change Password" : If args.Length > 0 AndAlso chosen <> "" Then Return one(RemoteCommandMessageEncoder.CreateChangePasswordRemoteCommandMessage(id, pc, chosen, args(0))) Else Return none
            Case "Unlock Account" : If chosen <> "" Then Return one(RemoteCommandMessageEncoder.CreateUnlockAccountRemoteCommandMessage(id, pc, chosen)) Else Return none
            Case "Reset Password" : If chosen <> "" Then Return one(RemoteCommandMessageEncoder.CreateResetPasswordRemoteCommandMessage(id, pc, chosen)) Else Return none
            Case "Make Administrator" : If chosen <> "" Then Return one(RemoteCommandMessageEncoder.CreateMakeAdminRemoteCommandMessage(id, pc, chosen)) Else Return none

            ' Scheduled tasks (the first column: the task's name)
            Case "Delete Task" : Return perRow(Function(r) RemoteCommandMessageEncoder.CreateDeleteTaskRemoteCommandMessage(id, pc, r.Text))
            Case "Edit Task"
                ' As the tile edits each task chosen: it is deleted, and the task New Task asks for is added.
                Dim edited As New List(Of IRemoteCommandMessage)
                For Each r In rows
                    LTA.CommandID = 0
                    If Not ProcessCommandArgs(LTA, "New Task") OrElse LTA.CommandID = 0 Then Continue For
                    edited.Add(RemoteCommandMessageEncoder.CreateDeleteTaskRemoteCommandMessage(id, pc, r.Text))
                    edited.Add(New RemoteCommandMessage(id, pc, CType(LTA.CommandID, ManagedEnums.RemoteCommandIDs), LTA.CommandArguments(0)))
                Next
                Return edited

            ' Shares ("Name=Folder" as ProcessCommandArgs asked for it; the share chosen in the list)
            Case "New Share Folder"
                If args.Length = 0 OrElse Not args(0).Contains("=") Then Return none
                Return one(RemoteCommandMessageEncoder.CreateShareDirectoryRemoteCommandMessage(id, args(0).Substring(0, args(0).IndexOf("="c)).Trim(), args(0).Substring(args(0).IndexOf("="c) + 1).Trim()))
            Case "UnShare Folder" : If chosen <> "" Then Return one(RemoteCommandMessageEncoder.CreateUnshareDirectoryRemoteCommandMessage(id, chosen)) Else Return none

            ' Commands and scripts of the computer (Tag: the command; a script's queue row)
            Case "Remove Command"
                For Each r In rows
                    bus.Publish(New MessagingService.InternalCommands.RemoteCommand.DeleteMessage(CInt(r.Tag)))
                Next
                Return none
            Case "Delete Queued Script"
                ' Queued scripts have the pendingscripts row below zero, scheduled ones the
                ' scheduledscripts row; running ones their thread; history rows 0.
                For Each r In rows
                    Dim rowId As Integer = CInt(r.Tag)
                    If rowId = 0 Then Continue For
                    Dim state As EvvaLin.Data.Access.ViewModels.ScriptStates = If(rowId < 0, EvvaLin.Data.Access.ViewModels.ScriptStates.Queued, EvvaLin.Data.Access.ViewModels.ScriptStates.Scheduled)
                    If r.SubItems.Count > 1 AndAlso r.SubItems(1).Text <> "Queued" Then state = EvvaLin.Data.Access.ViewModels.ScriptStates.Running
                    bus.Publish(New MessagingService.InternalCommands.Script.DeleteQueuedScriptMessage(Math.Abs(rowId), state))
                Next
                Return none
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The items of the scheduled scripts window (frmScheduledCommands; a row's Tag is its
    ''' scheduledscripts row): Delete Script Schedule deletes the rows chosen after asking (the
    ''' audit keeps a backup of each), Enable / Disable Script Schedule set their Disabled flag;
    ''' the list is read again. Nothing for the window's other items.
    ''' </summary>
    Private Function ScheduledScriptCommands(ByRef LTA As EvvaLinCommandArgs) As List(Of IRemoteCommandMessage)
        Dim rows As List(Of ListViewItem) = If(LTA.ListItems, New ListViewItem() {}).Where(Function(r) r IsNot Nothing AndAlso IsNumeric(r.Tag)).ToList()
        Dim objdb As db = If(objdbCMD, objdbfrm)
        Select Case LTA.CommandName
            Case "Delete Script Schedule"
                If rows.Count = 0 OrElse MsgBox("Delete these Script Schedules?", vbYesNo) <> MsgBoxResult.Yes Then Return New List(Of IRemoteCommandMessage)
                For Each r In rows
                    Dim backup As String = modUtil.GenerateBackup("scheduledscripts", CInt(r.Tag), "ScheduledID", objdb)
                    If ScheduleRows("DELETE FROM scheduledscripts WHERE ScheduledID=@id", CInt(r.Tag), 0) Then
                        g_Audit.AuditAction("Delete Script Schedule " & r.Text, AuditActionTypes.RecordDeleted, CInt(r.Tag), objdb, backup)
                    End If
                Next
            Case "Enable Script Schedule", "Disable Script Schedule"
                For Each r In rows
                    ScheduleRows("UPDATE scheduledscripts SET Disabled=@disabled WHERE ScheduledID=@id", CInt(r.Tag), If(LTA.CommandName.StartsWith("Disable"), 1, 0))
                Next
            Case Else
                Return Nothing
        End Select
        DirectCast(LTA.TargetForm, frmScheduledCommands).dspScheduledCommands()
        Return New List(Of IRemoteCommandMessage)
    End Function

    ' Runs sql on one scheduledscripts row (@id) with @disabled.
    Private Function ScheduleRows(ByVal sql As String, ByVal scheduledId As Integer, ByVal disabled As Integer) As Boolean
        Dim q As New ParameterizedQuery3 With {.Query = sql}
        q.Parameters.Add(New QueryParameter("@id", scheduledId.ToString()))
        q.Parameters.Add(New QueryParameter("@disabled", disabled.ToString()))
        Return If(objdbCMD, objdbfrm).ParameterizedNonQuery(q)
    End Function

    ' The letter of a drive row of the computer window (its second column), without the colon.
    Private Function DriveLetter(ByVal row As ListViewItem) As String
        Return If(row.SubItems.Count > 1, row.SubItems(1).Text, row.Text).TrimEnd(":"c, "\"c)
    End Function

    ' One value of the computer's rows; @id is the computer, @name the second value.
    Private Function ComputerValue(ByVal sql As String, ByVal computerId As Integer, ByVal name As String) As Object
        Dim q As New ParameterizedQuery3 With {.Query = sql}
        q.Parameters.Add(New QueryParameter("@id", computerId.ToString()))
        q.Parameters.Add(New QueryParameter("@name", If(name, "")))
        Dim value As String = If(objdbCMD, objdbfrm).ParameterizedScalar(q, "0")
        Return If(String.IsNullOrEmpty(value), "0", value)
    End Function
End Module
