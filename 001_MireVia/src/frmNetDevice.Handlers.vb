Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the network device window: saving the device, the commands
''' sent to its probe (wake up, FasTalk, install, re-detect, collect, SNMP walk, get / set OID),
''' the monitors and ports lists, the tabs that load when shown, the SNMP walk results, the
''' interface graphs, the custom data of the collection templates and the status timer.
''' </summary>
Partial Public Class frmNetDevice

#Region "Device"

    ''' <summary>
    ''' Saves the device's own settings: name, description, type, SNMP strings and V3 settings,
    ''' the alert when it is down and its message.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If m_DeviceID <= 0 Then Exit Sub
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Devices_View_All_Devices) AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
            MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim versions As Integer = If(cbxSnmpVersions.SelectedIndex = 2, 4, If(cbxSnmpVersions.SelectedIndex = 1, 2, 1))
        Dim query As New ParameterizedQuery With {.Query = "UPDATE networkdevices SET Name=@name, Description=@desc, DeviceType=@type, SNMPComm=@get, CommunitySet=@set, SnmpVersions=@versions, SnmpV3User=@user, SnmpV3AuthPassword=@authpw, SnmpV3AuthMethod=@auth, SnmpV3EncryptPassword=@encpw, SnmpV3EncryptMethod=@enc, Alert=@alert, AlertAction=@action, AlertMessage=@message WHERE DeviceID=@id"}
        For Each p As QueryParameter In {
                New QueryParameter("@name", txtName.Text.Trim), New QueryParameter("@desc", txtDesc.Text.Trim),
                New QueryParameter("@type", Math.Max(cbxType.SelectedIndex, 0).ToString()),
                New QueryParameter("@get", txtSNMPComm.Text.Trim), New QueryParameter("@set", txtSNMPCommSet.Text.Trim),
                New QueryParameter("@versions", versions.ToString()), New QueryParameter("@user", txtSnmpV3Username.Text.Trim),
                New QueryParameter("@authpw", txtSnmpV3AuthPassword.Text), New QueryParameter("@auth", (cbxSnmpV3AuthMethod.SelectedIndex + 1).ToString()),
                New QueryParameter("@encpw", txtSnmpV3EncPassword.Text), New QueryParameter("@enc", (cbxSnmpV3EncMethod.SelectedIndex + 1).ToString()),
                New QueryParameter("@alert", If(chkSendAlert.Checked, "1", "0")), New QueryParameter("@action", AlertTemplateSelector.AlertTemplateID.ToString()),
                New QueryParameter("@message", txtAlertMessage.Text.Trim), New QueryParameter("@id", m_DeviceID.ToString())}
            query.Parameters.Add(p)
        Next
        If objDB.ParameterizedNonQuery(query) Then
            g_Audit.AuditAction(Me.Text, 31, m_DeviceID, objDB, "")
            ' The probe takes the new settings with its next device update.
            SendProbeCommand(modEnums.RemoteCommandIDs.UpdateProbeDevice, m_DeviceID.ToString())
            LoadData()
        Else
            MsgBox("The device could not be saved.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Sends a command to the device's probe computer; False (with a message) without a probe.
    ''' </summary>
    Private Function SendProbeCommand(ByVal command As modEnums.RemoteCommandIDs, ByVal parameters As String) As Boolean
        If m_intComputerID <= 0 Then
            MsgBox("This device has no probe to send the command to.", MsgBoxStyle.Exclamation)
            Return False
        End If
        Return modCommands.sendCommand(m_intComputerID, CInt(command), parameters, -1, m_bFastTalk)
    End Function

    ''' <summary>
    ''' Wake on LAN for the device's MAC address, from its probe.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If txtMAC.Text.Trim.Length = 0 Then
            MsgBox("The device has no MAC address.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If SendProbeCommand(modEnums.RemoteCommandIDs.WakeOnLan, txtMAC.Text.Trim) Then MsgBox("The wake up was sent to " & txtMAC.Text.Trim & ".", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Turns FasTalk (quick polling) on for the probe, so commands answer at once.
    ''' </summary>
    Private Sub btnFasTalk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFasTalk.Click
        If SendProbeCommand(modEnums.RemoteCommandIDs.FastTalk, "") Then
            m_bFastTalk = True
            btnFasTalk.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Asks the probe to install the agent on the device (its address).
    ''' </summary>
    Private Sub btnPush_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPush.Click
        If MsgBox("Install the agent on " & txtLocalAddress.Text.Trim & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        SendProbeCommand(modEnums.RemoteCommandIDs.Install, txtLocalAddress.Text.Trim)
    End Sub

    Private Sub tsmiRediscover_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRediscover.Click
        If SendProbeCommand(modEnums.RemoteCommandIDs.UpdateProbeDevice, m_DeviceID.ToString() & "|redetect") Then MsgBox("The probe will detect the device again.", MsgBoxStyle.Information)
    End Sub

    Private Sub tsmiCollectAsap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiCollectAsap.Click
        If SendProbeCommand(modEnums.RemoteCommandIDs.ProbeControl, "collect|" & m_DeviceID) Then MsgBox("The probe will collect the device's data now.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Every 30 seconds the status, uptime and last contact are read again.
    ''' </summary>
    Private m_StatusTicks As Integer

    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrStatus.Tick
        m_StatusTicks += 1
        If m_StatusTicks < 30 OrElse m_DeviceID <= 0 OrElse objDB Is Nothing Then Exit Sub
        m_StatusTicks = 0
        Dim query As New ParameterizedQuery With {.Query = "SELECT uptime, datain, dataout, Status FROM networkdevices WHERE DeviceID=@id"}
        query.Parameters.Add(New QueryParameter("@id", m_DeviceID.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = ds.Tables(0).Rows(0)
        SetUpTime(row("uptime"), row("datain"), row("dataout"), row("Status"))
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Begin shows the device's actions under the button.
    ''' </summary>
    Private Sub btnBegin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBegin.Click
        Dim menu As New ContextMenu
        menu.MenuItems.Add(New MenuItem("Wake Up", AddressOf Button1_Click))
        menu.MenuItems.Add(New MenuItem("FasTalk", AddressOf btnFasTalk_Click))
        menu.MenuItems.Add(New MenuItem("Re-Detect", AddressOf tsmiRediscover_Click))
        menu.MenuItems.Add(New MenuItem("Collect ASAP", AddressOf tsmiCollectAsap_Click))
        menu.MenuItems.Add(New MenuItem("SNMP Walk", AddressOf SnmpWalk_Click))
        menu.MenuItems.Add(New MenuItem("-"))
        menu.MenuItems.Add(New MenuItem("Refresh", Sub(s As Object, a As EventArgs) LoadData()))
        menu.Show(btnBegin, New Point(0, btnBegin.Height))
    End Sub

#End Region

#Region "Monitors and ports"

    ''' <summary>
    ''' The device's monitors (agents of the device).
    ''' </summary>
    Private Sub LoadMonitorsList()
        ListViewMonitors.BeginUpdate()
        ListViewMonitors.Items.Clear()
        If ListViewMonitors.Columns.Count = 0 Then
            For Each header As String In {"Monitor", "Status", "Last Scan", "Interval"}
                ListViewMonitors.Columns.Add(header, 120)
            Next
        End If
        Dim query As New ParameterizedQuery With {.Query = "SELECT AgentID, Name, IF(FailCount>0, 'Failed', IF(WarningCount>0, 'Warning', 'Success')) AS Status, LastScan, `interval` FROM agents WHERE DeviceId=@id ORDER BY Name"}
        query.Parameters.Add(New QueryParameter("@id", m_DeviceID.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                Dim item As New ListViewItem(row("Name").ToString()) With {.Tag = CInt(row("AgentID"))}
                item.SubItems.Add(row("Status").ToString())
                item.SubItems.Add(row("LastScan").ToString())
                item.SubItems.Add(row("interval").ToString())
                ListViewMonitors.Items.Add(item)
            Next
            ds.Dispose()
        End If
        ListViewMonitors.EndUpdate()
    End Sub

    Private Sub ListViewMonitors_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewMonitors.DoubleClick
        If ListViewMonitors.SelectedItems.Count = 0 Then Exit Sub
        objFrmMain.OpenWindow_AgentToSection(-m_DeviceID, e, CInt(ListViewMonitors.SelectedItems(0).Tag))
    End Sub

    ''' <summary>
    ''' A new monitor of the device (Create Monitor, Custom Monitor) opens in the monitor window.
    ''' </summary>
    Private Sub MonitorCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem42.Click, MenuItem43.Click, tsmiSnmpCreateMonitor.Click
        Dim frm As Form = objFrmMain.OpenWindow_AgentToSection(-m_DeviceID, e, 0)
        Dim monitor As frmAgents = TryCast(frm, frmAgents)
        If monitor Is Nothing Then Exit Sub
        If sender Is MenuItem42 AndAlso lstPorts.SelectedItems.Count > 0 Then
            ' A device TCP monitor (id 10) of the selected open port.
            SimpleComboBoxEnsureIdSelected(monitor.cbxCheckAction, 10)
            monitor.txtWhat.Text = lstPorts.SelectedItems(0).Text
            monitor.txtName.Text = m_DeviceName & " - Port " & lstPorts.SelectedItems(0).Text
        ElseIf sender Is tsmiSnmpCreateMonitor AndAlso txtSnmpWalkOid.Text.Length > 0 Then
            ' A device SNMP monitor (id 13) of the OID chosen in the walk.
            SimpleComboBoxEnsureIdSelected(monitor.cbxCheckAction, 13)
            monitor.txtNETSNMPServer.Text = txtLocalAddress.Text.Trim
            monitor.txtNetCommunity.Text = txtSNMPComm.Text.Trim
            monitor.txtNetOID.Text = txtSnmpWalkOid.Text
            monitor.txtName.Text = m_DeviceName & " - " & txtSnmpWalkName.Text
        End If
    End Sub

    ''' <summary>
    ''' Connects to the selected port of the device (its address and port, with the program the
    ''' system has for it).
    ''' </summary>
    Private Sub MenuItem44_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem44.Click
        If lstPorts.SelectedItems.Count = 0 Then Exit Sub
        Dim port As String = lstPorts.SelectedItems(0).Text.Trim
        Dim address As String = txtLocalAddress.Text.Trim
        Dim target As String
        Select Case port
            Case "80" : target = "http://" & address & "/"
            Case "443" : target = "https://" & address & "/"
            Case "21" : target = "ftp://" & address & "/"
            Case Else : target = "telnet://" & address & ":" & port
        End Select
        Try
            Process.Start(target)
        Catch ex As Exception
            MsgBox("Could not connect to " & target & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

#Region "Tabs"

    ''' <summary>
    ''' A tab is read when it is shown.
    ''' </summary>
    Private Sub tcNetDeviceTabs_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles tcNetDeviceTabs.Selected
        If e.TabPage Is Nothing OrElse objDB Is Nothing Then Exit Sub
        If e.TabPage Is tpPortsMonitors Then
            LoadMonitorsList()
        ElseIf e.TabPage Is tpStorageDetails Then
            LoadStorageDetailsTab()
        ElseIf e.TabPage Is tpPrinterInfo Then
            LoadPrinterSuppliesTab()
        ElseIf e.TabPage Is tpSNMPCollectedData Then
            LoadSNMPCollectedDataTab()
        ElseIf e.TabPage Is tpSnmpExplorer Then
            LoadSnmpWalkResults()
        ElseIf e.TabPage Is TabPageCustomData Then
            LoadCustomDataTemplates()
        End If
    End Sub

    ''' <summary>
    ''' A click on the tab strip reads the current tab again.
    ''' </summary>
    Private Sub tcNetDeviceTabs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tcNetDeviceTabs.Click
        tcNetDeviceTabs_Selected(sender, New TabControlEventArgs(tcNetDeviceTabs.SelectedTab, tcNetDeviceTabs.SelectedIndex, TabControlAction.Selected))
    End Sub

    ''' <summary>
    ''' The selected storage area in the breakdown graph: used against free space.
    ''' </summary>
    Private Sub lvStorageDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvStorageDevices.SelectedIndexChanged
        If lvStorageDevices.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = lvStorageDevices.SelectedItems(0)
        Dim units As Double = Val(item.SubItems(4).Text)
        Dim size As Double = Val(item.SubItems(5).Text) * Math.Max(units, 1)
        Dim used As Double = Val(item.SubItems(6).Text) * Math.Max(units, 1)
        Dim pane As ZedGraph.GraphPane = zgStorageBreakdown.GraphPane
        pane.CurveList.Clear()
        pane.Title.Text = item.SubItems(3).Text
        pane.AddPieSlice(used, Color.IndianRed, 0, "Used")
        pane.AddPieSlice(Math.Max(size - used, 0), Color.SeaGreen, 0, "Free")
        zgStorageBreakdown.AxisChange()
        zgStorageBreakdown.Invalidate()
    End Sub

#End Region

#Region "SNMP walk"

    ''' <summary>
    ''' The OIDs the last walks of the device returned (probewalkresults), named from the loaded
    ''' MIBs (lt_loadedoids); since the chosen date when that box is ticked; as a tree by OID or as
    ''' a flat list.
    ''' </summary>
    Private Sub LoadSnmpWalkResults()
        Dim query As New ParameterizedQuery With {.Query = "SELECT r.Oid, r.Value, r.ValueType, r.UpdateDate, IFNULL(o.OIDName, '') AS OIDName, IFNULL(o.OIDModules, '') AS OIDModules, IFNULL(o.OIDAccessType, '') AS OIDAccessType FROM probewalkresults r LEFT JOIN lt_loadedoids o ON o.OID=r.Oid WHERE r.DeviceId=@id" & If(chkSnmpWalkResultsSince.Checked, " AND r.UpdateDate>=@since", "") & " ORDER BY r.Oid"}
        query.Parameters.Add(New QueryParameter("@id", m_DeviceID.ToString()))
        If chkSnmpWalkResultsSince.Checked Then query.Parameters.Add(New QueryParameter("@since", dtpSnmpWalkFromDate.Value.ToString("yyyy-MM-dd HH:mm:ss")))
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        m_LoadedOIDWalkResults = If(ds IsNot Nothing AndAlso ds.Tables.Count > 0, ds.Tables(0), Nothing)
        ShowSnmpWalkResults()
    End Sub

    Private Sub ShowSnmpWalkResults()
        tvMIBWalkTree.BeginUpdate()
        tvMIBWalkTree.Nodes.Clear()
        If m_LoadedOIDWalkResults IsNot Nothing Then
            For Each row As DataRow In m_LoadedOIDWalkResults.Rows
                Dim oid As String = row("Oid").ToString().TrimStart("."c)
                Dim label As String = If(row("OIDName").ToString().Length > 0, row("OIDName").ToString() & " (" & oid & ")", oid) & " = " & row("Value").ToString()
                Dim node As TreeNode
                If rbSnmpWalkViewStyleList.Checked Then
                    node = tvMIBWalkTree.Nodes.Add(label)
                Else
                    ' The tree follows the OID's parts: 1.3.6.1.2 lies below 1.3.6.1.
                    Dim nodes As TreeNodeCollection = tvMIBWalkTree.Nodes
                    Dim path As String = ""
                    Dim parts As String() = oid.Split("."c)
                    For i As Integer = 0 To parts.Length - 2
                        path &= If(path.Length > 0, ".", "") & parts(i)
                        Dim found As TreeNode() = nodes.Find(path, False)
                        nodes = If(found.Length > 0, found(0), nodes.Add(path, path)).Nodes
                    Next
                    node = nodes.Add(oid, label)
                End If
                node.Tag = row
            Next
        End If
        tvMIBWalkTree.EndUpdate()
    End Sub

    Private Sub SnmpWalkViewStyle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbSnmpWalkViewStyleList.CheckedChanged, rbSnmpWalkViewStyleTree.CheckedChanged
        If CType(sender, RadioButton).Checked Then ShowSnmpWalkResults()
    End Sub

    Private Sub btnSnmpWalkRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSnmpWalkRefresh.Click
        LoadSnmpWalkResults()
    End Sub

    ''' <summary>
    ''' A new walk of the device by its probe (the walk dialog chooses where to start).
    ''' </summary>
    Private Sub SnmpWalk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSnmpWalk.Click, tsmiSnmpWalk.Click
        If m_intComputerID <= 0 Then
            MsgBox("This device has no probe to walk it.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        m_SnmpWalkCommandForm = New frmProbeWalkCommandDialog(m_intComputerID, m_DeviceID, m_DeviceName, objDB)
        m_SnmpWalkCommandForm.ShowDialog(Me)
        LoadSnmpWalkResults()
    End Sub

    ''' <summary>
    ''' The chosen OID's details.
    ''' </summary>
    Private Sub tvMIBWalkTree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvMIBWalkTree.AfterSelect
        Dim row As DataRow = TryCast(e.Node.Tag, DataRow)
        If row Is Nothing Then Exit Sub
        txtSnmpWalkOid.Text = row("Oid").ToString()
        txtSnmpWalkName.Text = row("OIDName").ToString()
        txtSnmpWalkModule.Text = row("OIDModules").ToString()
        txtSnmpWalkType.Text = row("ValueType").ToString()
        txtSnmpWalkValue.Text = row("Value").ToString()
        txtSnmpWalkAccessString.Text = row("OIDAccessType").ToString()
        txtSnmpWalkUpdateDate.Text = row("UpdateDate").ToString()
    End Sub

    ''' <summary>
    ''' A right click selects the node under the mouse, so its menu works on it.
    ''' </summary>
    Private Sub tvMIBWalkTree_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles tvMIBWalkTree.NodeMouseClick
        If e.Button = MouseButtons.Right Then tvMIBWalkTree.SelectedNode = e.Node
    End Sub

    ''' <summary>
    ''' Get or set the value of an OID on the device through its probe.
    ''' </summary>
    Private Sub OidCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiGetOidValue.Click, tsmiSetOidValue.Click, tsmiSnmpSetValue.Click
        If m_intComputerID <= 0 Then
            MsgBox("This device has no probe.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim mode As frmProbeOidCommandDialog.GetSetOidFormModes = If(sender Is tsmiGetOidValue, frmProbeOidCommandDialog.GetSetOidFormModes.GetOidMode, frmProbeOidCommandDialog.GetSetOidFormModes.SetOidMode)
        If txtSnmpWalkOid.Text.Length > 0 Then
            m_SetOidCommandForm = New frmProbeOidCommandDialog(m_intComputerID, m_DeviceID, mode, txtSnmpWalkOid.Text)
        Else
            m_SetOidCommandForm = New frmProbeOidCommandDialog(m_intComputerID, m_DeviceID, mode)
        End If
        m_SetOidCommandForm.ShowDialog(Me)
    End Sub

#End Region

#Region "Interface graphs"

    ''' <summary>
    ''' Reads the traffic samples of all interfaces in the background (the summary graph).
    ''' </summary>
    Private Sub btnInterfaceSummaryRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInterfaceSummaryRefresh.Click
        If bgwInterfaceSummaryLoad.IsBusy Then Exit Sub
        gbInterfaceSummaryProgress.Visible = True
        pbarInterfaceSummary.Value = 0
        btnInterfaceSummaryRefresh.Enabled = False
        bgwInterfaceSummaryLoad.WorkerReportsProgress = True
        bgwInterfaceSummaryLoad.WorkerSupportsCancellation = True
        bgwInterfaceSummaryLoad.RunWorkerAsync(m_DeviceID)
    End Sub

    Private Sub bgwInterfaceSummaryLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwInterfaceSummaryLoad.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim query As New ParameterizedQuery With {.Query = "SELECT InterfaceIndex, SUM(ifInOctects) AS InOctets, SUM(ifOutOctects) AS OutOctets FROM h_probeinternal_sampledinterface WHERE DeviceID=@id GROUP BY InterfaceIndex ORDER BY InterfaceIndex"}
        query.Parameters.Add(New QueryParameter("@id", CInt(e.Argument).ToString()))
        worker.ReportProgress(10)
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        If worker.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        worker.ReportProgress(90)
        e.Result = If(ds IsNot Nothing AndAlso ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Sub

    Private Sub bgwInterfaceSummaryLoad_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwInterfaceSummaryLoad.ProgressChanged
        pbarInterfaceSummary.Value = Math.Min(Math.Max(e.ProgressPercentage, pbarInterfaceSummary.Minimum), pbarInterfaceSummary.Maximum)
    End Sub

    ''' <summary>
    ''' Bars of the bytes received and sent per interface.
    ''' </summary>
    Private Sub bgwInterfaceSummaryLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwInterfaceSummaryLoad.RunWorkerCompleted
        gbInterfaceSummaryProgress.Visible = False
        btnInterfaceSummaryRefresh.Enabled = True
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            If e.Error IsNot Nothing Then LogEvent("frmNetDevice interface summary: " & e.Error.Message)
            Exit Sub
        End If
        Dim table As DataTable = TryCast(e.Result, DataTable)
        Dim pane As ZedGraph.GraphPane = zgInterfaceGraphSummary.GraphPane
        pane.CurveList.Clear()
        If table IsNot Nothing Then
            Dim labels As New List(Of String)
            Dim received As New ZedGraph.PointPairList
            Dim sent As New ZedGraph.PointPairList
            For Each row As DataRow In table.Rows
                labels.Add(row("InterfaceIndex").ToString())
                received.Add(labels.Count, Val(row("InOctets").ToString()))
                sent.Add(labels.Count, Val(row("OutOctets").ToString()))
            Next
            pane.AddBar("Received", received, Color.SteelBlue)
            pane.AddBar("Sent", sent, Color.OrangeRed)
            pane.XAxis.Type = ZedGraph.AxisType.Text
            pane.XAxis.Scale.TextLabels = labels.ToArray()
            m_InterfaceGraphSummaryStartIndex = 0
            m_InterfaceGraphSummaryEndIndex = labels.Count
        End If
        zgInterfaceGraphSummary.AxisChange()
        zgInterfaceGraphSummary.Invalidate()
    End Sub

    ''' <summary>
    ''' The traffic of one interface over the chosen dates (the breakdown graph).
    ''' </summary>
    Private Sub btnInterfaceBreakdownRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInterfaceBreakdownRefresh.Click, cmbInterfaceBreakdownIndex.SelectedIndexChanged
        If cmbInterfaceBreakdownIndex.Text.Trim.Length = 0 OrElse objDB Is Nothing Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "SELECT LastUpdate AS SampleDate, ifInOctects AS InOctets, ifOutOctects AS OutOctets FROM h_probeinternal_sampledinterface WHERE DeviceID=@id AND InterfaceIndex=@index AND LastUpdate BETWEEN @from AND @to ORDER BY LastUpdate"}
        query.Parameters.Add(New QueryParameter("@id", m_DeviceID.ToString()))
        query.Parameters.Add(New QueryParameter("@index", cmbInterfaceBreakdownIndex.Text.Trim))
        query.Parameters.Add(New QueryParameter("@from", dtpInterfaceBreakdownFromDate.Value.ToString("yyyy-MM-dd HH:mm:ss")))
        query.Parameters.Add(New QueryParameter("@to", dtpInterfaceBreakdownToDate.Value.ToString("yyyy-MM-dd HH:mm:ss")))
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        Dim pane As ZedGraph.GraphPane = zgInterfaceGraphBreakdown.GraphPane
        pane.CurveList.Clear()
        pane.XAxis.Type = ZedGraph.AxisType.Date
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            Dim received As New ZedGraph.PointPairList
            Dim sent As New ZedGraph.PointPairList
            For Each row As DataRow In ds.Tables(0).Rows
                Dim x As Double = New ZedGraph.XDate(CDate(row("SampleDate")))
                received.Add(x, Val(row("InOctets").ToString()))
                sent.Add(x, Val(row("OutOctets").ToString()))
            Next
            pane.AddCurve("Received", received, Color.SteelBlue, ZedGraph.SymbolType.None)
            pane.AddCurve("Sent", sent, Color.OrangeRed, ZedGraph.SymbolType.None)
            ds.Dispose()
        End If
        m_InterfaceGraphBreakdownStartDate = New ZedGraph.XDate(dtpInterfaceBreakdownFromDate.Value)
        m_InterfaceGraphBreakdownEndDate = New ZedGraph.XDate(dtpInterfaceBreakdownToDate.Value)
        zgInterfaceGraphBreakdown.AxisChange()
        zgInterfaceGraphBreakdown.Invalidate()
    End Sub

    ''' <summary>
    ''' The bookmarked interface opens first next time (kept per device in the user's settings).
    ''' </summary>
    Private Sub chkInterfaceBreakdownBookmark_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceBreakdownBookmark.CheckedChanged
        If m_InterfaceGraphBookmarkCheckChangedProgrammatically Then Exit Sub
        Dim key As String = "LTUser_" & g_Permissions.User.UserID & "_NetDeviceInterface_" & m_DeviceID
        objConfig.SaveProp(key, If(chkInterfaceBreakdownBookmark.Checked, cmbInterfaceBreakdownIndex.Text.Trim, ""), objDB)
    End Sub

#End Region

#Region "Custom data"

    ''' <summary>
    ''' The collection templates of the device's probe (probecollectiontemplates).
    ''' </summary>
    Private Sub LoadCustomDataTemplates()
        Dim selected As String = ComboBoxCustomDataTemplate.Text
        ComboBoxCustomDataTemplate.Items.Clear()
        ComboBoxCustomDataTemplate.Items.AddRange(objDB.GetValues("SELECT TemplateName FROM probecollectiontemplates WHERE CustomTable<>'' ORDER BY TemplateName").ToArray)
        If selected.Length > 0 Then ComboBoxCustomDataTemplate.Text = selected
    End Sub

    Private Sub ButtonRefreshTemplates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRefreshTemplates.Click
        LoadCustomDataTemplates()
    End Sub

    ''' <summary>
    ''' The current rows of the chosen template's table for this device.
    ''' </summary>
    Private Sub CustomData_Refresh(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxCustomDataTemplate.SelectedIndexChanged, ButtonCustomDataRefresh.Click, ButtonRefreshData.Click
        If ComboBoxCustomDataTemplate.Text.Length = 0 Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "SELECT CustomTable FROM probecollectiontemplates WHERE TemplateName=@name"}
        query.Parameters.Add(New QueryParameter("@name", ComboBoxCustomDataTemplate.Text))
        Dim table As String = objDB.ParameterizedScalar(query, "")
        ListViewCustomCurrentData.BeginUpdate()
        ListViewCustomCurrentData.Items.Clear()
        ListViewCustomCurrentData.Columns.Clear()
        If System.Text.RegularExpressions.Regex.IsMatch(table, "^\w+$") Then
            Dim rows As New ParameterizedQuery With {.Query = "SELECT * FROM `" & table & "` WHERE DeviceId=@id"}
            rows.Parameters.Add(New QueryParameter("@id", m_DeviceID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(rows, False)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                ComboBoxCustomDataFieldOne.Items.Clear()
                ComboBoxCustomDataFieldTwo.Items.Clear()
                For Each col As DataColumn In ds.Tables(0).Columns
                    ListViewCustomCurrentData.Columns.Add(col.ColumnName, 100)
                    ComboBoxCustomDataFieldOne.Items.Add(col.ColumnName)
                    ComboBoxCustomDataFieldTwo.Items.Add(col.ColumnName)
                Next
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim item As New ListViewItem(row(0).ToString())
                    For i As Integer = 1 To ds.Tables(0).Columns.Count - 1
                        item.SubItems.Add(row(i).ToString())
                    Next
                    ListViewCustomCurrentData.Items.Add(item)
                Next
                ds.Dispose()
            End If
        End If
        ListViewCustomCurrentData.EndUpdate()
    End Sub

#End Region

End Class
