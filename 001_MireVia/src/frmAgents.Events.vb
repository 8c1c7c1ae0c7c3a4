''' <summary>
''' Handlers of the monitor window that were missing: a changed field turns Close into Save (or
''' Add), the client / location / computer lists follow each other, and the SNMP bandwidth and
''' data collection options enable what they use.
''' </summary>
Partial Public Class frmAgents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A field changed by the user (not while LoadData fills the form) makes the monitor one to
    ''' save: the Close button becomes Save, or Add for a new monitor.
    ''' </summary>
    Private Sub MonitorField_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtAlertMessage.TextChanged, txtAlertMessageFailure.TextChanged, txtSubjectFailure.TextChanged, txtSubjectSuccess.TextChanged, txtName.TextChanged, txtInterval.TextChanged, txtDataOUT.TextChanged,
            txtEXEArgs.TextChanged, txtEXERegExpression.TextChanged, txtEventID.TextChanged, txtEventMsg.TextChanged, txtEvtSource.TextChanged, txtFileDir.TextChanged, txtNETSNMPServer.TextChanged, txtNetCommunity.TextChanged, txtNetOID.TextChanged, txtPingAddress.TextChanged, txtRegValue.TextChanged, txtRegistryKey.TextChanged,
            txtdcMaxValue.TextChanged, txtdcUnitName.TextChanged, txtdcValueName.TextChanged,
            txtBandwidthIPAddress.TextChanged, txtBandwidthSnmpAuthPassword.TextChanged, txtBandwidthSnmpCommunityString.TextChanged, txtBandwidthSnmpEncPassword.TextChanged, txtBandwidthSnmpUsername.TextChanged,
            cbxBandwidthInterfaceIndex.TextChanged, cbxCheckAction.TextChanged, cbxEvtLogFile.TextChanged, cbxExeToRun.TextChanged, cbxPerfCounter.TextChanged, cbxPerfInstance.TextChanged, cbxPerfObject.TextChanged, cbxRegistryHive.TextChanged, cbxSrvProcName.TextChanged, cbxWMIQuery.TextChanged,
            cbxAlertStyle.SelectedIndexChanged, cbxEvtType.SelectedIndexChanged, cbxdcYAxis.SelectedIndexChanged, cbxComputers.SelectedIndexChanged, cbxBandwidthDataWatch.SelectedIndexChanged, cbxBandwidthSnmpAuthMethod.SelectedIndexChanged, cbxBandwidthSnmpEncMethod.SelectedIndexChanged,
            chkNetSNMPV2.CheckedChanged, AlertTemplateSelector.AlertTemplateChanged
        If Loading Then Exit Sub
        btnAddSaveClose.Enabled = True
        btnAddSaveClose.Text = If(m_AgentID > 0, "Save", "Add")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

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
