Imports System.Management
Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the monitor window: saving the monitor (the reverse of
''' LoadData), the tabs that load when shown, deleting history and collected data, the tests, the
''' export and the performance counter presets.
''' </summary>
Partial Public Class frmAgents

#Region "Shared with the monitor wizard"

    ''' <summary>
    ''' Object, counter and instance of a preset of cbxPerfPresets (Nothing for Custom).
    ''' </summary>
    Friend Shared Function PerfCounterPreset(ByVal index As Integer) As String()
        Select Case index
            Case 1 : Return {"DHCP Server", "Active Queue Length", ""}
            Case 2 : Return {"PhysicalDisk", "Avg. Disk Read Queue Length", "_Total"}
            Case 3 : Return {"PhysicalDisk", "% Disk Time", "_Total"}
            Case 4 : Return {"PhysicalDisk", "Avg. Disk Write Queue Length", "_Total"}
            Case 5 : Return {"MSExchangeIS", "RPC Requests", ""}
            Case 6 : Return {"Active Server Pages", "Requests Queued", ""}
            Case 7 : Return {"ASP.NET", "Requests Queued", ""}
            Case 8 : Return {"Memory", "Available MBytes", ""}
            Case 9 : Return {"Memory", "Pages/sec", ""}
            Case 10 : Return {"Paging File", "% Usage", "_Total"}
            Case 11 : Return {"SQLServer:Buffer Manager", "Buffer cache hit ratio", ""}
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The rows a WMI query gives on this workstation (each property name = value), or why it
    ''' could not run.
    ''' </summary>
    Friend Shared Function RunLocalWmiQuery(ByVal query As String) As String
        If String.IsNullOrWhiteSpace(query) Then Return "Enter a WMI query first."
        Try
            Dim result As New System.Text.StringBuilder
            Dim rows As Integer = 0
            Using searcher As New ManagementObjectSearcher(query)
                For Each obj As ManagementBaseObject In searcher.Get()
                    rows += 1
                    For Each prop As PropertyData In obj.Properties
                        result.AppendLine(prop.Name & " = " & Convert.ToString(prop.Value))
                    Next
                    result.AppendLine()
                    If rows >= 20 Then Exit For
                Next
            End Using
            If rows = 0 Then Return "The query returned no rows."
            Return result.ToString()
        Catch ex As Exception
            Return "The query could not run on this workstation: " & ex.Message
        End Try
    End Function

#End Region

#Region "Save"

    ''' <summary>
    ''' Close, or Save / Add when a field changed: writes the monitor's row of agents from the
    ''' fields (the check type's Where, What and DataOut as LoadData reads them) and closes.
    ''' </summary>
    Private Sub btnAddSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSaveClose.Click
        If btnAddSaveClose.Text <> "Save" AndAlso btnAddSaveClose.Text <> "Add" Then
            Me.Close()
            Exit Sub
        End If
        If txtName.Text.Trim.Length = 0 Then
            MessageBox.Show("Monitor name is required.")
            Exit Sub
        End If
        Dim interval As Integer
        If Not Integer.TryParse(txtInterval.Text, interval) OrElse interval < 60 Then
            MessageBox.Show("The interval is in seconds and must be at least 60.", "Invalid Interval")
            Exit Sub
        End If
        Dim target As String() = MonitorTarget()
        If target Is Nothing Then
            MessageBox.Show("This check type cannot be saved from this window.", "Monitor")
            Exit Sub
        End If
        Dim dataIn As String = UcComparerData.Text
        If cbxCheckAction.SelectedIndex <= 1 AndAlso Not chkEnablePingCheckCondition.Checked Then dataIn = ""
        If dataIn.Length > 0 OrElse CheckBoxIsExpression.Checked Then
            dataIn = NetMonitor.MonitorDef.PackMonitorInformation(dataIn, UcTrendingSlider.SelectedCoefficient, CheckBoxIsExpression.Checked, Math.Max(ComboBoxValueToUse.SelectedIndex, 0), LanguageOverrideValues)
        End If
        Dim message As String = txtSubjectSuccess.Text.Replace("~~~", "").Replace("!!!", "") & "~~~" & txtAlertMessage.Text.Replace("~~~", "").Replace("!!!", "") &
            "!!!" & txtSubjectFailure.Text.Replace("~~~", "").Replace("!!!", "") & "~~~" & txtAlertMessageFailure.Text.Replace("~~~", "").Replace("!!!", "")
        Dim values As New Dictionary(Of String, String) From {
            {"Name", txtName.Text.Trim}, {"CheckAction", target(0)}, {"Where", target(1)}, {"What", target(2)}, {"DataOut", target(3)},
            {"Comparor", SimpleComboboxGetSelectedId(cbxComparor).ToString()}, {"DataIn", dataIn},
            {"AlertAction", AlertTemplateSelector.AlertTemplateID.ToString()}, {"AlertMessage", message},
            {"AlertStyle", Math.Max(cbxAlertStyle.SelectedIndex, 0).ToString()}, {"interval", interval.ToString()},
            {"ReportCategory", GetIDFromCombo(cbxReportCategory).ToString()}, {"TicketCategory", GetIDFromCombo(ComboBoxTicketCategory).ToString()}}
        If _RemoteDeviceType = RemoteDeviceType.NetDeivceMonitor Then
            ' A device's monitor runs on the device's probe computer (the computer's monitor lists
            ' and LoadData read it there).
            values("DeviceId") = _NetDeviceID.ToString()
            Dim probe As New ParameterizedQuery With {.Query = "SELECT ComputerID FROM networkdevices WHERE DeviceID=@id"}
            probe.Parameters.Add(New QueryParameter("@id", _NetDeviceID.ToString()))
            values("ComputerID") = CInt(Val(objDB.ParameterizedScalar(probe, "0"))).ToString()
        Else
            values("ComputerID") = If(cbxComputers.Items.Count > 0 AndAlso GetIDFromCombo(cbxComputers) > 0, GetIDFromCombo(cbxComputers), m_ComputerID).ToString()
            If cbxClients.Items.Count > 0 Then values("ClientID") = GetIDFromCombo(cbxClients).ToString()
            If cbxLocations.Items.Count > 0 Then values("LocID") = GetIDFromCombo(cbxLocations).ToString()
        End If
        Dim query As New ParameterizedQuery
        Dim names As List(Of String) = values.Keys.ToList()
        If m_AgentID > 0 Then
            query.Query = "UPDATE agents SET " & String.Join(",", names.Select(Function(n, i) "`" & n & "`=@p" & i)) & " WHERE AgentID=@id"
            query.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
            g_Audit.AuditAction(CStr(Me.Tag) & "-" & Me.Text, 21, m_AgentID, objDB, GenerateUpdateBackup("Agents", m_AgentID, "AgentID", objDB))
        Else
            query.Query = "INSERT INTO agents (" & String.Join(",", names.Select(Function(n) "`" & n & "`")) & ",LastScan,`GUID`) VALUES (" & String.Join(",", names.Select(Function(n, i) "@p" & i)) & ",NOW(),UUID())"
        End If
        For i As Integer = 0 To names.Count - 1
            query.Parameters.Add(New QueryParameter("@p" & i, values(names(i))))
        Next
        If Not objDB.ParameterizedNonQuery(query) Then
            MessageBox.Show("The monitor could not be saved.", "Monitor", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If m_AgentID <= 0 Then
            Dim newId As New ParameterizedQuery With {.Query = "SELECT MAX(AgentID) FROM agents WHERE Name=@name"}
            newId.Parameters.Add(New QueryParameter("@name", txtName.Text.Trim))
            m_AgentID = CInt(Val(objDB.ParameterizedScalar(newId, "0")))
            g_Audit.AuditAction(txtName.Text, 20, m_AgentID, objDB, "")
        End If
        SaveDataCollector()
        btnAddSaveClose.Enabled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' CheckAction, Where, What and DataOut of the chosen check type (Nothing when the type has
    ''' no fields here); the order of cbxCheckAction is the one LoadData reads.
    ''' </summary>
    Private Function MonitorTarget() As String()
        If _RemoteDeviceType = RemoteDeviceType.NetDeivceMonitor Then
            ' Device checks (the list holds their ids 9 to 13); the device supplies the address.
            Select Case SimpleComboboxGetSelectedId(cbxCheckAction)
                Case 9 : Return {"9", "", "0", ""}
                Case 10 : Return {"10", "", txtWhat.Text.Trim, txtDataOUT.Text}
                Case 11 : Return {"11", "", txtWhat.Text.Trim, txtDataOUT.Text}
                Case 12 : Return {"12", "", "0", StringUtilities.EvvaLinStringEncode(NetworkWBEMQueryTextBox.Text) & "|" & StringUtilities.EvvaLinStringEncode(TextBoxWbemNamespace.Text)}
                Case 13 : Return {"13", txtNETSNMPServer.Text.Trim, txtNetCommunity.Text.Length.ToString(), txtNetCommunity.Text & If(chkNetSNMPV2.Checked, "-", "") & txtNetOID.Text.Trim}
                Case Else : Return Nothing
            End Select
        End If
        Select Case cbxCheckAction.SelectedIndex
            Case 0, 1 : Return {"1", txtPingAddress.Text.Trim, "0", ""}
            Case 2 : Return {"2", txtWhere.Text.Trim, txtWhat.Text.Trim, txtDataOUT.Text}
            Case 3 : Return {"3", txtWhere.Text.Trim, txtWhat.Text.Trim, txtDataOUT.Text}
            Case 4 : Return {"4", txtNETSNMPServer.Text.Trim, txtNetCommunity.Text.Length.ToString(), txtNetCommunity.Text & If(chkNetSNMPV2.Checked, "-", "") & txtNetOID.Text.Trim}
            Case 5
                Dim objectName As String = cbxPerfObject.Text
                Dim counterName As String = cbxPerfCounter.Text
                If Globalization.CultureInfo.CurrentCulture.Name <> "en-US" Then
                    ' Counter names are stored in English.
                    Dim english As List(Of Hashtable) = GetLocalizedPerfNameFromRegistry.GetPerfCounterNamesToEnglishCollection()
                    objectName = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(objectName, english(0), english(1))
                    counterName = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(counterName, english(0), english(1))
                End If
                Return {"5", "127.0.0.1", "0", objectName & "!!!" & counterName & "!!!" & cbxPerfInstance.Text}
            Case 6 : Return {"6", "127.0.0.1", "1", txtFileDir.Text}
            Case 7 : Return {"6", "127.0.0.1", "2", cbxSrvProcName.Text}
            Case 8 : Return {"6", "127.0.0.1", "3", cbxSrvProcName.Text}
            Case 9
                Dim hive As String = If(cbxRegistryHive.SelectedIndex = 1, "HKUU", "HKLM")
                Return {"6", "127.0.0.1", "4", System.Web.HttpUtility.UrlEncode(hive & "\" & txtRegistryKey.Text) & ":" & System.Web.HttpUtility.UrlEncode(txtRegValue.Text)}
            Case 10 : Return {"6", "127.0.0.1", "5", cbxSrvProcName.Text}
            Case 11
                Dim mask As Integer = If(cbxEvtType.SelectedIndex >= 0 AndAlso cbxEvtType.SelectedIndex < 5, CInt(2 ^ cbxEvtType.SelectedIndex), 0)
                Return {"6", "127.0.0.1", "6", cbxEvtLogFile.Text & "!!!" & mask & "!!!" & txtEvtSource.Text & "!!!" & txtEventID.Text & "!!!" & txtEventMsg.Text}
            Case 12
                Dim program As String = """" & cbxExeToRun.Text.Trim(""""c) & """"
                If txtEXEArgs.Text.Trim.Length > 0 Then program &= " " & Uri.EscapeDataString(txtEXEArgs.Text.Trim)
                If txtEXERegExpression.Text.Length > 0 Then program &= "!!!" & txtEXERegExpression.Text
                Return {"6", "127.0.0.1", "7", program}
            Case 13 : Return {"6", "127.0.0.1", "8", cbxWMIQuery.Text}
            Case 14
                Dim access As SnmpAccess
                If cbxBandwidthSnmpVersion.Text.Trim = "3" Then
                    access = New SnmpAccess(txtBandwidthSnmpUsername.Text, cbxBandwidthSnmpAuthMethod.SelectedIndex, txtBandwidthSnmpAuthPassword.Text, cbxBandwidthSnmpEncMethod.SelectedIndex, txtBandwidthSnmpEncPassword.Text)
                Else
                    access = New SnmpAccess(CInt(Val(cbxBandwidthSnmpVersion.Text)), txtBandwidthSnmpCommunityString.Text)
                End If
                Dim watch As String = ""
                If TypeOf cbxBandwidthDataWatch.SelectedItem Is DataRowView Then watch = CType(cbxBandwidthDataWatch.SelectedItem, DataRowView).Row.Item("Value").ToString()
                Return {"7", txtBandwidthIPAddress.Text.Trim, "0", access.GetEncodedAccessString() & "&" & watch & "&" & cbxBandwidthInterfaceIndex.Text.Trim}
            Case 15
                Dim codes As Integer() = {512, 1024, 256, 2048, 4096}
                Dim code As Integer = If(cbxSensorType.SelectedIndex >= 0 AndAlso cbxSensorType.SelectedIndex < codes.Length, codes(cbxSensorType.SelectedIndex), 512)
                Return {"8", txtSensorNumber.Text.Trim, code.ToString(), txtDataOUT.Text}
            Case Else
                ' A plugin check: its number ends the entry ("name_number").
                Dim entry As String = cbxCheckAction.Text
                Dim pos As Integer = entry.LastIndexOf("_"c)
                If pos < 0 OrElse Not IsNumeric(entry.Substring(pos + 1)) Then Return Nothing
                Return {"6", "127.0.0.1", entry.Substring(pos + 1), txtPluginData.Text}
        End Select
    End Function

    ''' <summary>
    ''' The data collection settings of the monitor (datacollectors): kept while collection is on.
    ''' </summary>
    Private Sub SaveDataCollector()
        If m_AgentID <= 0 Then Exit Sub
        Dim clear As New ParameterizedQuery With {.Query = "DELETE FROM datacollectors WHERE AgentID=@id"}
        clear.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
        objDB.ParameterizedNonQuery(clear)
        If Not chkDataCollection.Checked Then Exit Sub
        Dim insert As New ParameterizedQuery With {.Query = "INSERT INTO datacollectors (AgentID, ValueName, UnitName, `MaxValue`, YValueID) VALUES (@id, @name, @unit, @max, @axis)"}
        insert.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
        insert.Parameters.Add(New QueryParameter("@name", txtdcValueName.Text))
        insert.Parameters.Add(New QueryParameter("@unit", txtdcUnitName.Text))
        insert.Parameters.Add(New QueryParameter("@max", txtdcMaxValue.Text))
        insert.Parameters.Add(New QueryParameter("@axis", Math.Max(cbxdcYAxis.SelectedIndex, 0).ToString()))
        objDB.ParameterizedNonQuery(insert)
    End Sub

#End Region

#Region "Tabs"

    ''' <summary>
    ''' A new monitor has no history, collected data or trend yet.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        If m_AgentID <= 0 AndAlso (e.TabPage Is TabHistory OrElse e.TabPage Is TabDataCollector OrElse e.TabPage Is TabPageTrending) Then e.Cancel = True
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If m_AgentID <= 0 Then Exit Sub
        If TabControl1.SelectedTab Is TabHistory Then
            LoadHistory()
        ElseIf TabControl1.SelectedTab Is TabDataCollector Then
            LoadCollectedData()
        ElseIf TabControl1.SelectedTab Is TabPageTrending Then
            MainTrendChart.RefreshChart()
        End If
    End Sub

    ''' <summary>
    ''' The monitor's state changes (h_agenthistory), newest first.
    ''' </summary>
    Private Sub LoadHistory()
        objListView.BeginUpdate()
        objListView.Items.Clear()
        If objListView.Columns.Count = 0 Then
            objListView.Columns.Add("Date", 150)
            objListView.Columns.Add("Status", 100)
        End If
        Dim query As New ParameterizedQuery With {.Query = "SELECT EventDate, failed FROM h_agenthistory WHERE AgentID=@id ORDER BY EventDate DESC LIMIT 500"}
        query.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                Dim item As New ListViewItem(CDate(row("EventDate")).ToString()) With {.Tag = row("EventDate")}
                Dim failed As Integer = CInt(row("failed"))
                item.SubItems.Add(If(failed = 0, "Success", If(failed = 2, "Warning", "Failed")))
                item.ForeColor = If(failed = 0, Color.Green, Color.Red)
                objListView.Items.Add(item)
            Next
            ds.Dispose()
        End If
        objListView.EndUpdate()
    End Sub

    ''' <summary>
    ''' The values the monitor collected (h_agentdata).
    ''' </summary>
    Private Sub LoadCollectedData()
        With LabListViewDataCollector
            If .m_objdb Is Nothing Then
                .m_objdb = objDB
                .SettingsName = "Monitor Collected Data"
                .FieldList = New ArrayList({"h_agentdata.EventDate as `Date`", "h_agentdata.VALUE as `Value`"})
                .ColumnList = New ArrayList({"Date", "Value"})
                .HiddenList = New ArrayList
                .SQLBody = "from h_agentdata"
                .IDColumn = "h_agentdata.EventDate"
                .SortField = "Date"
            End If
            .SQLWhere = "h_agentdata.AgentID=" & m_AgentID
            .RefreshList()
        End With
    End Sub

#End Region

#Region "History and collected data"

    Private Function MayEditMonitors() As Boolean
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Add_Edit_Delete_Monitors) Then Return True
        MsgBox("Permission Denied for Editing Monitors.", MsgBoxStyle.Exclamation)
        Return False
    End Function

    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click
        If objListView.SelectedItems.Count = 0 OrElse Not MayEditMonitors() Then Exit Sub
        For Each item As ListViewItem In objListView.SelectedItems
            Dim query As New ParameterizedQuery With {.Query = "DELETE FROM h_agenthistory WHERE AgentID=@id AND EventDate=@date"}
            query.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
            query.Parameters.Add(New QueryParameter("@date", CDate(item.Tag).ToString("yyyy-MM-dd HH:mm:ss")))
            objDB.ParameterizedNonQuery(query)
        Next
        LoadHistory()
    End Sub

    Private Sub tsbDeleteAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDeleteAll.Click
        If Not MayEditMonitors() OrElse MsgBox("Clear the whole history of this monitor?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        DeleteAgentRows("h_agenthistory")
        LoadHistory()
    End Sub

    Private Sub tsbDeleteData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDeleteData.Click
        If Not MayEditMonitors() Then Exit Sub
        For Each id As String In LabListViewDataCollector.SelectedIDs
            Dim sampleDate As Date
            If Not Date.TryParse(id, sampleDate) Then Continue For
            Dim query As New ParameterizedQuery With {.Query = "DELETE FROM h_agentdata WHERE AgentID=@id AND EventDate=@date"}
            query.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
            query.Parameters.Add(New QueryParameter("@date", sampleDate.ToString("yyyy-MM-dd HH:mm:ss")))
            objDB.ParameterizedNonQuery(query)
        Next
        LoadCollectedData()
    End Sub

    ''' <summary>
    ''' Clears the collected values and their daily to yearly statistics.
    ''' </summary>
    Private Sub tsbClearData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClearData.Click
        If Not MayEditMonitors() OrElse MsgBox("Clear the collected data and statistics of this monitor?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        For Each table As String In {"h_agentdata", "h_agentdatadaily", "h_agentdataweekly", "h_agentdatamonthly", "h_agentdatayearly"}
            DeleteAgentRows(table)
        Next
        LoadCollectedData()
    End Sub

    Private Sub DeleteAgentRows(ByVal table As String)
        Dim query As New ParameterizedQuery With {.Query = "DELETE FROM " & table & " WHERE AgentID=@id"}
        query.Parameters.Add(New QueryParameter("@id", m_AgentID.ToString()))
        objDB.ParameterizedNonQuery(query)
    End Sub

#End Region

#Region "Tests, export, presets"

    ''' <summary>
    ''' Asks the monitor's computer to test the monitor now (command TestMonitor).
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTest.Click
        If m_ComputerID <= 0 Then Exit Sub
        If modCommands.sendCommand(m_ComputerID, CInt(modEnums.RemoteCommandIDs.TestMonitor), m_AgentID.ToString()) Then
            MsgBox("The computer was asked to run the monitor; its result shows in the history.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btnWMITest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWMITest.Click
        MessageBox.Show(RunLocalWmiQuery(cbxWMIQuery.Text), "WMI Query", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Writes the monitor's row to an SQL file.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        If m_AgentID <= 0 Then Exit Sub
        Dim fileName As String = saveFile("SQL File|*.sql", txtName.Text & ".sql")
        If fileName.Length = 0 Then Exit Sub
        objDB.ExportTable("agents", "AgentID", m_AgentID.ToString(), True, fileName, False, "", "", "", "")
        MessageBox.Show("Export successful", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub cbxPerfPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxPerfPresets.SelectedIndexChanged
        Dim preset As String() = PerfCounterPreset(cbxPerfPresets.SelectedIndex)
        If preset Is Nothing Then Exit Sub
        cbxPerfObject.Text = preset(0)
        cbxPerfCounter.Text = preset(1)
        cbxPerfInstance.Text = preset(2)
    End Sub

    ''' <summary>
    ''' The instances of the chosen counter's object that have data for it.
    ''' </summary>
    Private Sub cbxPerfCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxPerfCounter.SelectedIndexChanged
        Try
            If Not PerformanceCounterCategory.Exists(cbxPerfObject.Text) Then Exit Sub
            Dim category As New PerformanceCounterCategory(cbxPerfObject.Text)
            Dim instances As String() = category.GetInstanceNames()
            cbxPerfInstance.Items.Clear()
            cbxPerfInstance.Items.AddRange(instances.Where(Function(i) category.CounterExists(cbxPerfCounter.Text)).OrderBy(Function(i) i).ToArray())
        Catch ex As Exception
            LogEvent("Error at 'frmAgents.vb -> cbxPerfCounter'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The interface indexes of the device at the bandwidth address, as the probe sampled them.
    ''' </summary>
    Private Sub btnBandwidthIndexWalk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBandwidthIndexWalk.Click
        cbxBandwidthInterfaceIndex.Items.Clear()
        Dim query As New ParameterizedQuery With {.Query = "SELECT DISTINCT s.InterfaceIndex FROM h_probeinternal_sampledinterface s JOIN networkdevices d ON d.DeviceID=s.DeviceID WHERE d.IPAddress=@ip ORDER BY s.InterfaceIndex"}
        query.Parameters.Add(New QueryParameter("@ip", txtBandwidthIPAddress.Text.Trim))
        Dim ds As DataSet = objDB.ParameterizedQuery(query, False)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
            For Each row As DataRow In ds.Tables(0).Rows
                cbxBandwidthInterfaceIndex.Items.Add(row(0).ToString())
            Next
            ds.Dispose()
        End If
        If cbxBandwidthInterfaceIndex.Items.Count = 0 Then
            MsgBox("No interfaces are known for " & txtBandwidthIPAddress.Text & " yet; enter the index.", MsgBoxStyle.Information)
        Else
            cbxBandwidthInterfaceIndex.DroppedDown = True
        End If
    End Sub

#End Region

End Class
