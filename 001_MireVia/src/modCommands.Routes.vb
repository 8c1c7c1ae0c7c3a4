
Partial Module modCommands

    ''' <summary>
    ''' The items of the tree's menus (frmMain.5/19/20) that carry no command id, done by the
    ''' routines the program has for their job: Delete PC retires the computer with the reason
    ''' ProcessCommandArgs asked for; Delete Asset, Delete All Retired Assets and Restore Agent run
    ''' the retired asset commands on the node's assets; Set / Clear Maintenance Mode set or clear
    ''' it for the computers of the node (computer, location, client or group) with the time frame
    ''' ProcessCommandArgs asked for; Delete Device, Ignore Device and Add New Monitor act on the
    ''' network device of the node. False for any other item.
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
            Case Else
                Return False
        End Select
        Return True
    End Function
End Module
