''' <summary>
''' Handlers of the group window: the group settings that enable Save, the
''' client / location link, the fields of the remote monitor editor in multi-select mode, and the
''' internal monitor settings panel.
''' </summary>
Partial Public Class frmGroup
    Inherits System.Windows.Forms.Form

#Region "Group settings"

    ''' <summary>
    ''' A change of the group's own settings (name, notes, type, master, link, auto-join search,
    ''' priority, maintenance window; not one made while loading) allows saving.
    ''' </summary>
    Private Sub GroupSetting_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged, txtNotes.TextChanged, cbxGroupType.SelectedIndexChanged, chkMaster.CheckedChanged, chkMaster.CheckStateChanged, chkSync.CheckedChanged, cbxControl.SelectedIndexChanged, cbxAutoJoinSearch.SelectedIndexChanged, chkLimitComputersToSearches.CheckedChanged, PriorityComboBox.SelectedIndexChanged, MaintenanceWindowSelector.MaintenanceWindowChanged
        If m_Loading Then Exit Sub
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the link list with the clients or the locations ("Name" NUL id, as FindInCombo and
    ''' GetIDFromCombo read them), or empties it when the group links to nothing.
    ''' </summary>
    Private Sub rbLink_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbNone.CheckedChanged, rbClients.CheckedChanged, rbLocations.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        Dim oldID As Integer = GetIDFromCombo(cbxControl)
        cbxControl.Items.Clear()
        Dim sql As String = ""
        If rbClients.Checked Then
            sql = "SELECT ClientID AS ID, Name FROM clients ORDER BY Name"
        ElseIf rbLocations.Checked Then
            sql = "SELECT locations.LocationID AS ID, CONCAT(clients.Name, ' - ', locations.Name) AS Name FROM locations JOIN clients ON clients.ClientID = locations.ClientID ORDER BY clients.Name, locations.Name"
        End If
        If sql.Length > 0 AndAlso objDB IsNot Nothing Then
            Dim ds As DataSet = objDB.ExecuteDataTable(sql)
            If ds IsNot Nothing Then
                For Each row As DataRow In ds.Tables(0).Rows
                    cbxControl.Items.Add(row("Name").ToString & ChrW(0) & row("ID").ToString)
                Next
                ds.Dispose()
            End If
        End If
        cbxControl.Enabled = Not rbNone.Checked
        chkSync.Enabled = Not rbNone.Checked
        If rbNone.Checked Then chkSync.Checked = False
        cbxControl.SelectedIndex = FindInCombo(cbxControl, oldID, If(cbxControl.Items.Count > 0, 0, -1))
        If m_Loading Then Exit Sub
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks the server's database agent to run the group auto-joins now (for this group), instead
    ''' of at its next pass.
    ''' </summary>
    Private Sub RunComputerJoinButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RunComputerJoinButton.Click
        If btnSave.Enabled Then
            MsgBox("Save the group first, so the join uses its current search.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        SendDBAgentCommand(DBAgentCommands.RunGroupAutoJoins, m_GroupID.ToString())
        MsgBox("The server will run the auto-join of this group shortly.", MsgBoxStyle.Information)
    End Sub

#End Region

#Region "Remote monitor editor"

    ''' <summary>
    ''' The field(s) that a check box of the multi-select editor stands for.
    ''' </summary>
    Private Function MultiSelectFields(ByVal check As Object) As Control()
        If check Is chktxtAgentName Then Return {txtAgentName}
        If check Is chktxtWhere Then Return {txtWhere}
        If check Is chktxtDataIN Then Return {txtDataIN}
        If check Is chktxtDataOUT Then Return {txtDataOUT}
        If check Is chktxtWhat Then Return {txtWhat}
        If check Is chktxtInterval Then Return {txtInterval}
        If check Is chktxtAlertMessage Then Return {txtAlertMessage, txtSubjectSuccess, txtAlertMessageFailure, txtSubjectFailure}
        If check Is chkcbxComparor Then Return {cbxComparor}
        If check Is chkcbxCheckAction Then Return {cbxCheckAction}
        If check Is chkcbxAlertStyle Then Return {cbxAlertStyle}
        If check Is chktxtDCValue Then Return {txtDCValue, txtDCUnit, txtDCMax}
        If check Is chkcbxMonAlertScript Then Return {cbxMonAlertScript}
        If check Is chkRemoteAlertTemplate Then Return {RemoteAlertTemplate}
        If check Is chkcbxReportCategory Then Return {cbxReportCategory}
        If check Is chkComboBoxRemoteMonitorTicketCategory Then Return {ComboBoxRemoteMonitorTicketCategory}
        If check Is chkcbxMonSearch Then Return {cbxMonSearch}
        Return New Control() {}
    End Function

    ''' <summary>
    ''' With several monitors selected, only the ticked fields are written to all of them; an
    ''' unticked field cannot be edited.
    ''' </summary>
    Private Sub MultiSelectCheck_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chktxtAgentName.CheckedChanged, chktxtWhere.CheckedChanged, chktxtDataIN.CheckedChanged, chktxtDataOUT.CheckedChanged, chktxtWhat.CheckedChanged, chktxtInterval.CheckedChanged, chktxtAlertMessage.CheckedChanged, chkcbxComparor.CheckedChanged, chkcbxCheckAction.CheckedChanged, chkcbxAlertStyle.CheckedChanged, chktxtDCValue.CheckedChanged, chkcbxMonAlertScript.CheckedChanged, chkRemoteAlertTemplate.CheckedChanged, chkcbxReportCategory.CheckedChanged, chkComboBoxRemoteMonitorTicketCategory.CheckedChanged, chkcbxMonSearch.CheckedChanged
        Dim check As CheckBox = CType(sender, CheckBox)
        For Each field As Control In MultiSelectFields(check)
            field.Enabled = check.Checked OrElse Not check.Visible
        Next
    End Sub

    ''' <summary>
    ''' The check boxes show only in multi-select mode (all together); when they hide, every field
    ''' of the single monitor can be edited again.
    ''' </summary>
    Private Sub chkcbxCheckAction_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkcbxCheckAction.VisibleChanged
        For Each check As CheckBox In {chktxtAgentName, chktxtWhere, chktxtDataIN, chktxtDataOUT, chktxtWhat, chktxtInterval, chktxtAlertMessage, chkcbxComparor, chkcbxCheckAction, chkcbxAlertStyle, chktxtDCValue, chkcbxMonAlertScript, chkRemoteAlertTemplate, chkcbxReportCategory, chkComboBoxRemoteMonitorTicketCategory, chkcbxMonSearch}
            For Each field As Control In MultiSelectFields(check)
                field.Enabled = check.Checked OrElse Not chkcbxCheckAction.Visible
            Next
        Next
    End Sub

    ''' <summary>
    ''' The check type names the fields it uses in their labels; a field whose label is blank is
    ''' not used and hides with its label.
    ''' </summary>
    Private Sub FieldLabel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblComparor.TextChanged, lblDataIN.TextChanged, lblDataOUT.TextChanged, lblInterval.TextChanged, lblWhat.TextChanged, lblWhere.TextChanged
        Dim label As Label = CType(sender, Label)
        Dim field As Control = Nothing
        If label Is lblComparor Then
            field = cbxComparor
        ElseIf label Is lblDataIN Then
            field = txtDataIN
        ElseIf label Is lblDataOUT Then
            field = txtDataOUT
        ElseIf label Is lblInterval Then
            field = txtInterval
        ElseIf label Is lblWhat Then
            field = txtWhat
        ElseIf label Is lblWhere Then
            field = txtWhere
        End If
        Dim used As Boolean = label.Text.Trim().Length > 0
        label.Visible = used
        If field IsNot Nothing Then field.Visible = used
    End Sub

    ''' <summary>
    ''' Empties the editor for a new monitor (also when the selection is empty or inherited): no
    ''' monitor id in txtAgentName.Tag, single-monitor mode, Add instead of Update.
    ''' </summary>
    Private Sub btnMonClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMonClear.Click
        For Each box As Control In New Control() {txtAgentName, txtWhere, txtWhat, txtDataIN, txtDataOUT, txtInterval, txtAlertMessage, txtSubjectSuccess, txtAlertMessageFailure, txtSubjectFailure, txtDCValue, txtDCUnit, txtDCMax}
            box.Text = ""
        Next
        txtAgentName.Tag = 0
        For Each combo As ComboBox In New ComboBox() {cbxCheckAction, cbxComparor, cbxAlertStyle, cbxMonAlertScript, cbxMonSearch, cbxReportCategory, ComboBoxRemoteMonitorTicketCategory}
            combo.SelectedIndex = If(combo.Items.Count > 0, 0, -1)
        Next
        If LanguageOverrideValues IsNot Nothing Then LanguageOverrideValues.Clear()
        advancedOptionsBtn.Enabled = False
        lblMultiSelect.Visible = False
        GroupBox9.Text = "Remote Monitor Settings"
        For Each check As CheckBox In {chktxtAgentName, chktxtWhere, chktxtDataIN, chktxtDataOUT, chktxtWhat, chktxtInterval, chktxtAlertMessage, chkcbxComparor, chkcbxCheckAction, chkcbxAlertStyle, chktxtDCValue, chkcbxMonAlertScript, chkRemoteAlertTemplate, chkcbxReportCategory, chkComboBoxRemoteMonitorTicketCategory, chkcbxMonSearch}
            check.Checked = True
            check.Visible = False
        Next
        btnMonAdd.Text = "Add"
        btnMonAdd.Enabled = True
    End Sub

#End Region

#Region "Internal monitors"

    Private Sub CompInternalMonitorEditSettingsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompInternalMonitorEditSettingsMenuItem.Click
        If lstInternalMon.SelectedItems.Count = 0 Then Exit Sub
        InternalMonitorsSettingsPanel.Visible = True
    End Sub

    Private Sub lstInternalMon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstInternalMon.DoubleClick
        CompInternalMonitorEditSettingsMenuItem.PerformClick()
    End Sub

    Private Sub InternalMonitorsCancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InternalMonitorsCancelButton.Click
        InternalMonitorsSettingsPanel.Visible = False
    End Sub

#End Region

End Class
