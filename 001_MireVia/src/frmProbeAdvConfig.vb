''' <summary>
''' Edits one probe's advanced settings in the ProbeConfig table. Load reads that probe's row
''' through objDB into the controls, Save writes all seven values back in one UPDATE and closes the
''' form, and Cancel closes without writing. The caller must set ProbeID and objDB before the form
''' loads, because Load uses both.
''' </summary>
Public Class frmProbeAdvConfig
    Public ProbeID As Integer
    Public objDB As db

    Private Sub tbResourceUsage_Scroll(sender As Object, e As EventArgs) Handles tbResourceUsage.Scroll
        tbResourceUsageToolTip.SetToolTip(tbResourceUsage, tbResourceUsage.Value.ToString)
    End Sub

    Private Sub frmProbeAdvConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ProbeCfg As Hashtable = objDB.GetValuesTable("SELECT ProbeConfig.MaxIpScans, ProbeConfig.IpScanWaitTime, ProbeConfig.PortScanWaitTime, " &
                                                         "ProbeConfig.CollectPortData, ProbeConfig.CollectionPorts, ProbeConfig.ResourceUsage, ProbeConfig.CheckInFrequency FROM ProbeConfig WHERE ProbeID = '" & ProbeID & "'", False)
        nuConcurrentScans.Value = CInt(ProbeCfg("MaxIpScans"))
        nuIPScans.Value = CInt(ProbeCfg("IpScanWaitTime"))
        nuPortScans.Value = CInt(ProbeCfg("PortScanWaitTime"))
        ' The stored CollectPortData value is used directly as the combo index, which matches the
        ' index that btnSave writes back.
        cbCollectionMode.SelectedIndex = ProbeCfg("CollectPortData")
        tbCollectionPorts.Text = ProbeCfg("CollectionPorts")
        tbResourceUsage.Value = ProbeCfg("ResourceUsage")
        nuProbeComm.Value = CInt(ProbeCfg("CheckInFrequency"))
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Zero is the only value below 1. A No answer returns before anything is written, and the
        ' form stays open.
        If nuConcurrentScans.Value < 1 Then
            Dim Result As DialogResult = MessageBox.Show("Setting Concurrent IP Scans to 0 will DISABLE Network Device Discovery, do you want to continue?", "Concurrent IP Scans", MessageBoxButtons.YesNo)
            If Result = DialogResult.No Then
                Return
            End If
        End If

        ' Mode 1 stores an empty port list in place of whatever text was last typed.
        If cbCollectionMode.SelectedIndex = 1 Then
            tbCollectionPorts.Text = ""
        End If

        Try
            ' Backslashes and single quotes in the port text are doubled so the text stays inside
            ' its quoted literal. For example, 80'x becomes 80''x.
            objDB.ExecuteSQLL(String.Format("UPDATE ProbeConfig SET ProbeConfig.MaxIpScans='{0}', ProbeConfig.IpScanWaitTime='{1}', ProbeConfig.PortScanWaitTime='{2}', " &
                                        "ProbeConfig.CollectPortData='{3}', ProbeConfig.CollectionPorts='{4}', ProbeConfig.ResourceUsage='{5}', ProbeConfig.CheckInFrequency='{6}' WHERE ProbeID='{7}';",
                                        CStr(nuConcurrentScans.Value), CStr(nuIPScans.Value), CStr(nuPortScans.Value), CStr(cbCollectionMode.SelectedIndex),
                                        tbCollectionPorts.Text.Replace("\", "\\").Replace("'", "''"), CStr(tbResourceUsage.Value), Convert.ToInt32(nuProbeComm.Value), CStr(ProbeID)))
            ' The form closes only after the UPDATE returns without an exception. On failure it
            ' stays open with the edited values.
            Me.Close()
        Catch ex As Exception
            MsgBox("An Exception was caught when trying to save values into the database:" & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cbCollectionMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCollectionMode.SelectedIndexChanged
        ' Only index 2 allows typing ports. Setting SelectedIndex during Load also raises this
        ' event, so the box starts in the state that matches the loaded mode.
        If cbCollectionMode.SelectedIndex = 2 Then
            tbCollectionPorts.Enabled = True
        Else
            tbCollectionPorts.Enabled = False
        End If
    End Sub
End Class
