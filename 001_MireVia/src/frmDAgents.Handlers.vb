Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the internal monitor window: building the query, the status
''' list of the computers the monitor alerts on, and deleting its history.
''' </summary>
Partial Public Class frmDAgents

    ''' <summary>
    ''' Shows the query the monitor runs (with its check) and the rows it gives now.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        txtSQL.Text = GetQuerySQL(True)
        If TabControl1.TabPages.Contains(TabPage5) Then
            FillList(lstResults, txtSQL.Text & " LIMIT 1000")
            TabControl1.SelectedTab = TabPage5
        End If
    End Sub

    ''' <summary>
    ''' The Status tab lists the computers the monitor is alerting on (loaded when first shown).
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab Is tabStatus AndAlso m_AgentID > 0 Then LoadStatusList()
    End Sub

    Private Sub LoadStatusList()
        With lstStatus
            If .m_objdb Is Nothing Then
                .m_objdb = objDB
                .SettingsName = "Internal Monitor Status"
                .FieldList = New ArrayList({"computers.ComputerID", "computers.Name as `Computer`", "clients.Name as `Client`", "databasealerts.FieldName as `Field`", "databasealerts.Result as `Result`", "databasealerts.AlertTime as `Alert Date`"})
                .ColumnList = New ArrayList({"Computer", "Client", "Field", "Result", "Alert Date"})
                .HiddenList = New ArrayList
                .SQLBody = "from databasealerts left join computers on computers.ComputerID=databasealerts.ComputerID left join clients on clients.ClientID=computers.ClientID"
                .IDColumn = "computers.ComputerID"
                .SortField = "Computer"
            End If
            .SQLWhere = "databasealerts.AgentID=" & m_AgentID
            .RefreshList()
        End With
    End Sub

    ''' <summary>
    ''' A double-clicked computer of the status list opens its window.
    ''' </summary>
    Private Sub lstStatus_DoubleClickListItem(ByVal item As ListViewItem) Handles lstStatus.DoubleClickListItem
        If item Is Nothing OrElse item.Tag Is Nothing OrElse Not IsNumeric(item.Tag) Then Exit Sub
        objFrmMain.OpenWindow_Computer(lstStatus, EventArgs.Empty, CInt(item.Tag))
    End Sub

    ''' <summary>
    ''' Deletes the selected history entries (their alert rows).
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        If lstHistory.SelectedItems.Count = 0 OrElse Not MayEditMonitor() Then Exit Sub
        Dim keyColumn As Integer = -1
        For i As Integer = 0 To lstHistory.Columns.Count - 1
            If String.Equals(lstHistory.Columns(i).Text, "AlertId", StringComparison.OrdinalIgnoreCase) Then keyColumn = i
        Next
        If keyColumn < 0 Then Exit Sub
        For Each item As ListViewItem In lstHistory.SelectedItems
            Dim query As New ParameterizedQuery With {.Query = "DELETE FROM databasealerts WHERE AgentID=@agent AND AlertId=@alert"}
            query.Parameters.Add(New QueryParameter("@agent", m_AgentID.ToString()))
            query.Parameters.Add(New QueryParameter("@alert", CInt(Val(item.SubItems(keyColumn).Text)).ToString()))
            objDB.ParameterizedNonQuery(query)
        Next
        RefreshTabs(True)
    End Sub

    ''' <summary>
    ''' Clears the whole history of the monitor.
    ''' </summary>
    Private Sub btnClearAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearAll.Click
        If m_AgentID <= 0 OrElse Not MayEditMonitor() Then Exit Sub
        If MsgBox("Clear the entire history of this monitor?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "DELETE FROM databasealerts WHERE AgentID=@agent"}
        query.Parameters.Add(New QueryParameter("@agent", m_AgentID.ToString()))
        objDB.ParameterizedNonQuery(query)
        RefreshTabs(True)
    End Sub

    Private Function MayEditMonitor() As Boolean
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then Return True
        MsgBox("Permission Denied for Editing Monitors.", MsgBoxStyle.Exclamation)
        Return False
    End Function

End Class
