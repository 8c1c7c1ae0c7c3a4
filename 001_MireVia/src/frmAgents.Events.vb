''' <summary>
''' Handlers of the monitor window: a changed field turns Close into Save (or
''' Add), the check type shows its settings page, the history entry its details, the SNMP and
''' performance lists and the client / location / computer lists follow each other, and the SNMP
''' bandwidth and data collection options enable what they use.
''' </summary>
Partial Public Class frmAgents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A field changed by the user (not while LoadData fills the form) makes the monitor one to
    ''' save: the Close button becomes Save, or Add for a new monitor (LoadData disables it again
    ''' at its end).
    ''' </summary>
    Private Sub MonitorField_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtAlertMessage.TextChanged, txtAlertMessageFailure.TextChanged, txtSubjectFailure.TextChanged, txtSubjectSuccess.TextChanged, txtName.TextChanged, txtInterval.TextChanged, txtDataOUT.TextChanged,
            txtEXEArgs.TextChanged, txtEXERegExpression.TextChanged, txtEventID.TextChanged, txtEventMsg.TextChanged, txtEvtSource.TextChanged, txtFileDir.TextChanged, txtNETSNMPServer.TextChanged, txtNetCommunity.TextChanged, txtNetOID.TextChanged, txtPingAddress.TextChanged, txtRegValue.TextChanged, txtRegistryKey.TextChanged,
            txtdcMaxValue.TextChanged, txtdcUnitName.TextChanged, txtdcValueName.TextChanged,
            txtBandwidthIPAddress.TextChanged, txtBandwidthSnmpAuthPassword.TextChanged, txtBandwidthSnmpCommunityString.TextChanged, txtBandwidthSnmpEncPassword.TextChanged, txtBandwidthSnmpUsername.TextChanged,
            cbxBandwidthInterfaceIndex.TextChanged, cbxCheckAction.TextChanged, cbxEvtLogFile.TextChanged, cbxExeToRun.TextChanged, cbxPerfCounter.TextChanged, cbxPerfInstance.TextChanged, cbxPerfObject.TextChanged, cbxRegistryHive.TextChanged, cbxSrvProcName.TextChanged, cbxWMIQuery.TextChanged,
            cbxAlertStyle.SelectedIndexChanged, cbxEvtType.SelectedIndexChanged, cbxdcYAxis.SelectedIndexChanged, cbxComputers.SelectedIndexChanged, cbxBandwidthDataWatch.SelectedIndexChanged, cbxBandwidthSnmpAuthMethod.SelectedIndexChanged, cbxBandwidthSnmpEncMethod.SelectedIndexChanged,
            chkNetSNMPV2.CheckedChanged, AlertTemplateSelector.AlertTemplateChanged
        ' Changes made while the designer code builds the window (before it has a handle) are no
        ' edits of the user.
        If Loading OrElse Not IsHandleCreated Then Exit Sub
        ' Only a user who may add and edit monitors gets the button (as in frmDAgents).
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then Exit Sub
        btnAddSaveClose.Enabled = True
        btnAddSaveClose.Text = If(m_AgentID > 0, "Save", "Add")
    End Sub

    ''' <summary>
    ''' The selected history entry shows in full (each column's name and value) in the text box
    ''' below the list.
    ''' </summary>
    Private Sub objListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles objListView.SelectedIndexChanged
        If objListView.SelectedItems.Count = 0 Then
            txtDescription.Text = ""
            Exit Sub
        End If
        Dim item As ListViewItem = objListView.SelectedItems(0)
        Dim lines As New List(Of String)
        For i As Integer = 0 To Math.Min(item.SubItems.Count, objListView.Columns.Count) - 1
            lines.Add(objListView.Columns(i).Text & ": " & item.SubItems(i).Text)
        Next
        txtDescription.Text = String.Join(vbCrLf, lines)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#Region "Check type"

    ''' <summary>
    ''' The check type shows its page of settings (tabDescription has no visible tabs): ping and
    ''' web, TCP and UDP, SNMP, performance counter, file, service / process / disk, registry,
    ''' event log, program, WMI, bandwidth, sensor, in the order of cbxCheckAction; the plugin
    ''' checks listed after them share the plugin page.
    ''' </summary>
    Private Sub cbxCheckAction_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxCheckAction.SelectedIndexChanged
        Dim index As Integer = cbxCheckAction.SelectedIndex
        If index < 0 Then Exit Sub
        Dim pages As TabPage() = {tabPingWeb, tabPingWeb, tabNetwork, tabNetwork, tabSNMP, tabPerf, tabFile, tabSVCPRODisk, tabSVCPRODisk, tabRegistry, tabSVCPRODisk, tabEvent, tabEXE, tabWMI, tabBandwidth, tabSensor}
        tabDescription.SelectedTab = If(index < pages.Length, pages(index), tabPLUGIN)
        MonitorField_Changed(sender, e)
    End Sub

#End Region

#Region "SNMP checks"

    ''' <summary>
    ''' The rows of a query on snmpchecks with the given values (@group, @man, @model, @id).
    ''' </summary>
    Private Function SNMPCheckRows(ByVal sql As String, ByVal ParamArray values() As String) As DataRowCollection
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        Dim names() As String = {"@group", "@man", "@model", "@id"}
        For i As Integer = 0 To values.Length - 1
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(names(i), values(i)))
        Next
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing Then Return New DataTable().Rows
        Return ds.Tables(0).Rows
    End Function

    ''' <summary>
    ''' Whether a list shows a real entry (not empty, not its "Select ..." placeholder).
    ''' </summary>
    Private Function SNMPChosen(ByVal combo As ComboBox) As Boolean
        Return combo.SelectedIndex >= 0 AndAlso combo.Text.Length > 0 AndAlso Not combo.Text.StartsWith("Select ")
    End Function

    Private Sub cbxSNMPGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPGroup.SelectedIndexChanged
        cbxSNMPMan.Items.Clear()
        cbxSNMPModel.Items.Clear()
        cbxSNMPCheck.Items.Clear()
        If Not SNMPChosen(cbxSNMPGroup) Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT DISTINCT Manufacturer FROM snmpchecks WHERE `Group` = @group ORDER BY Manufacturer", cbxSNMPGroup.Text)
            cbxSNMPMan.Items.Add(row("Manufacturer").ToString())
        Next
    End Sub

    Private Sub cbxSNMPMan_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPMan.SelectedIndexChanged
        cbxSNMPModel.Items.Clear()
        cbxSNMPCheck.Items.Clear()
        If Not SNMPChosen(cbxSNMPMan) Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT DISTINCT Model FROM snmpchecks WHERE `Group` = @group AND Manufacturer = @man ORDER BY Model", cbxSNMPGroup.Text, cbxSNMPMan.Text)
            cbxSNMPModel.Items.Add(row("Model").ToString())
        Next
    End Sub

    ''' <summary>
    ''' The checks of the model, as "Check" NUL id.
    ''' </summary>
    Private Sub cbxSNMPModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPModel.SelectedIndexChanged
        cbxSNMPCheck.Items.Clear()
        If Not SNMPChosen(cbxSNMPModel) Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT ID, `Check` FROM snmpchecks WHERE `Group` = @group AND Manufacturer = @man AND Model = @model ORDER BY `Check`", cbxSNMPGroup.Text, cbxSNMPMan.Text, cbxSNMPModel.Text)
            cbxSNMPCheck.Items.Add(row("Check").ToString() & Chr(0) & row("ID").ToString())
        Next
    End Sub

    ''' <summary>
    ''' The chosen check fills in its OID and selects its comparison.
    ''' </summary>
    Private Sub cbxSNMPCheck_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPCheck.SelectedIndexChanged
        Dim checkID As Integer = GetIDFromCombo(cbxSNMPCheck)
        If checkID <= 0 Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT OID, Comparor FROM snmpchecks WHERE ID = @id", "", "", "", checkID.ToString())
            txtNetOID.Text = row("OID").ToString()
            Dim comparor As Integer
            If Integer.TryParse(row("Comparor").ToString(), comparor) Then modUtil.SimpleComboBoxEnsureIdSelected(cbxComparor, comparor)
        Next
    End Sub

    ''' <summary>
    ''' OID Lookup picks the OID of the SNMP check from the MIB tree (as in the monitor wizard).
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The selector needs the global MIB table, so it is not opened while that table is
            ' still loading.
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading. " &
                                "This operation requires the process to complete first. Please try again soon.",
                                "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            Cursor = Cursors.WaitCursor

            Using frmSnmpSelector = New frmOidSelector()
                If txtNetOID.Text.Length > 0 Then
                    frmSnmpSelector.SelectedOid = txtNetOID.Text
                End If
                If frmSnmpSelector.ShowDialog() = DialogResult.OK Then
                    Me.txtNetOID.Text = frmSnmpSelector.ReportingOid
                End If
            End Using

        Catch ex As Exception
            LogEvent("Error at 'frmAgents.vb -> LinkLabel1_LinkClicked'.  Message: " & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lists the counters and instances of the chosen performance object (as in the monitor
    ''' wizard): an object with instances lists the counters that have data for its first one.
    ''' </summary>
    Private Sub cbxPerfObject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPerfObject.SelectedIndexChanged
        cbxPerfCounter.Items.Clear()
        cbxPerfInstance.Items.Clear()
        Try
            If Not PerformanceCounterCategory.Exists(cbxPerfObject.Text) Then Exit Sub
            Dim category As New PerformanceCounterCategory(cbxPerfObject.Text)
            Dim counters As New ArrayList
            Dim instances() As String = category.GetInstanceNames()
            If instances.Length > 0 Then
                Dim data As InstanceDataCollectionCollection = category.ReadCategory()
                For Each counter As PerformanceCounter In category.GetCounters(instances(0))
                    If data.Contains(counter.CounterName) Then counters.Add(counter.CounterName)
                Next
                cbxPerfInstance.Items.AddRange(instances)
            Else
                For Each counter As PerformanceCounter In category.GetCounters()
                    counters.Add(counter.CounterName)
                Next
            End If
            counters.Sort()
            cbxPerfCounter.Items.AddRange(counters.ToArray())
        Catch ex As Exception
            LogEvent("Error at 'frmAgents.vb -> cbxPerfObject'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Client, location, computer"

    ''' <summary>
    ''' Fills a list with the rows (ID, Name) of a query on one id, as "Name" NUL id.
    ''' </summary>
    Private Sub FillIdCombo(ByVal combo As ComboBox, ByVal sql As String, ByVal id As Integer)
        combo.Items.Clear()
        If objDB Is Nothing Then Exit Sub
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing Then Exit Sub
        For Each row As DataRow In ds.Tables(0).Rows
            combo.Items.Add(row("Name").ToString & ChrW(0) & row("ID").ToString)
        Next
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' The locations of the chosen client; LoadData then picks the monitor's location.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxClients.SelectedIndexChanged
        FillIdCombo(cbxLocations, "SELECT LocationID AS ID, Name FROM locations WHERE ClientID = @id ORDER BY Name", GetIDFromCombo(cbxClients))
        If cbxLocations.Items.Count > 0 Then cbxLocations.SelectedIndex = 0 Else cbxComputers.Items.Clear()
    End Sub

    ''' <summary>
    ''' The computers of the chosen location.
    ''' </summary>
    Private Sub cbxLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxLocations.SelectedIndexChanged
        FillIdCombo(cbxComputers, "SELECT ComputerID AS ID, Name FROM computers WHERE LocationID = @id ORDER BY Name", GetIDFromCombo(cbxLocations))
        If cbxComputers.Items.Count > 0 Then cbxComputers.SelectedIndex = 0
    End Sub

#End Region

#Region "SNMP bandwidth and data collection"

    Private Sub chkBandwidthSnmpRevealPasswords_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBandwidthSnmpRevealPasswords.CheckedChanged
        txtBandwidthSnmpAuthPassword.UseSystemPasswordChar = Not chkBandwidthSnmpRevealPasswords.Checked
        txtBandwidthSnmpEncPassword.UseSystemPasswordChar = Not chkBandwidthSnmpRevealPasswords.Checked
    End Sub

    ''' <summary>
    ''' Versions 1 and 2 sign in with the community string, version 3 with user and passwords.
    ''' </summary>
    Private Sub cbxBandwidthSnmpVersion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxBandwidthSnmpVersion.SelectedIndexChanged
        Dim isV3 As Boolean = (cbxBandwidthSnmpVersion.Text = "3")
        txtBandwidthSnmpCommunityString.Enabled = Not isV3
        For Each ctl As Control In New Control() {txtBandwidthSnmpUsername, txtBandwidthSnmpAuthPassword, txtBandwidthSnmpEncPassword, cbxBandwidthSnmpAuthMethod, cbxBandwidthSnmpEncMethod, chkBandwidthSnmpRevealPasswords}
            ctl.Enabled = isV3
        Next
        MonitorField_Changed(sender, e)
    End Sub

    ''' <summary>
    ''' The data collection fields count only while collection is on.
    ''' </summary>
    Private Sub chkDataCollection_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDataCollection.CheckedChanged
        For Each ctl As Control In New Control() {txtdcValueName, txtdcUnitName, txtdcMaxValue, cbxdcYAxis}
            ctl.Enabled = chkDataCollection.Checked
        Next
        MonitorField_Changed(sender, e)
    End Sub

#End Region

End Class
