''' <summary>
''' Handlers of the internal monitor window: hiding the monitor from the
''' overview, resetting and refreshing it, the details of a history entry, and taking entries
''' off its disable lists.
''' </summary>
Partial Public Class frmDAgents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A monitor whose name ends in "*" is hidden from the overview (LoadData ticks the box for
    ''' such a name); a click on the box adds or takes away the "*".
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then
            If Not txtName.Text.EndsWith("*") Then txtName.Text &= "*"
        Else
            txtName.Text = txtName.Text.TrimEnd("*"c)
        End If
    End Sub

    ''' <summary>
    ''' Brings a monitor that is in the past or disabled back into service: its last scan becomes
    ''' now, so the next run follows its interval again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If m_AgentID <= 0 Then Exit Sub
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then
            MsgBox("Permission Denied for Editing Monitors.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE agents SET LastScan = NOW() WHERE AgentID = @agentId"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@agentId", m_AgentID.ToString()))
        If objDB.ParameterizedNonQuery(query) Then
            g_Audit.AuditAction(CStr(Me.Tag) & "-" & Me.Text & " Reset", AuditConst._Action.Edit, m_AgentID, objDB, "")
        End If
        LoadData(m_AgentID)
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        If m_AgentID > 0 Then LoadData(m_AgentID)
    End Sub

    ''' <summary>
    ''' The selected history entry shows in full (each column's name and value) in the text box
    ''' below the list.
    ''' </summary>
    Private Sub lstHistory_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstHistory.SelectedIndexChanged
        If lstHistory.SelectedItems.Count = 0 Then
            txtDescription.Text = ""
            Exit Sub
        End If
        Dim item As ListViewItem = lstHistory.SelectedItems(0)
        Dim lines As New List(Of String)
        For i As Integer = 0 To Math.Min(item.SubItems.Count, lstHistory.Columns.Count) - 1
            lines.Add(lstHistory.Columns(i).Text & ": " & item.SubItems(i).Text)
        Next
        txtDescription.Text = String.Join(vbCrLf, lines)
    End Sub

    ''' <summary>
    ''' A double-clicked entry leaves the list, as in the group list.
    ''' </summary>
    Private Sub DisableList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstAgentsDisable.DoubleClick, lstAutoFixDisable.DoubleClick
        Dim list As ListBox = CType(sender, ListBox)
        If list.SelectedIndex < 0 Then Exit Sub
        list.Items.RemoveAt(list.SelectedIndex)
        Form_TextChanged(Nothing, Nothing)
    End Sub

End Class
