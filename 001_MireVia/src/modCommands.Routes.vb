
Partial Module modCommands

    ''' <summary>
    ''' The items of the tree's menus (frmMain.LoadAndClosing.vb, frmMain.TreeContextMenu.vb and frmMain.GroupsContextMenu.vb) that carry no command id, done by the
    ''' routines the program has for their job: Delete PC retires the computer with the reason
    ''' ProcessCommandArgs asked for; Delete Asset, Delete All Retired Assets and Restore Agent run
    ''' the retired asset commands on the node's assets; Set / Clear Maintenance Mode set or clear
    ''' it for the computers of the node (computer, location, client or group) with the time frame
    ''' ProcessCommandArgs asked for; Delete Device, Ignore Device and Add New Monitor act on the
    ''' network device of the node. In the scheduled scripts window, Edit Script opens the chosen
    ''' schedule's script and Edit Script Schedule the schedule. False for any other item.
    ''' </summary>
    Private Function MenuItemRoutes(ByRef LTA As EvvaLinCommandArgs) As Boolean
        Dim dal As New ControlCenterDAL(objdbCMD)
        Dim n As TreeNode = LTA.Node
        Dim nodeId As Integer = If(n IsNot Nothing AndAlso IsNumeric(n.Tag), CInt(n.Tag), 0)
        Select Case LTA.CommandName
            Case "Delete PC"
                If LTA.CommandArguments Is Nothing OrElse String.IsNullOrEmpty(LTA.CommandArguments(0)) Then Return True
                If New Commands.RetiredAssets.ComputerRetireCommand(objdbCMD, dal).RetireComputer(LTA.computerID, LTA.CommandArguments(0)) AndAlso n IsNot Nothing Then n.Remove()
            Case "Delete Asset", "Restore Agent", "Delete All Retired Assets"
                ' The asset nodes: the one clicked, or all those of the Retired Assets folder.
                Dim folder As TreeNode = If(LTA.CommandName = "Delete All Retired Assets", n, n.Parent)
                If folder Is n Then objFrmMain.FillRetiredNode(folder, CInt(folder.Parent.Tag))
                Dim ids As List(Of Integer) = If(folder Is n, folder.Nodes.Cast(Of TreeNode)().Select(Function(a) CInt(a.Tag)).ToList(), New List(Of Integer) From {nodeId})
                If LTA.CommandName = "Restore Agent" Then
                    Call New Commands.RetiredAssets.RetiredAssetsRestoreCommandBase(dal).Execute(ids)
                Else
                    Call New Commands.RetiredAssets.RetiredAssetsDeleteCommandBase(dal).Execute(ids)
                End If
                objFrmMain.FillRetiredNode(folder, CInt(folder.Parent.Tag))
            Case "Set Maintenance Mode", "Clear Maintenance Mode"
                Dim computers As List(Of Integer) = New List(Of Integer) From {LTA.computerID}
                If LTA.GroupID > 0 Then
                    computers = dal.GetAllComputerIdsForGroupId(LTA.GroupID)
                ElseIf LTA.bAllLocations Then
                    computers = dal.GetAllComputerIdsForClientId(LTA.ClientID)
                ElseIf LTA.bAllComputers Then
                    computers = dal.GetAllComputerIdsForLocationId(LTA.LocationID)
                End If
                For Each computerId As Integer In computers
                    If LTA.CommandName = "Clear Maintenance Mode" Then
                        Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.ClearMaintenanceMode(computerId)
                    ElseIf LTA.CommandArguments IsNot Nothing Then
                        Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.SetMaintenanceMode(computerId, CInt(LTA.CommandArguments(2)), CDate(LTA.CommandArguments(0)), CInt(LTA.CommandArguments(1)), g_Permissions.User.UserID, "", 0)
                    End If
                Next
            Case "Delete Device"
                objFrmMain.DeleteDevice(n)
            Case "Ignore Device"
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery3 With {.Query = "SELECT MAC FROM networkdevices WHERE DeviceID=@id"}
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", LTA.NetDeviceID.ToString()))
                Call New Commands.NetworkDevices.IgnoreNetworkDeviceCommandBase(dal).Execute(New EvvaLin.Models.NetworkDevice With {.Id = LTA.NetDeviceID.ToString(), .MACAddress = objdbCMD.ParameterizedScalar(q, "")})
            Case "Add New Monitor"
                objFrmMain.OpenWindow_AgentToSection(-LTA.NetDeviceID, Nothing, 0)
            Case "Edit Script", "Edit Script Schedule"
                ' The schedule chosen in the scheduled scripts window: its script opens in the
                ' script editor, or the schedule (not a group's script) in the scheduler, saved on OK.
                Dim row As ListViewItem = If(LTA.ListItems, New ListViewItem() {}).FirstOrDefault()
                If row Is Nothing OrElse Not TypeOf LTA.TargetForm Is frmScheduledCommands Then Return False
                Dim dr As DataRow = TryCast(row.SubItems(2).Tag, DataRow)
                If LTA.CommandName = "Edit Script" Then
                    objFrmMain.OpenWindow_Script(Nothing, Nothing, CInt(row.SubItems(5).Tag))
                ElseIf dr IsNot Nothing Then
                    Dim targets As String() = {"ComputerID", "ClientID", "LocationID", "GroupID"}
                    Dim kind As Integer = Array.FindIndex(targets, Function(c) CInt(dr(c)) > 0) + 1
                    If kind = 0 Then Return True
                    Dim scheduler As New frmScriptScheduler(CInt(dr("ScriptID")), CInt(dr("ComputerScript")) <> 1)
                    scheduler.UcScriptSchedule1.Load(dr, CType(kind, ucScriptSchedule.ScheduleTypes), CInt(dr(targets(kind - 1))), True, CInt(dr("ScheduledID")), CInt(dr("ScriptID")), False, -1)
                    If scheduler.ShowDialog(LTA.TargetForm) = DialogResult.OK Then objdbCMD.Execute(scheduler.UcScriptSchedule1.GetSQL(String.Concat(scheduler.EnteredParamaters.Select(Function(p) p.Key & "=" & Uri.EscapeDataString(p.Value) & "|"))))
                    DirectCast(LTA.TargetForm, frmScheduledCommands).dspScheduledCommands()
                End If
            Case Else
                Return False
        End Select
        Return True
    End Function
End Module
