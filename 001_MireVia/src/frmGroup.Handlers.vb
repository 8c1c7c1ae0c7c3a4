Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the group window: the remote monitor editor (its lists, the
''' fields each check type uses, Add / Update), the filters of the remote monitor list, the
''' settings of the internal monitors, the template buttons and the export.
''' </summary>
Partial Public Class frmGroup

#Region "Remote monitor editor"

    ''' <summary>
    ''' The remote check types, in the order of cbxCheckAction (CheckAction = index + 1).
    ''' </summary>
    Private Shared ReadOnly RemoteCheckTypes As String() = {"Ping", "TCP", "UDP", "SNMP", "Performance Counter", "System"}

    ''' <summary>
    ''' The kinds of system check (What = index + 1), as the monitor window stores them and the
    ''' monitor lists read them (1 File, 2 Service, 3 Disk, 4 Registry, 5 Process ...).
    ''' </summary>
    Private Shared ReadOnly SystemCheckKinds As String() = {"File", "Service", "Disk", "Registry", "Process", "Event Log", "Program", "WMI"}

    Private m_Ports As Object()

    ''' <summary>
    ''' Fills the lists of the remote monitor editor and of the list filters (called by Load).
    ''' </summary>
    Private Sub InitRemoteMonitorEditor()
        m_Ports = txtWhat.Items.Cast(Of Object).ToArray()
        cbxCheckAction.Items.Clear()
        cbxCheckAction.Items.AddRange(RemoteCheckTypes)
        cbxComparor.Items.Clear()
        For Each pair As KeyValuePair(Of Integer, String) In EvvaLinComparer.GetDictionaryOfOptions(Nothing)
            cbxComparor.Items.Add(New SimpleDataHolder(pair.Key, pair.Value))
        Next
        cbxAlertStyle.Items.Clear()
        cbxAlertStyle.Items.AddRange([Enum].GetNames(GetType(AlertStyles)))
        cbxMonAlertScript.Items.Clear()
        cbxMonAlertScript.Items.Add("None" & vbNullChar & "0")
        If objCache.Scriptslist IsNot Nothing Then cbxMonAlertScript.Items.AddRange(objCache.Scriptslist.ToArray)
        FillSearchCombo(cbxMonSearch, 4)
        cbxMonSearch.Items(0) = "All" & vbNullChar & "0"
        cbxReportCategory.Items.Clear()
        cbxReportCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
        cbxReportCategory.Items.AddRange(objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", vbNullChar))
        ComboBoxRemoteMonitorTicketCategory.Items.Clear()
        ComboBoxRemoteMonitorTicketCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
        If objCache.InfoCategorylist IsNot Nothing Then ComboBoxRemoteMonitorTicketCategory.Items.AddRange(objCache.InfoCategorylist.ToArray)
        cbxRMCheckType.Items.Clear()
        cbxRMCheckType.Items.Add("All")
        cbxRMCheckType.Items.AddRange(RemoteCheckTypes)
        cbxRMCheckType.SelectedIndex = 0
        cbxRMAlertTemplate.Items.Clear()
        cbxRMAlertTemplate.Items.Add("All" & vbNullChar & "0")
        cbxRMAlertTemplate.Items.AddRange(objDB.GetValues("SELECT CONVERT(CONCAT(Name, CHAR(0), AlertActionID) USING utf8) FROM alerttemplate ORDER BY Name").ToArray)
        cbxRMAlertTemplate.SelectedIndex = 0
        btnMonClear.PerformClick()
    End Sub

    ''' <summary>
    ''' The check type names the fields it uses in their labels (a blank label hides its field)
    ''' and gives txtWhat its choices: ports for TCP and UDP, the kinds of system check.
    ''' </summary>
    Private Sub cbxCheckAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxCheckAction.SelectedIndexChanged
        Dim labels As String()
        Select Case cbxCheckAction.SelectedIndex
            Case 0 : labels = {"Host", "", "", "Result"}
            Case 1, 2 : labels = {"Host", "Port", "Send", "Result"}
            Case 3 : labels = {"Host", "Community", "OID", "Result"}
            Case 4 : labels = {"Object", "Counter", "Instance", "Result"}
            Case 5 : labels = {"", "Check", "Data", "Result"}
            Case Else : labels = {"", "", "", ""}
        End Select
        lblWhere.Text = labels(0)
        lblWhat.Text = labels(1)
        lblDataOUT.Text = labels(2)
        lblDataIN.Text = labels(3)
        lblComparor.Text = If(labels(3).Length > 0, "Compare", "")
        lblInterval.Text = "Interval"
        txtWhat.Items.Clear()
        If cbxCheckAction.SelectedIndex = 1 OrElse cbxCheckAction.SelectedIndex = 2 Then
            txtWhat.Items.AddRange(m_Ports)
        ElseIf cbxCheckAction.SelectedIndex = 5 Then
            txtWhat.Items.AddRange(SystemCheckKinds)
        End If
        RemoteMonitorField_Changed(sender, e)
    End Sub

    ''' <summary>
    ''' An edit of a field of a monitor this group owns allows Add / Update.
    ''' </summary>
    Private Sub RemoteMonitorField_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cbxComparor.SelectedIndexChanged, txtWhat.SelectedIndexChanged, txtWhere.TextChanged
        If m_Loading OrElse m_GroupID <= 0 Then Exit Sub
        btnMonAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' The column values of the editor (for a multi-selection only those ticked).
    ''' </summary>
    Private Function RemoteMonitorValues(ByVal onlyTicked As Boolean) As Dictionary(Of String, String)
        Dim checkAction As Integer = cbxCheckAction.SelectedIndex + 1
        Dim where As String = txtWhere.Text.Trim
        Dim what As String = txtWhat.Text.Trim
        Dim dataOut As String = txtDataOUT.Text
        Select Case cbxCheckAction.SelectedIndex
            Case 3
                ' What is the community's length; DataOut holds community and OID.
                dataOut = what & txtDataOUT.Text.Trim
                what = txtWhat.Text.Trim.Length.ToString()
            Case 4
                Dim objectName As String = where
                Dim counterName As String = what
                If Globalization.CultureInfo.CurrentCulture.Name <> "en-US" Then
                    Dim english As List(Of Hashtable) = GetLocalizedPerfNameFromRegistry.GetPerfCounterNamesToEnglishCollection()
                    objectName = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(objectName, english(0), english(1))
                    counterName = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(counterName, english(0), english(1))
                End If
                dataOut = objectName & "!!!" & counterName & "!!!" & txtDataOUT.Text
                where = "127.0.0.1"
                what = "0"
            Case 5
                where = "127.0.0.1"
                Dim pos As Integer = what.LastIndexOf("_"c)
                If txtWhat.SelectedIndex >= 0 AndAlso txtWhat.SelectedIndex < SystemCheckKinds.Length Then
                    what = (txtWhat.SelectedIndex + 1).ToString()
                ElseIf pos >= 0 AndAlso IsNumeric(what.Substring(pos + 1)) Then
                    what = what.Substring(pos + 1)
                End If
        End Select
        Dim dataIn As String = txtDataIN.Text
        If LanguageOverrideValues IsNot Nothing AndAlso LanguageOverrideValues.Count > 0 Then
            dataIn = NetMonitor.MonitorDef.PackMonitorInformation(dataIn, 0.5, False, 0, LanguageOverrideValues)
        End If
        Dim message As String = txtSubjectSuccess.Text.Replace("~~~", "").Replace("!!!", "") & "~~~" & txtAlertMessage.Text.Replace("~~~", "").Replace("!!!", "") &
            "!!!" & txtSubjectFailure.Text.Replace("~~~", "").Replace("!!!", "") & "~~~" & txtAlertMessageFailure.Text.Replace("~~~", "").Replace("!!!", "")
        Dim collector As String = If(txtDCValue.Text.Trim.Length > 0, txtDCValue.Text.Trim & "," & txtDCUnit.Text.Trim & "," & txtDCMax.Text.Trim, "")
        Dim fields As New List(Of Tuple(Of CheckBox, String, String)) From {
            Tuple.Create(chktxtAgentName, "Name", txtAgentName.Text.Trim),
            Tuple.Create(chkcbxCheckAction, "CheckAction", checkAction.ToString()),
            Tuple.Create(chktxtWhere, "Where", where),
            Tuple.Create(chktxtWhat, "What", what),
            Tuple.Create(chktxtDataOUT, "DataOut", dataOut),
            Tuple.Create(chkcbxComparor, "Comparor", SimpleComboboxGetSelectedId(cbxComparor).ToString()),
            Tuple.Create(chktxtDataIN, "DataIn", dataIn),
            Tuple.Create(chktxtInterval, "interval", CInt(Val(txtInterval.Text)).ToString()),
            Tuple.Create(chktxtAlertMessage, "AlertMessage", message),
            Tuple.Create(chkcbxAlertStyle, "AlertStyle", Math.Max(cbxAlertStyle.SelectedIndex, 0).ToString()),
            Tuple.Create(chkRemoteAlertTemplate, "AlertAction", RemoteAlertTemplate.AlertTemplateID.ToString()),
            Tuple.Create(chkcbxMonAlertScript, "ScriptID", GetIDFromCombo(cbxMonAlertScript).ToString()),
            Tuple.Create(chkcbxMonSearch, "SearchID", GetIDFromCombo(cbxMonSearch).ToString()),
            Tuple.Create(chkcbxReportCategory, "Category", GetIDFromCombo(cbxReportCategory).ToString()),
            Tuple.Create(chkComboBoxRemoteMonitorTicketCategory, "TicketCategory", GetIDFromCombo(ComboBoxRemoteMonitorTicketCategory).ToString()),
            Tuple.Create(chktxtDCValue, "DataCollector", collector)}
        Dim values As New Dictionary(Of String, String)
        For Each field As Tuple(Of CheckBox, String, String) In fields
            If Not onlyTicked OrElse field.Item1.Checked Then values(field.Item2) = field.Item3
        Next
        Return values
    End Function

    ''' <summary>
    ''' Add writes a new remote monitor of the group; Update writes the edited one, or the
    ''' ticked fields into every selected monitor.
    ''' </summary>
    Private Sub btnMonAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMonAdd.Click
        If m_GroupID <= 0 Then
            MsgBox("Save the group first.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroupScripts) = False Then
            MsgBox("Permission Denied for Updating Group Monitors.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If cbxCheckAction.SelectedIndex < 0 AndAlso Not lblMultiSelect.Visible Then
            MsgBox("Choose the check type.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim multi As Boolean = lblMultiSelect.Visible
        Dim ids As New List(Of Integer)
        For Each id As String In If(txtAgentName.Tag, "").ToString().Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            If IsNumeric(id) AndAlso CInt(id) > 0 Then ids.Add(CInt(id))
        Next
        Dim values As Dictionary(Of String, String) = RemoteMonitorValues(multi)
        If Not multi AndAlso values("Name").Length = 0 Then
            MsgBox("The monitor needs a name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If values.Count = 0 Then Exit Sub
        Dim names As List(Of String) = values.Keys.ToList()
        Dim query As New ParameterizedQuery
        If btnMonAdd.Text = "Add" OrElse ids.Count = 0 Then
            values("GroupID") = m_GroupID.ToString()
            names = values.Keys.ToList()
            query.Query = "INSERT INTO groupagents (" & String.Join(",", names.Select(Function(n) "`" & n & "`")) & ",`GUID`) VALUES (" & String.Join(",", names.Select(Function(n, i) "@p" & i)) & ",UUID())"
        Else
            query.Query = "UPDATE groupagents SET " & String.Join(",", names.Select(Function(n, i) "`" & n & "`=@p" & i)) & " WHERE GroupID=@group AND AgentID IN (" & String.Join(",", ids.Select(Function(id, i) "@a" & i)) & ")"
            query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
            For i As Integer = 0 To ids.Count - 1
                query.Parameters.Add(New QueryParameter("@a" & i, ids(i).ToString()))
            Next
        End If
        For i As Integer = 0 To names.Count - 1
            query.Parameters.Add(New QueryParameter("@p" & i, values(names(i))))
        Next
        If objDB.ParameterizedNonQuery(query) Then
            g_Audit.AuditAction(If(btnMonAdd.Text = "Add", "Add", "Update") & " Group Monitor " & txtAgentName.Text, 134, m_GroupID, objDB, "")
            LoadMonitors(GetRemoteMonitorFilterString())
            btnMonClear.PerformClick()
        Else
            MsgBox("The monitor could not be saved.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' The list filters (check type, alert template) reload the list.
    ''' </summary>
    Private Sub RemoteMonitorFilter_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cbxRMCheckType.SelectedIndexChanged, cbxRMAlertTemplate.SelectedIndexChanged
        If m_Loading OrElse tabLoaded Is Nothing Then Exit Sub
        LoadMonitors(GetRemoteMonitorFilterString())
    End Sub

    ''' <summary>
    ''' The group's remote monitors (with those of its parents), as the list filters narrow them.
    ''' </summary>
    Private Function RemoteMonitorListFilter() As String
        Dim filter As String = ""
        If cbxRMCheckType.SelectedIndex > 0 Then filter &= " AND groupagents.CheckAction=@checktype"
        If GetIDFromCombo(cbxRMAlertTemplate) > 0 Then filter &= " AND groupagents.AlertAction=@alerttemplate"
        Return filter
    End Function

    ''' <summary>
    ''' The values of the list filters' parameters (as RemoteMonitorListFilter names them).
    ''' </summary>
    Private Function RemoteMonitorListFilterParameters() As List(Of QueryParameter)
        Dim result As New List(Of QueryParameter)
        If cbxRMCheckType.SelectedIndex > 0 Then result.Add(New QueryParameter("@checktype", cbxRMCheckType.SelectedIndex.ToString()))
        If GetIDFromCombo(cbxRMAlertTemplate) > 0 Then result.Add(New QueryParameter("@alerttemplate", GetIDFromCombo(cbxRMAlertTemplate).ToString()))
        Return result
    End Function

#End Region

#Region "Internal monitors"

    ''' <summary>
    ''' Writes the settings panel (on or off, alert template) to the selected internal monitors of
    ''' the group.
    ''' </summary>
    Private Sub InternalMonitorsSaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InternalMonitorsSaveButton.Click
        If m_GroupID <= 0 OrElse lstInternalMon.SelectedItems.Count = 0 Then Exit Sub
        Dim enable As Boolean = (cbxEnabled.SelectedIndex = 1)
        For Each item As ListViewItem In lstInternalMon.SelectedItems
            Dim clear As New ParameterizedQuery With {.Query = "DELETE FROM groupdagents WHERE GroupID=@group AND AgentID=@agent"}
            clear.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
            clear.Parameters.Add(New QueryParameter("@agent", CInt(item.Tag).ToString()))
            objDB.ParameterizedNonQuery(clear)
            If enable Then
                Dim insert As New ParameterizedQuery With {.Query = "INSERT INTO groupdagents (GroupID, AgentID, AlertAction) VALUES (@group, @agent, @alert)"}
                insert.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
                insert.Parameters.Add(New QueryParameter("@agent", CInt(item.Tag).ToString()))
                insert.Parameters.Add(New QueryParameter("@alert", InternalAlertTemplate.AlertTemplateID.ToString()))
                objDB.ParameterizedNonQuery(insert)
            End If
        Next
        InternalMonitorsSettingsPanel.Visible = False
        LoadInternalMonitors()
    End Sub

#End Region

#Region "Template and export"

    ''' <summary>
    ''' A template chosen for the group can be edited; the group can then be saved.
    ''' </summary>
    Private Sub cbxTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxTemplate.SelectedIndexChanged
        btnEditTemp.Enabled = GetIDFromCombo(cbxTemplate) > 0
        bntApplyTemp.Enabled = GetIDFromCombo(cbxTemplate) > 0 AndAlso m_GroupID > 0
        If Not m_Loading Then btnSave.Enabled = True
    End Sub

    Private Sub btnEditTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditTemp.Click
        Dim templateID As Integer = GetIDFromCombo(cbxTemplate)
        If templateID > 0 Then objFrmMain.OpenWindow_Templates(Nothing, Nothing, templateID, 0)
    End Sub

    ''' <summary>
    ''' A new template (the template window).
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        objFrmMain.OpenWindow_Templates(Nothing, Nothing, 0, 0)
    End Sub

    ''' <summary>
    ''' Applies the group's template to the computers of the group now: the template is stored on
    ''' the group and the database agent is asked to apply group templates.
    ''' </summary>
    Private Sub bntApplyTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bntApplyTemp.Click
        Dim templateID As Integer = GetIDFromCombo(cbxTemplate)
        If m_GroupID <= 0 OrElse templateID <= 0 Then Exit Sub
        If MsgBox("Apply the template '" & cbxTemplate.Text & "' to the computers of this group?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "UPDATE mastergroups SET Template=@template WHERE GroupID=@group"}
        query.Parameters.Add(New QueryParameter("@template", templateID.ToString()))
        query.Parameters.Add(New QueryParameter("@group", m_GroupID.ToString()))
        If objDB.ParameterizedNonQuery(query) Then
            SendDBAgentCommand(DBAgentCommands.RunGroupAutoJoins, m_GroupID.ToString())
            g_Audit.AuditAction("Apply Template " & cbxTemplate.Text, 17, m_GroupID, objDB, "")
        End If
    End Sub

    ''' <summary>
    ''' Writes the group's row and its remote monitors to an SQL file.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        If m_GroupID <= 0 Then Exit Sub
        Dim fileName As String = saveFile("SQL File|*.sql", txtName.Text & ".sql")
        If fileName.Length = 0 Then Exit Sub
        objDB.ExportTable("mastergroups", "GroupID", m_GroupID.ToString(), True, fileName, False, "", "", "", "")
        MessageBox.Show("Export successful", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

End Class
