
''' <summary>
''' Delete actions of the navigation tree (the Delete key and menu of frmMain.AdminNodes.vb and frmMain.TreeEdit.vb): computers,
''' network devices, monitors, schedules, templates, custom commands and searches, and the
''' auto-join search of a group. The main form is also the IProgramForm that plug-ins reach
''' (its members are in frmMain.PluginsAndMenus.vb).
''' </summary>
Partial Class frmMain
    Implements EvvaLin.Interfaces.IProgramForm

    ' Runs sql with its @p0, @p1 ... parameters against the main window's connection.
    Private Function DeleteRows(ByVal sql As String, ByVal ParamArray values As Object()) As Boolean
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        For i As Integer = 0 To values.Length - 1
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@p" & i, values(i).ToString()))
        Next
        Return objDB.ParameterizedNonQuery(query)
    End Function

    ' Asks before deleting what is named; True for Yes.
    Private Function ConfirmDelete(ByVal what As String) As Boolean
        Return MessageBox.Show("Delete " & what & "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' Deletes the computer of node (Tag = ComputerID) with its group memberships.
    ''' </summary>
    Private Sub DeletePC(ByVal n As TreeNode)
        If n Is Nothing OrElse Not IsNumeric(n.Tag) Then Exit Sub
        Dim computerId As Integer = CInt(n.Tag)
        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerDelete, computerId) Then
            ExclamationMessage(FormLocalizer.GetString("Global.AccessDenied"))
            Exit Sub
        End If
        If Not ConfirmDelete("the computer " & n.Text) Then Exit Sub
        Dim backup As String = modUtil.GenerateBackup("computers", computerId, "ComputerID", objDB)
        If DeleteRows("DELETE FROM computers WHERE ComputerID=@p0", computerId) Then
            DeleteRows("DELETE FROM subgroups WHERE ComputerID=@p0", computerId)
            g_Audit.AuditAction("Delete Computer " & n.Text, AuditActionTypes.RecordDeleted, computerId, objDB, backup)
            n.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the network device of node (Tag = DeviceID).
    ''' </summary>
    Friend Sub DeleteDevice(ByVal n As TreeNode)
        If n Is Nothing OrElse Not IsNumeric(n.Tag) Then Exit Sub
        If Not ConfirmDelete("the device " & n.Text) Then Exit Sub
        Dim deviceId As Integer = CInt(n.Tag)
        Dim backup As String = modUtil.GenerateBackup("networkdevices", deviceId, "DeviceID", objDB)
        If DeleteRows("DELETE FROM networkdevices WHERE DeviceID=@p0", deviceId) Then
            g_Audit.AuditAction("Delete Network Device " & n.Text, AuditActionTypes.RecordDeleted, deviceId, objDB, backup)
            n.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the monitor (agents row) agentId and refreshes the tree.
    ''' </summary>
    Private Sub DeleteMonitor(ByVal agentId As Integer)
        If Not ConfirmDelete("the monitor #" & agentId) Then Exit Sub
        Dim backup As String = modUtil.GenerateBackup("agents", agentId, "AgentID", objDB)
        If DeleteRows("DELETE FROM agents WHERE AgentID=@p0", agentId) Then
            g_Audit.AuditAction("Delete Monitor #" & agentId, PermissionsManager.AuditActionTypes.Deleted_Agent, agentId, objDB, backup)
            FullTreeRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Takes a tool node out of the Tools folder (the tools are not stored in the database).
    ''' </summary>
    Private Sub DeleteTool(ByVal n As TreeNode)
        If n IsNot Nothing AndAlso ConfirmDelete(n.Text) Then n.Remove()
    End Sub

    ''' <summary>
    ''' Deletes the schedule of node (Tag = ScheduleID).
    ''' </summary>
    Private Sub DeleteSchedule(ByVal n As TreeNode)
        If n Is Nothing OrElse Not IsNumeric(n.Tag) OrElse Not ConfirmDelete("the schedule " & n.Text) Then Exit Sub
        If DeleteRows("DELETE FROM schedules WHERE ScheduleID=@p0", CInt(n.Tag)) Then
            g_Audit.AuditAction("Delete Schedule " & n.Text, AuditActionTypes.RecordDeleted, CInt(n.Tag), objDB)
            n.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the template of node (Tag = TemplateID).
    ''' </summary>
    Private Sub DeleteTemplate(ByVal n As TreeNode)
        If n Is Nothing OrElse Not IsNumeric(n.Tag) OrElse Not ConfirmDelete("the template " & n.Text) Then Exit Sub
        Dim backup As String = modUtil.GenerateBackup("templates", CInt(n.Tag), "TemplateID", objDB)
        If DeleteRows("DELETE FROM templates WHERE TemplateID=@p0", CInt(n.Tag)) Then
            g_Audit.AuditAction("Delete Template " & n.Text, AuditActionTypes.RecordDeleted, CInt(n.Tag), objDB, backup)
            n.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the custom command of node (Tag = customcommands.ID) and rebuilds the menus.
    ''' </summary>
    Private Sub DeleteCommand(ByVal n As TreeNode)
        If n Is Nothing OrElse Not IsNumeric(n.Tag) OrElse Not ConfirmDelete("the command " & n.Text) Then Exit Sub
        If DeleteRows("DELETE FROM customcommands WHERE ID=@p0", CInt(n.Tag)) Then
            g_Audit.AuditAction("Delete Custom Command " & n.Text, AuditActionTypes.RecordDeleted, CInt(n.Tag), objDB)
            objCache.ReloadCCommands = True
            n.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the search (sensorchecks row) searchId with its stored results.
    ''' </summary>
    Private Sub DeleteSearch(ByVal searchId As Integer)
        If Not ConfirmDelete("the search #" & searchId) Then Exit Sub
        Dim backup As String = modUtil.GenerateBackup("sensorchecks", searchId, "SensID", objDB)
        If DeleteRows("DELETE FROM sensorchecks WHERE SensID=@p0", searchId) Then
            DeleteRows("DELETE FROM searches WHERE SearchID=@p0", searchId)
            g_Audit.AuditAction("Delete Search #" & searchId, AuditActionTypes.RecordDeleted, searchId, objDB, backup)
            FullTreeRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Checks for (and fetches) the Solution Center client and opens it, through the console's
    ''' window opener.
    ''' </summary>
    Private Sub MarketplaceExecutableVersionCheck()
        IoC.Instance.GetInstance(Of ControlCenter.IOpenWindow)().MarketplaceExecutableVersionCheck()
    End Sub

End Class

''' <summary>
''' Joining a search to a group, for the main window and the group commands alike.
''' </summary>
Friend Module frmMainGroupSearch

    ''' <summary>
    ''' After a search became the auto-join search of groupId (the caller stored it on the
    ''' group), asks the database agent to rebuild the group memberships (command 16).
    ''' </summary>
    Friend Sub SearchGroupAdd(ByVal searchId As String, ByVal groupId As Object, ByVal master As Object, ByVal limitToParent As Boolean, ByVal db As db)
        SendDBAgentCommand(DBAgentCommands.RebuildSubgroups, groupId.ToString())
        g_Audit.AuditAction("Auto-join search " & searchId & If(limitToParent, " (limited to parent)", ""), EvvaLinCommon.AuditManager.AuditType.Group, CInt(groupId), db)
    End Sub

End Module
