''' <summary>
''' Members of the monitor window that its code calls: the registry's
''' performance counter names, clearing the bandwidth tab, and the tooltips.
''' </summary>
Partial Public Class frmAgents

    ''' <summary>
    ''' The registry's performance counter names; read once per window.
    ''' </summary>
    Public ReadOnly Property GetLocalizedPerfNameFromRegistry As PerfCounterRegistryNameCollection
        Get
            If __GetLocalizedPerfNameFromRegistry Is Nothing Then
                __GetLocalizedPerfNameFromRegistry = New PerfCounterRegistryNameCollection
            End If
            Return __GetLocalizedPerfNameFromRegistry
        End Get
    End Property

    ''' <summary>
    ''' Empties the fields of the bandwidth tab before a bandwidth monitor is loaded into it.
    ''' </summary>
    Private Sub ClearNetworkBandwidthTabFields()
        txtBandwidthIPAddress.Text = String.Empty
        txtBandwidthSnmpCommunityString.Text = String.Empty
        txtBandwidthSnmpUsername.Text = String.Empty
        txtBandwidthSnmpAuthPassword.Text = String.Empty
        txtBandwidthSnmpEncPassword.Text = String.Empty
        txtBandwidthSnmpDataDescription.Text = String.Empty
        cbxBandwidthInterfaceIndex.Items.Clear()
        cbxBandwidthInterfaceIndex.Text = String.Empty
        If cbxBandwidthSnmpAuthMethod.Items.Count > 0 Then cbxBandwidthSnmpAuthMethod.SelectedIndex = 0
        If cbxBandwidthSnmpEncMethod.Items.Count > 0 Then cbxBandwidthSnmpEncMethod.SelectedIndex = 0
        If cbxBandwidthDataWatch.Items.Count > 0 Then cbxBandwidthDataWatch.SelectedIndex = 0
        chkBandwidthSnmpRevealPasswords.Checked = False
    End Sub

    ''' <summary>
    ''' Sets the tooltips of the monitor fields, when the user's settings show tooltips.
    ''' </summary>
    Private Sub refreshToolTips()
        If tTip Is Nothing Then tTip = New ToolTip
        tTip.RemoveAll()
        If Not CBool(objConfig.Windows("ShowToolTips")) Then Exit Sub
        SetupToolTip(tTip, Me.Text, ToolTipType.Default)
        tTip.SetToolTip(Me.txtName, Justify("Name of the Monitor", 30))
        tTip.SetToolTip(Me.txtInterval, Justify("In Seconds. 300=5 minutes, 3600=1 hour, 86400=1 day", 30))
        tTip.SetToolTip(Me.cbxCheckAction, Justify("What the monitor checks on the computer.", 30))
        tTip.SetToolTip(Me.cbxComparor, Justify("How to compare the data received to the Result.", 30))
        tTip.SetToolTip(Me.cbxAlertStyle, Justify("How often to report the error state. Send Fail after Success will send an Alert when the Monitor Succeeds after being in a Failed State.", 30))
        tTip.SetToolTip(Me.txtAlertMessage, Justify("Press F2 to see a list of replacements", 30))
        tTip.SetToolTip(Me.txtSubjectSuccess, Justify("Press F2 to see a list of replacements", 30))
        tTip.SetToolTip(Me.txtSubjectFailure, Justify("Press F2 to see a list of replacements", 30))
        tTip.SetToolTip(Me.chkDataCollection, Justify("Keep the values the monitor returns for graphs and trending.", 30))
        tTip.SetToolTip(Me.txtBandwidthIPAddress, Justify("Address of the SNMP device whose interface is watched.", 30))
    End Sub

End Class
