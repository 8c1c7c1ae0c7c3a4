' Fills the probe tabs of the output form from the database for the computer in m_intComputerID.
' FillProbeDisplay copies the already loaded computersHash row and a freshly queried probeconfig
' row (ProbeHash) into the settings, password, SNMP, scanning, subnet and extra-data controls. The
' events, commands and SNMP trap tabs each rebuild a ListView from one filtered query, between
' modListView.PrepareListView and FinishListView. FillSyslogTraps fills its list and rebuilds the
' list's context menu. FillSyslogLogs only configures the llvSyslogLog control and lets it run its
' own query. Every method catches its exceptions and reports them through LogEvent instead of
' raising them.
Imports EvvaLin.Data

Partial Public Class frmOutput
    Inherits Form

#Region "Probe Tab"
    Friend Sub FillProbeDisplay()
        Try
            Try
                ' ProbeHash is keyed by probeconfig column name and is read by every later block
                ' of this method, including the ones outside this inner Try. If this load fails,
                ' those later reads throw and end up in the outer catch.
                ProbeHash = objDB.GetValuesTable("select * from probeconfig where probeID=" & m_intComputerID, False)

                'Client and Location
                Me.txtClientProbe.Tag = computersHash.Item("ClientID").ToString()
                Me.txtClientProbe.Text = modDBaseHelper.getClientName(CType(computersHash.Item("ClientID"), Integer), "Not Selected")
                Me.txtLocationProbe.Tag = computersHash.Item("LocationID").ToString()
                Me.txtLocationProbe.Text = modDBaseHelper.getLocationName(CType(computersHash.Item("LocationID"), Integer), "Not Selected")

                'Basic probe info
                Me.txtNameProbe.Text = (computersHash.Item("Name").ToString())
                ' The same LastContact value is shown in two controls.
                Me.txtLastContact.Text = computersHash.Item("LastContact").ToString()
                Me.txtLastContactProbe.Text = (computersHash.Item("LastContact").ToString())
                Me.txtVersionProbe.Text = (computersHash.Item("ServiceVersion").ToString())
                Me.txtLocalProbe.Text = (computersHash.Item("LocalAddress").ToString())
                Me.txtRouterProbe.Text = (computersHash.Item("RouterAddress").ToString())

                'Probe-related settings/configuration
                Me.txtSyslogFilter.Text = (ProbeHash("SyslogFilter").ToString().Replace("\d+", "*").Replace("\.", "."))
                Me.txtTFTPFilter.Text = (ProbeHash("TFTPFilter").ToString().Replace("\d+", "*").Replace("\.", "."))
                Me.txtTFTPListeningPort.Text = ProbeHash("TftpPort").ToString()
                Me.txtProbeComments.Text = ProbeHash("Comment").ToString()
                ' Only the exact text "1" checks the box; "0", an empty value or anything else
                ' clears it.
                If ProbeHash("TFTPUpload").ToString() = "1" Then
                    Me.chkTFTPUpload.Checked = True
                Else
                    Me.chkTFTPUpload.Checked = False
                End If
                If ProbeHash("EvvalinPush").ToString() = "1" Then
                    Me.chkPush.Checked = True
                Else
                    Me.chkPush.Checked = False
                End If
                If ProbeHash("CollectionOn").ToString() = "1" Then
                    Me.CheckBoxEnableCollection.Checked = True
                Else
                    Me.CheckBoxEnableCollection.Checked = False
                End If
            Catch ex As Exception
                LogEvent("Error at 'frmOutput.vb -> FillProbeDisplay' - loading probe-related fields.  Message: " & ex.Message)
            End Try

            'Load the Alert Template ID for the probe object
            ProbeAlertTemplateSelector.AlertTemplateID = CType(ProbeHash("AlertActions"), Integer)

            'Attempt to load the passwords
            Try
                'Process the passwords that are bound to the probe
                If ProbeHash("Usernames") IsNot Nothing Then
                    'First, let's filter the string so that we only grab the non-blank values and that no blank values exist in the middle of the string (concatenation error)
                    Dim _usernames As String = ProbeHash("Usernames").ToString().TrimEnd(","c)
                    ' Because of the TrimEnd above, "3,7," becomes "3,7". An all-comma value
                    ' leaves nothing, and the list is left untouched.
                    If _usernames.Length > 0 Then
                        'Only numeric password IDs are passed to the query
                        Dim _safeIDs As New List(Of String)
                        ' Only parts that parse as integers reach the IN list, so "3,abc,7"
                        ' queries IDs 3 and 7 only.
                        For Each _id As String In _usernames.Split(","c)
                            Dim _parsedID As Integer
                            If Integer.TryParse(_id.Trim(), _parsedID) Then _safeIDs.Add(_parsedID.ToString())
                        Next
                        ' Each row's display value is the Title, then a CHAR(0), then the
                        ' PasswordID. This is the same form used for the combo box items below.
                        Dim _arrPasswordIDs As IDictionary = objDB.GetRowsTable("select PasswordID,Convert(concat(Title,CHAR(0),PasswordID) using Latin1) from Passwords where PasswordID in (" & String.Join(",", _safeIDs) & ")")
                        lstPasswords.BeginUpdate()
                        lstPasswords.Items.Clear()
                        ' This loop walks the original Usernames string rather than the query
                        ' result. The list therefore keeps the stored order, and an ID appears
                        ' only if the lookup contains it exactly as written.
                        For Each _s As String In _usernames.Split(","c)
                            If _s.TrimEnd().Length > 0 AndAlso _arrPasswordIDs.Contains(_s) Then
                                lstPasswords.Items.Add(_arrPasswordIDs.Item(_s))
                            End If
                        Next
                        _arrPasswordIDs = Nothing
                        lstPasswords.EndUpdate()
                    End If
                End If

                'Load the ComboBox Items
                Me.cbxPasswords.BeginUpdate()
                Me.cbxPasswords.Items.Clear()
                ' The combo box offers every password of the computer's client, sorted by Title,
                ' whether or not it is already bound to the probe.
                Me.cbxPasswords.Items.AddRange(objDB.GetValues("select Convert(concat(Title,CHAR(0),PasswordID) using Latin1) from Passwords where " & _
                    "ClientID=" & computersHash.Item("ClientID").ToString() & " order by Title").ToArray())
                Me.cbxPasswords.EndUpdate()
                ' Selects the first password only when there is one, because setting SelectedIndex
                ' to 0 on an empty combo box throws.
                If Not cbxPasswords.Items.Count <= 0 Then
                    cbxPasswords.SelectedIndex = 0
                End If
            Catch ex As Exception
                LogEvent("Error at 'frmOutput.vb -> FillProbeDisplay' - loading passwords.  Message: " & ex.Message)
            End Try

            'Probe Connection / ports / community strings / timeout
            Me.txtProbeCommunityStringsGet.Text = String.Empty
            Me.txtProbeCommunityStringsSet.Text = String.Empty

            Me.txtProbeCommunityStringsGet.Text = (ProbeHash("CommunityStrings").ToString())
            Me.txtProbeCommunityStringsSet.Text = (ProbeHash("CommunitySetStrings").ToString())
            Me.txtSyslogTrapPort.Text = (ProbeHash("SyslogPort").ToString())
            Me.txtSNMPTrapPort.Text = (ProbeHash("SnmpTrapPort").ToString())
            Me.txtSNMPScanningPorts.Text = (ProbeHash("IpPorts").ToString())
            Me.txtSNMPTimeout.Text = (ProbeHash("SnmpTimeout").ToString())
            Me.txtSNMPNetflowPort.Text = (ProbeHash("NetflowInPort").ToString())

            'SNMP v3 Passwords
            Me.txtSNMPV3Username.Text = ProbeHash("SnmpV3User").ToString()
            ' The SNMPv3 passwords are stored encrypted. An empty stored value is shown as empty
            ' without calling Decrypt.
            Dim objSecurity = New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
            Dim _V3AUTHPASS As String = ProbeHash("SnmpV3AuthPassword").ToString()
            Dim _V3ENCPASS As String = ProbeHash("SnmpV3EncryptPassword").ToString()
            Me.txtSNMPV3AuthPassword.Text = If((_V3AUTHPASS.Length > 0), objSecurity.Decrypt(_V3AUTHPASS), String.Empty)
            Me.txtSNMPV3EncPassword.Text = If((_V3ENCPASS.Length > 0), objSecurity.Decrypt(_V3ENCPASS), String.Empty)

            'SNMP v3 combobox entries
            Dim intSNMPv3AuthMethod As Integer = 0
            Integer.TryParse(ProbeHash("SnmpV3AuthMethod").ToString(), intSNMPv3AuthMethod)
            ' When TryParse fails it leaves 0, so unparsable, zero and negative values all select
            ' index 0. A value past the last item throws and ends in the outer catch.
            Me.cbxSNMPV3AuthMethod.SelectedIndex = If(intSNMPv3AuthMethod <= 0, 0, intSNMPv3AuthMethod)
            Dim intSNMPv3EncMethod As Integer = 0
            Integer.TryParse(ProbeHash("SnmpV3EncryptMethod").ToString(), intSNMPv3EncMethod)
            Me.cbxSNMPV3EncMethod.SelectedIndex = If(intSNMPv3EncMethod <= 0, 0, intSNMPv3EncMethod)

            'Probe Scanning
            Dim intScanFreq As Integer = 0
            Integer.TryParse(ProbeHash("ScanFrequency").ToString(), intScanFreq)
            Dim intSelectScanFreq As Integer = 0
            ' Maps the stored value to a combo index by ranges. For example, 90 falls in 60 To 239
            ' and selects index 5, and 1440 or more selects index 1. Values below 5, or unparsable
            ' values, keep index 0.
            Select Case intScanFreq
                Case Is >= 1440 : intSelectScanFreq = 1
                Case 720 To 1439 : intSelectScanFreq = 2
                Case 360 To 719 : intSelectScanFreq = 3
                Case 240 To 359 : intSelectScanFreq = 4
                Case 60 To 239 : intSelectScanFreq = 5
                Case 30 To 59 : intSelectScanFreq = 6
                Case 15 To 29 : intSelectScanFreq = 7
                Case 5 To 14 : intSelectScanFreq = 8
            End Select
            Me.cbxProbeScanFrequency.SelectedIndex = intSelectScanFreq
            ' When the stored value is empty, the control keeps whatever value it already had.
            If (ProbeHash("PingTimeout").ToString().Length > 0) Then
                Me.nudProbePingTimeout.Text = ProbeHash("PingTimeout").ToString()
            End If

            If (ProbeHash("PortScanTimeout").ToString().Length > 0) Then
                Me.nudProbePortScanTimeout.Text = ProbeHash("PortScanTimeout").ToString()
            End If

            'Handle the scan window
            If (ProbeHash("ScanWindow").ToString().Length > 0) Then
                ' The stored format is "enabled|start|stop". For example, "1|08:00 PM|06:00 AM"
                ' checks the box and sets both pickers to those times on today's date. A value
                ' with any other number of parts leaves all three controls unchanged.
                Dim _scanWindowText As String() = ProbeHash("ScanWindow").ToString().Split("|"c)
                If _scanWindowText.Length = 3 Then
                    Me.chkProbeScanWindowEnabled.Checked = _scanWindowText(0) = "1"
                    Me.dtpProbeScanWindowStart.Value = DateTime.Parse(DateTime.Now.ToString("yyyy-MM-dd ") & _scanWindowText(1))
                    Me.dtpProbeScanWindowStop.Value = DateTime.Parse(DateTime.Now.ToString("yyyy-MM-dd ") & _scanWindowText(2))
                End If
            Else
                Me.chkProbeScanWindowEnabled.Checked = False
                ' With no stored window, the window is disabled and both ends are set to midnight
                ' today.
                Me.dtpProbeScanWindowStart.Value = DateTime.Parse(DateTime.Now.ToString("yyyy-MM-dd ") & "12:00 AM")
                Me.dtpProbeScanWindowStop.Value = DateTime.Parse(DateTime.Now.ToString("yyyy-MM-dd ") & "12:00 AM")
            End If

            'Clear and then add all the subnets
            Me.lstSubnets.Items.Clear()

            If (ProbeHash("Subnets").ToString().Length > 0) Then
                Dim _sub As String = ProbeHash("Subnets").ToString()
                ' Entries are separated by "|". Appending one to a single entry only adds an empty
                ' piece, which the loop skips.
                If (Not (_sub.Contains("|"))) Then
                    _sub &= "|"
                End If
                For Each s As String In _sub.Split("|"c)
                    If (s.Length > 0 AndAlso s.Contains(",")) Then
                        Me.lstSubnets.Items.Add(s.Split(","c)(0)).SubItems.Add(s.Split(","c)(1))
                    End If
                Next
                _sub = Nothing
            End If

            'Populate the extra data fields, but only once.
            If (Me.pnlExtraProbeData.Controls.Count = 0) Then

                Me.pnlExtraProbeData.Controls.Clear()
                Dim _uccdfProbe As New ucExtraDataFields(Me.m_intComputerID, 4)
                With _uccdfProbe
                    .Dock = DockStyle.Fill
                    Me.pnlExtraProbeData.Controls.Add(_uccdfProbe)
                End With
                _uccdfProbe = Nothing
            End If

            'Handle when the selected item has changed in the syslog log listview
            AddHandler Me.llvSyslogLog.SelectItemChanged, AddressOf llvSyslogLog_SelectItemChanged
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillProbeDisplay'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub FillProbeEventsTab()
        Try
            'Start out with an empty ListView - reset sorting, columns, items, etc.
            lstProbeEvents.Items.Clear()
            'Prepare the ListView for the probe events
            Dim _itmEvent As ListViewItem = Nothing
            ' The state returned here must be handed back to FinishListView once the rows are in.
            Dim _state As modListView.ListViewState = modListView.PrepareListView(lstProbeEvents)
            'Build the SQL query before running -- if there are rows, iterate through and add the events as items
            Dim _sql As String = "SELECT * FROM probe_events WHERE ProbeId = " & m_intComputerID
            ' The date filter is optional. BETWEEN includes both ends, compared at second
            ' precision using the yyyy-MM-dd HH:mm:ss text.
            If (chkProbeEventsFilterDateRange.Checked) Then
                _sql &= " AND EventTime BETWEEN '" & dtpProbeEventsDateFrom.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' AND '" & dtpProbeEventsDateTo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'"
            End If
            ' Rows are ordered newest first and capped by the numeric control, so a value of 100
            ' shows the 100 most recent events. Convert.ToInt32 rounds any fractional value.
            _sql &= " ORDER BY EventTime DESC LIMIT " & Convert.ToInt32(nudProbeEventsShowLast.Value).ToString()
            Dim _dsProbeEvents As DataSet = objDB.ExecuteDataTable(_sql)
            If (Not _dsProbeEvents Is Nothing AndAlso _dsProbeEvents.Tables(0).Rows.Count > 0) Then
                For Each _dr As DataRow In _dsProbeEvents.Tables(0).Rows
                    ' The item's own text, column 0, stays empty; the level name goes into the
                    ' second column. A level other than 1 to 4 adds no level cell, so the message
                    ' lands in the second column.
                    _itmEvent = New ListViewItem()
                    ' With this set to False, the item's BackColor colours only column 0. The list
                    ' then shows a narrow coloured marker rather than a coloured row.
                    _itmEvent.UseItemStyleForSubItems = False
                    Select Case _dr("EventLevel").ToString()
                        Case "1"
                            _itmEvent.SubItems.Add("Normal")
                            _itmEvent.BackColor = Color.LightGray
                        Case "2"
                            _itmEvent.SubItems.Add("Significant")
                            _itmEvent.BackColor = Color.LightGreen
                        Case "3"
                            _itmEvent.SubItems.Add("Critical")
                            _itmEvent.BackColor = Color.CornflowerBlue
                        Case "4"
                            _itmEvent.SubItems.Add("Error")
                            _itmEvent.BackColor = Color.Red
                    End Select
                    _itmEvent.SubItems.Add(_dr("EventMessage").ToString())
                    _itmEvent.SubItems.Add(_dr("EventTime").ToString())
                    lstProbeEvents.Items.Add(_itmEvent)
                Next
            End If
            'Finished filling the list, now call FinishListView so that the ListView is properly restored
            modListView.FinishListView(_state, True)
            ' The width is set after FinishListView so that the marker column stays 20 pixels
            ' wide, whatever FinishListView did to the columns.
            lstProbeEvents.Columns(0).Width = 20
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillProbeEventsTab'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub FillProbeCommandsTab()
        Try
            'Start out with an empty ListView - reset sorting, columns, items, etc.
            lstProbeCommands.Items.Clear()
            txtProbeCommandDesc.Text = String.Empty
            'Prepare the current list of commands
            Dim _state As modListView.ListViewState = modListView.PrepareListView(lstProbeCommands)
            Dim _itmEvent As ListViewItem = Nothing
            'Build the SQL query before running -- if there are rows, iterate through and add the commands as items
            Dim _sql As String = "SELECT A.*, B.Name AS CommandName FROM probecommands A LEFT JOIN proberemotecommands B ON A.Command = B.ID WHERE A.ProbeId = " & m_intComputerID & " ORDER BY A.DateUpdated DESC LIMIT 400"
            Dim _dsProbeCommands As DataSet = objDB.ExecuteDataTable(_sql)
            If (Not _dsProbeCommands Is Nothing AndAlso _dsProbeCommands.Tables(0).Rows.Count > 0) Then
                For Each _dr As DataRow In _dsProbeCommands.Tables(0).Rows
                    _itmEvent = New ListViewItem(_dr("CommandName").ToString())
                    ' Statuses -1 to 5 each pick an image. Any other status, or none (NULL),
                    ' leaves the item without one.
                    If Not _dr.IsNull("Status") Then
                        Select Case CType(_dr("Status"), Integer)
                            Case -1, 0, 1 : _itmEvent.ImageIndex = 37
                            Case 2, 3 : _itmEvent.ImageIndex = 36
                            Case 4 : _itmEvent.ImageIndex = 34
                            Case 5 : _itmEvent.ImageIndex = 35
                        End Select
                    End If
                    If _dr.IsNull("Status") Then
                        _itmEvent.SubItems.Add("")
                    Else
                        ' A status value with no matching ProbeCommandStatus member makes
                        ' Enum.GetName return Nothing.
                        _itmEvent.SubItems.Add(StringUtilities.InsertSpacesBeforeCapitals(System.Enum.GetName(GetType(ProbeConstants.ProbeCommandStatus), _dr("Status"))))
                    End If
                    _itmEvent.SubItems.Add(_dr("Parameters").ToString())
                    _itmEvent.SubItems.Add(_dr("Output").ToString())
                    _itmEvent.SubItems.Add(_dr("DateUpdated").ToString())
                    _itmEvent.SubItems.Add(_dr("FastTalk").ToString())
                    ' The Tag keeps the CmdId of the row, since the visible columns do not include
                    ' it.
                    _itmEvent.Tag = _dr("CmdId").ToString()
                    lstProbeCommands.Items.Add(_itmEvent)
                Next
            End If
            'Finished filling the list, now call FinishListView so that the ListView is properly restored
            modListView.FinishListView(_state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillProbeCommandsTab'.  Message: " & ex.Message)
        End Try
    End Sub

#Region "SNMP Traps"
    Private Sub FillProbeSNMPTrapsReceivedTab()
        Try
            Me.lstSNMPTrapsReceived.Items.Clear()
            'Prepare the ListView for the received SNMP traps
            Dim _state As modListView.ListViewState = modListView.PrepareListView(Me.lstSNMPTrapsReceived)
            'Build the SQL query before running -- if there are rows, iterate through and add the traps as items
            Dim _li As ListViewItem = Nothing
            Dim _sql As String = "SELECT * FROM probe_receivedsnmptraps WHERE ProbeId = " & m_intComputerID
            If (Me.chkSNMPTrapsReceivedFilterDateRange.Checked) Then
                _sql &= " AND RecTime BETWEEN '" & dtpSNMPTrapsReceivedDateFrom.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' AND '" & dtpSNMPTrapsReceivedDateTo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'"
            End If
            _sql &= " ORDER BY RecTime DESC LIMIT " & Convert.ToInt32(Me.nudSNMPTrapsReceivedShowLast.Value).ToString()
            Dim _dsTraps As DataSet = objDB.ExecuteDataTable(_sql)
            If (Not _dsTraps Is Nothing AndAlso _dsTraps.Tables(0).Rows.Count > 0) Then
                Dim _index As Integer = 0 'Tagged next to the item in order to correspond to the proper definition in $_dsTraps.Tables(0).Rows[index]
                For Each _dr As DataRow In _dsTraps.Tables(0).Rows
                    ' The counter is incremented before use, so the tag is always one more than
                    ' the row's index: the first row, Rows(0), is tagged "1".
                    _index += 1
                    _li = New ListViewItem(_dr("IPAddress").ToString())
                    _li.SubItems.Add(_dr("Oid").ToString())
                    _li.SubItems.Add(_dr("TrapOid").ToString())
                    _li.SubItems.Add(_dr("TrapValue").ToString())
                    _li.SubItems.Add(_dr("RecTime").ToString())
                    _li.SubItems.Add(_dr("SnmpVersion").ToString())
                    _li.Tag = _index.ToString()
                    Me.lstSNMPTrapsReceived.Items.Add(_li)
                Next
            End If
            'Finished filling the list, now call FinishListView so that the ListView is properly restored
            modListView.FinishListView(_state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillProbeSNMPTrapsTab'.  Message: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Syslog Traps"
    Private Sub FillSyslogTraps()
        Try
            Me.lstSyslogTraps.Items.Clear()
            Me.lstSyslogTraps.BeginUpdate()

            ' The query text is stored on objDB.SQLString and then passed back into
            ' ExecuteDataTable.
            objDB.SQLString = "SELECT A.TrapID,A.Name,A.IpAddress,A.Facility,A.Severity,A.Comparor,A.Result,A.AlertMessage,B.Name AS AlertTemplateName,A.EvaluationOrder" & _
                     " FROM syslogtraps A LEFT JOIN alerttemplate B ON A.AlertActionID = B.AlertActionID WHERE A.ComputerID=" & Me.m_intComputerID & " ORDER BY A.Name"

            Dim _dsSyslogTraps As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
            If (Not _dsSyslogTraps Is Nothing AndAlso _dsSyslogTraps.Tables(0).Rows.Count > 0) Then
                For Each dr As DataRow In _dsSyslogTraps.Tables(0).Rows
                    ' The fields below are read by position, so they follow the order of the
                    ' SELECT list: 0 TrapID, 1 Name, 2 IpAddress, 3 Facility, 4 Severity, 5
                    ' Comparor, 6 Result, 7 AlertMessage, 8 AlertTemplateName, 9 EvaluationOrder.
                    ' Reordering that list changes every column.
                    Dim li As ListViewItem = Me.lstSyslogTraps.Items.Add(dr(1).ToString())
                    li.Tag = dr(0)
                    li.SubItems.Add(dr(2).ToString())
                    ' A stored -1 for facility or severity is shown as "Any".
                    If dr(3).ToString() = "-1" Then
                        li.SubItems.Add("Any")
                    Else
                        li.SubItems.Add(dr(3).ToString())
                    End If
                    If dr(4).ToString() = "-1" Then
                        li.SubItems.Add("Any")
                    Else
                        li.SubItems.Add(dr(4).ToString())
                    End If
                    ' The comparor name is shown only when a Result exists. With an empty Result,
                    ' Comparor is never cast, so an empty value there does not throw.
                    li.SubItems.Add(If(dr(6).ToString().Length = 0, "",
                                        StringUtilities.InsertSpacesBeforeCapitals(System.Enum.GetName(GetType(modEnums.Comparors), CType(dr(5), Integer)))))
                    li.SubItems.Add(dr(6).ToString())
                    ' Fields 8 and 7 are swapped on purpose, so the alert template column comes
                    ' before the alert message column.
                    li.SubItems.Add(dr(8).ToString())
                    li.SubItems.Add(dr(7).ToString())
                    li.SubItems.Add(dr(9).ToString())

                    li = Nothing
                Next
                _dsSyslogTraps.Dispose()
            End If
            _dsSyslogTraps = Nothing


            setColumnWidth(Me.lstSyslogTraps, 350)
            Me.lstSyslogTraps.EndUpdate()

            ' A new context menu is built on every fill. All four items share TrapCommands as
            ' their click handler.
            Me.lstSyslogTraps.ContextMenu = New ContextMenu()
            Dim mitem As New MenuItem("Add Trap", AddressOf TrapCommands)
            Me.lstSyslogTraps.ContextMenu.MenuItems.Add(mitem)
            mitem = New MenuItem("Edit Trap", AddressOf TrapCommands)
            Me.lstSyslogTraps.ContextMenu.MenuItems.Add(mitem)
            mitem = New MenuItem("Delete Trap", AddressOf TrapCommands)
            Me.lstSyslogTraps.ContextMenu.MenuItems.Add(mitem)
            mitem = New MenuItem("Refresh", AddressOf TrapCommands)
            Me.lstSyslogTraps.ContextMenu.MenuItems.Add(mitem)

        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillSyslogTraps'.  Message: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Syslog Viewer"
    Friend Sub FillSyslogLogs()
        Try
            With Me.llvSyslogLog
                ' Selects Syslog rows for this computer generated after midnight at the start of
                ' yesterday, since CurDate minus one day is yesterday's date.
                .SQLWhere = ("EventLogs.LogName='Syslog' and EventLogs.ComputerID=" & Me.m_intComputerID & " and EventLogs.Timegen>Date_Add(CurDate(),Interval -1 day) ")
                .SettingsName = "SyslogEventLog"

                ' A SQLBody longer than 2 characters means an earlier call already configured the
                ' control. A later call then only updates SQLWhere and SettingsName and returns,
                ' without refreshing the list.
                If (Me.llvSyslogLog Is Nothing OrElse .SQLBody.Length > 2) Then
                    Return
                End If

                .m_objdb = objdbfrm
                ' The list is split on ",", which would cut the ELT and IFNULL argument lists.
                ' That is why those arguments are separated by ";;" in this string.
                .FieldList = New ArrayList("EventLogs.LogName as `Log Name`,ELT(EventLogs.EventType;;'Error';;'Information';;'Warning';;'Security Denied';;'Security Granted') as `Log Event Type`,EventLogs.Source as `Log Source`,EventLogs.TimeGen as `Log Time Generated`,EventLogs.Message as `Log Message`,EventLogs.EventID  as `Log EventID`,IFNULL(h_EventLogs.Times;;0) as `Log Times Occurred`".Split(","c))
                .ColumnList = New ArrayList("Log Name,Log Source,Log EventID,Log Time Generated,Log Message".Split(","c))
                ' The trailing comma makes the split return "EventLogs.EventType" followed by an
                ' empty entry.
                .HiddenList = New ArrayList("EventLogs.EventType,".Split(","c))
                .SQLBody = "From EventLogs LEFT Join h_EventLogs on h_EventLogs.ComputerID=EventLogs.ComputerID and  h_EventLogs.EventID=EventLogs.EventID" &
                    " and  h_EventLogs.Source=EventLogs.Source  and  h_EventLogs.LogName=EventLogs.LogName "
                .IDColumn = "EventLogs.ComputerID"
                .SortField = "Log Time Generated"
                .GroupField = ""
                .SortOrder = 0
                .FormatControl = "Log EvertID,A,,,0,,0,,|Log Event Type,A,,,2,,0,,"
                .FilterControl = "Log Times Occurred,0,0,,1|"
                .ImageList = objfrmmain.imgListNav
                .IconControl = "129|EventType|1,1,128|1,3,127|1,4,128|"
                ' The control calls PrepareSubItem back as it builds each list row.
                .PrepareListItemHandler = New EvvaLin.Interfaces.ILabListView.PrepareSubItem(AddressOf PrepareSubItem)
                Dim _arguments As New modCommands.EvvaLinListArguments()
                .ListTag = _arguments
                ' RefreshList runs the query assembled from the field list, the body and the where
                ' clause set above.
                .RefreshList()
            End With
        Catch ex As Exception
            LogEvent(("Error at 'frmOutput.vb -> FillSyslogLogs'.  Message: " & ex.Message))
        End Try
    End Sub
#End Region

#End Region

End Class
