' Loads one network device, keyed by m_DeviceID, into the form's controls. LoadData runs a single
' joined query for the device together with its location, client, probe computer, SNMP system info
' and ping results. It then branches on whether a probe computer is attached. With a probe it
' fills the SNMP v3, system info, ping, uptime, collection template and monitor menu controls;
' without one it hides the probe-only controls. Afterwards it rebuilds the extra-data panel,
' reloads whichever optional tabs are present and lists the access passwords for the device's
' client or location. A separate block removes the custom data tab when no table named
' "probecustom..." holds rows for the device. Each block logs its exceptions instead of raising
' them, so a failure part-way leaves the controls filled up to that point.
Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Besides filling controls, this sets m_LocationID, m_intComputerID, m_DeviceType,
    ''' m_DeviceName and possibly m_bFastTalk. intClientID, intLocationID and currentPasswordId stay
    ''' 0 when no device row is found, and the password query and selection further down then run
    ''' with those zeros.
    ''' </summary>
    Public Sub LoadData()
        Dim intClientID As Integer, intLocationID As Integer
        Dim currentPasswordId As Integer

        Try
            ' Disposes every panel child except txtDesc, which is refilled below. The loop walks
            ' from the last index down so that disposing a child, which detaches it from the
            ' panel, does not shift indexes still to be visited.
            For ctlIndex As Integer = pnlExtraProbeData.Controls.Count - 1 To 0 Step -1
                If pnlExtraProbeData.Controls(ctlIndex) IsNot txtDesc Then pnlExtraProbeData.Controls(ctlIndex).Dispose()
            Next
            ' Clears whatever is left, including txtDesc, from the panel; txtDesc itself is
            ' detached but not disposed.
            pnlExtraProbeData.Controls.Clear()

            ' The LEFT JOINs return the device row even without a location, probe, system-info or
            ' ping row; the missing columns then come back as DBNull. MacCompany takes the MAC's
            ' first 8 characters, e.g. "00-1A-2B", strips the dashes to "001A2B" and converts from
            ' hex to 6699 to look up mactable. Several reads below use ordinal positions (2 to 18,
            ' 26 and 27), so the leading column order must not change.
            objDB.SQLString = "SELECT A.DeviceID, A.LocationID, A.IPAddress, A.Name, A.Description, A.OpenPorts, A.SNMP, A.SNMPComm, A.Identity, A.NETBIOS, A.DeviceType, A.LastDate, A.MAC, A.LastContact, A.LastInventory, A.OS, A.Dynamic, A.Interfaces, A.MonitorInterface, A.uptime, A.datain, A.dataout, A.Status, A.ContactID, A.AlertAction, A.AlertMessage, A.ComputerID, A.Alert, A.Assetdate, A.Sync, A.SnmpV3User, A.SnmpVersions, A.SnmpV3AuthPassword, A.SnmpV3AuthMethod, A.AccessPasswordId,A.SnmpV3EncryptPassword, A.SnmpV3EncryptMethod, A.CollectionTemplate,A.ModelName,A.ManufacturerName, (SELECT Company FROM mactable WHERE ID = CONVERT( CONV( REPLACE( LEFT( A.MAC , 8 ) , '-', '' ) , 16, 10 ) ,SIGNED ) LIMIT 1) AS MacCompany, B.ClientID, B.Name AS LocationName, C.Name AS ComputerName, D.Name AS ClientName, E.SysName, E.SysLocation, E.SysDescr, E.SysContact, E.SysObjectId, E.SysServices, E.SysUpTime, E.LastUpdate AS SysLastUpdate, F.PingAttempts, F.PingSuccesses, F.PingLatency, F.LatencyLast as PingLatencyLast, F.LatencyLastTen AS PingLatencyLastTen, F.LastUpdate AS PingLastUpdate, A.CommunitySet FROM ((networkdevices A LEFT JOIN locations B ON B.locationid = A.locationid) LEFT JOIN computers C ON C.Computerid = A.Computerid) LEFT JOIN clients D ON D.ClientID = B.ClientID LEFT JOIN probeinternal_systeminfo E ON E.DeviceId = A.DeviceId left join probeinternal_pingresults F on F.DeviceId = A.DeviceId WHERE A.DeviceID = " & m_DeviceID

            Using dsData = objDB.ExecuteDataTable(objDB.SQLString)
                ' When the query returns nothing, the whole With block is skipped and the fields
                ' keep the values they held before the call.
                If (dsData IsNot Nothing AndAlso dsData.Tables(0).Rows.Count > 0) Then

                    With dsData.Tables(0).Rows(0)
                        ' These direct assignments need non-null values; a DBNull LocationID or
                        ' ComputerID throws and jumps to the logged catch, leaving the remaining
                        ' controls unfilled.
                        m_LocationID = .Item("LocationID")
                        m_intComputerID = .Item("ComputerID")
                        m_DeviceType = .Item("DeviceType")
                        m_DeviceName = .Item("Name").ToString & " (" & .Item("IPAddress").ToString & ")"

                        ' Text boxes on this form get a leading space before their value.
                        txtLocalAddress.Text = " " & .Item(2).ToString
                        txtName.Text = " " & .Item(3).ToString
                        txtDesc.Text = " " & .Item(4).ToString

                        ' CDate throws on a DBNull Assetdate, which ends this block through the
                        ' outer catch.
                        dtpAssetDate.Value = CDate(.Item("Assetdate"))

                        lstPorts.Items.Clear()
                        ' The port list's Tag carries the probe computer id.
                        lstPorts.Tag = m_intComputerID

                        ' OpenPorts is a colon-separated list of "port,protocol description"
                        ' entries, and ":" alone means no ports. For example "80,tcp http:443,tcp
                        ' https" gives rows 80 and 443 with sub-items "tcp"/"http" and
                        ' "tcp"/"https". A value of "None" or one starting with "Scanning" leaves
                        ' the list empty.
                        If .Item(5).ToString = ":" Then
                            lstPorts.Items.Add("None")
                        Else
                            If Not .Item(5).ToString = "None" And Not .Item(5).ToString.StartsWith("Scanning") Then
                                Dim tmpArr(), tmpArr2() As String
                                tmpArr = .Item(5).ToString.Split(":")
                                For Each tmpStr As String In tmpArr
                                    ' Entries without a comma, such as the empty pieces around a
                                    ' leading or trailing colon, are skipped.
                                    If tmpStr.IndexOf(",") > -1 Then
                                        tmpArr2 = tmpStr.Split(",")

                                        Try
                                            ' The row is added before its sub-items. If the part
                                            ' after the comma has no space, Substring gets -1 and
                                            ' throws, and the empty Catch leaves that row with
                                            ' only its first column.
                                            With lstPorts.Items.Add(tmpArr2(0))
                                                ' Each port row's Tag holds the device IP address,
                                                ' column 2.
                                                .Tag = dsData.Tables(0).Rows(0).Item(2).ToString
                                                .SubItems.Add(tmpArr2(1).Substring(0, tmpArr2(1).IndexOf(" "c)))
                                                .SubItems.Add(tmpArr2(1).Substring(tmpArr2(1).IndexOf(" "c) + 1))
                                            End With
                                        Catch
                                        End Try
                                    End If
                                Next

                                setColumnWidth(lstPorts, 350)
                            End If
                        End If

                        ' Sync, SNMP and Dynamic are 0/1 flags; any value other than 1 unchecks
                        ' the box, and CInt throws on DBNull.
                        If CInt(.Item("Sync")) = 1 Then
                            chkSync.Checked = True
                        Else
                            chkSync.Checked = False
                        End If

                        If CInt(.Item(6)) = 1 Then
                            chkSNMP.Checked = True
                        Else
                            chkSNMP.Checked = False
                        End If
                        txtSNMPComm.Text = " " & .Item(7).ToString
                        ' CommunitySet is read by name because it is the last column in the query.
                        txtSNMPCommSet.Text = " " & .Item("CommunitySet").ToString

                        txtNETBIOS.Text = " " & .Item(9).ToString

                        ' The push button is only shown here and is never hidden by this method,
                        ' so once shown it stays visible on a later reload.
                        If txtNETBIOS.Text.Trim <> "None" And txtNETBIOS.Text.Trim.Length > 0 Then
                            btnPush.Visible = True
                        End If

                        Try
                            ' DeviceType is used directly as the list index. An out-of-range value
                            ' throws, and the Catch falls back to the first entry when the list
                            ' has any.
                            cbxType.SelectedIndex = .Item(10)
                        Catch
                            If cbxType.Items.Count > 0 Then
                                cbxType.SelectedIndex = 0
                            End If
                        End Try

                        ' This runs after the type selection so that cbxType.Text already shows
                        ' the chosen type; in QA mode the title is left unchanged.
                        If Not CBool(objConfig.Prop("QAMode", "False")) Then Me.Text = cbxType.Text & " - " & .Item("Name").ToString & " (" & .Item("IPAddress").ToString & ") " & m_DeviceID

                        SetUpTime(.Item("uptime"), .Item("datain"), .Item("dataout"), .Item("Status"))

                        ' Status 0 means offline and any other value online. Without a probe, the
                        ' text and colour are overwritten further down.
                        If CInt(.Item("Status")) = 0 Then
                            txtStatus.Text = "Offline"
                            txtStatus.BackColor = Color.Red
                        Else
                            txtStatus.Text = " Online"
                            txtStatus.BackColor = Color.Green
                        End If

                        txtMAC.Text = " " & .Item(12).ToString
                        ' A stored manufacturer name longer than one character wins over the
                        ' MAC-prefix lookup.
                        If .Item("ManufacturerName").ToString.Length > 1 Then
                            txtMACCompany.Text = " " & .Item("ManufacturerName").ToString
                        Else
                            txtMACCompany.Text = " " & .Item("MacCompany").ToString
                        End If
                        TextBoxModel.Text = " " & .Item("ModelName").ToString

                        Try
                            txtLastContact.Text = " " & .Item(13).ToString
                            txtLastInventory.Text = " " & .Item(14).ToString
                        Catch
                        End Try

                        ' For devices without a probe, this is replaced by the Identity column
                        ' further down.
                        txtOS.Text = " " & .Item(15).ToString

                        If CInt(.Item(16)) = 1 Then
                            chkDynamic.Checked = True
                        Else
                            chkDynamic.Checked = False
                        End If

                        txtInterfaces.Text = " " & .Item(17).ToString
                        Try
                            'populate monitor interface combobox
                            cbxMonitorInterface.Items.Clear()

                            ' The Interfaces string is converted implicitly to the loop's upper
                            ' bound. "4" yields items "0" to "4" (five items), and an empty value
                            ' yields just "0". A non-numeric value throws and leaves the combo box
                            ' empty.
                            For I As Integer = 0 To If(.Item(17).ToString.Length > 0, .Item(17).ToString, "0")
                                cbxMonitorInterface.Items.Add(CStr(I))
                            Next
                        Catch
                        End Try

                        Try
                            ' MonitorInterface is 1-based against the list. With items "0" to "4",
                            ' a stored 3 selects index 2 (shown as "2"), and a stored 0 gives
                            ' index -1 and clears the selection. A stored 6 exceeds the count of 5
                            ' and is put in as free text.
                            If CInt(.Item(18)) > cbxMonitorInterface.Items.Count Then
                                cbxMonitorInterface.Text = .Item(18)
                            Else
                                cbxMonitorInterface.SelectedIndex = CInt(.Item(18)) - 1
                            End If
                        Catch ex As Exception
                            LogEvent("Error setting Monitor Interface control - db value:" & .Item(18).ToString)
                        End Try

                        'reset visibility options for probe-related stuff
                        gbMainSystemInfo.Visible = False
                        ' These probe-data groups start hidden on every load and are shown only
                        ' when the probe branch finds data for them.
                        lblSystemInfoSpacer.Visible = False

                        gbMainPingResults.Visible = False
                        lblPingResultsSpacer.Visible = False

                        ' A ComputerID above 0 means a probe computer monitors this device; zero
                        ' or a negative value takes the inventory-only branch.
                        If m_intComputerID > 0 Then
                            'probe exists
                            AlertTemplateSelector.AlertTemplateID = .Item("AlertAction")
                            txtAlertMessage.Text = " " & .Item("AlertMessage").ToString

                            txtProbe.Text = " " & .Item("ComputerName").ToString
                            ' The probe text box's Tag holds the ComputerID (column 26), and the
                            ' Alert flag is column 27.
                            txtProbe.Tag = .Item(26).ToString()

                            SetCheckBox(chkSendAlert, CInt(.Item(27)))

                            'set vars for Comboboxes to avoid duplicate Data Reads
                            Dim intSnmpVersions, intSnmpV3AuthMethod, intSnmpV3EncMethod As Integer
                            Dim strSnmpV3AuthPassword, strSnmpV3EncryptPassword As String

                            'v3 snmp settings here
                            txtSnmpV3Username.Text = .Item("SnmpV3User").ToString
                            intSnmpVersions = .Item("SnmpVersions")
                            ' SnmpVersions is a bit set in which the highest bit wins. 6 (bits 4
                            ' and 2) selects v3 at index 2, 2 selects v2c, and 1 or 0 selects
                            ' index 0. Only v3 enables the v3 credential controls.
                            If (CInt(.Item("SnmpVersions")) And 4) <> 0 Then
                                'snmp v3 enabled
                                cbxSnmpVersions.SelectedIndex = 2
                                EnableV3Controls(True)
                            ElseIf (CInt(.Item("SnmpVersions")) And 2) <> 0 Then
                                'snmp v2c enabled
                                cbxSnmpVersions.SelectedIndex = 1
                                EnableV3Controls(False)
                            Else
                                'neither snmp v3 or v2c
                                cbxSnmpVersions.SelectedIndex = 0
                                EnableV3Controls(False)
                            End If

                            Dim AuthSec As New EvvaLinSecurity("<license-message>")

                            strSnmpV3AuthPassword = .Item("SnmpV3AuthPassword").ToString
                            strSnmpV3EncryptPassword = .Item("SnmpV3EncryptPassword").ToString

                            If strSnmpV3AuthPassword.Length > 0 Then
                                Try
                                    txtSnmpV3AuthPassword.Text = strSnmpV3AuthPassword
                                Catch ex As Exception
                                    txtSnmpV3AuthPassword.Text = strSnmpV3AuthPassword
                                End Try
                            Else
                                txtSnmpV3AuthPassword.Text = ""
                            End If
                            If strSnmpV3EncryptPassword.Length > 0 Then
                                Try
                                    txtSnmpV3EncPassword.Text = strSnmpV3EncryptPassword
                                Catch ex As Exception
                                    txtSnmpV3EncPassword.Text = strSnmpV3EncryptPassword
                                End Try
                            Else
                                txtSnmpV3EncPassword.Text = ""
                            End If

                            'snmpv3 authentication enum starts at 1
                            intSnmpV3AuthMethod = CInt(.Item("SnmpV3AuthMethod")) - 1

                            'snmpv3 encryption enum starts at 1
                            intSnmpV3EncMethod = CInt(.Item("SnmpV3EncryptMethod")) - 1

                            'authentication method selection
                            If (intSnmpV3AuthMethod >= 0) AndAlso (intSnmpV3AuthMethod < 2) Then
                                'in valid range
                                cbxSnmpV3AuthMethod.SelectedIndex = intSnmpV3AuthMethod
                            Else
                                'default to MD5
                                cbxSnmpV3AuthMethod.SelectedIndex = 0
                            End If

                            ' Stored encryption methods 1 to 3 map to indexes 0 to 2; 0 or
                            ' anything above 3 falls back to index 0. The authentication check
                            ' above accepts only 1 and 2 in the same way.
                            If (intSnmpV3EncMethod >= 0) AndAlso (intSnmpV3EncMethod < 3) Then
                                'in valid range
                                cbxSnmpV3EncMethod.SelectedIndex = intSnmpV3EncMethod
                            Else
                                'default to DES
                                cbxSnmpV3EncMethod.SelectedIndex = 0
                            End If

                            'Add the System Information fields
                            If .Item("SysLastUpdate").ToString.Length > 0 Then
                                ' The system info group is shown only when the probe has reported
                                ' system info, detected by a non-empty SysLastUpdate.
                                gbMainSystemInfo.Visible = True
                                lblSystemInfoSpacer.Visible = True
                                txtSysName.Text = .Item("SysName").ToString
                                txtSysLocation.Text = .Item("SysLocation").ToString
                                txtSysDescription.Text = .Item("SysDescr").ToString
                                txtSysContact.Text = .Item("SysContact").ToString
                                txtSysObjectID.Text = .Item("SysObjectId").ToString
                                ' An empty SysServices shows blank; otherwise the number is
                                ' converted to text by GetSystemServicesString.
                                txtSysServices.Text = If(.Item("SysServices").ToString.Length > 0, GetSystemServicesString(CInt(.Item("SysServices"))), String.Empty)
                                txtSysLastContact.Text = .Item("SysLastUpdate").ToString
                            End If

                            ' The ping group is shown only when a ping result row exists with a
                            ' last-update time.
                            If .Item("PingLastUpdate").ToString.Length > 0 Then
                                gbMainPingResults.Visible = True
                                lblPingResultsSpacer.Visible = True
                                txtPingAttempts.Text = .Item("PingAttempts").ToString
                                txtPingSuccesses.Text = .Item("PingSuccesses").ToString
                                ' Latencies are shown with two decimals, e.g. 12.3456 becomes
                                ' "12.35" with the current culture's separators, and empty values
                                ' stay blank.
                                txtPingLatency.Text = If(.Item("PingLatency").ToString.Length <= 0, "", CDbl(.Item("PingLatency")).ToString("N2"))
                                txtPingLatencyLast.Text = If(.Item("PingLatencyLast").ToString.Length <= 0, "", CDbl(.Item("PingLatencyLast")).ToString("N2"))
                                txtPingLatencyLastTen.Text = If(.Item("PingLatencyLastTen").ToString.Length <= 0, "", CDbl(.Item("PingLatencyLastTen")).ToString("N2"))
                                txtPingLastUpdate.Text = .Item("PingLastUpdate").ToString
                            End If

                            'FastTalk
                            Dim dsData2 As DataSet
                            ' Reads the probe's own configuration row. When there is no row,
                            ' m_bFastTalk keeps its previous value.
                            dsData2 = objDB.ExecuteDataTable("SELECT * FROM probeconfig WHERE ProbeId = '" & CStr(m_intComputerID) & "'")
                            If dsData2.Tables(0).Rows.Count > 0 Then
                                Dim intStatusFlags As Integer
                                intStatusFlags = CInt(dsData2.Tables(0).Rows(0).Item("StatusFlags"))
                                ' Bit 1 of StatusFlags turns FastTalk on; e.g. 5 And 1 = 1 gives
                                ' True, while 4 gives False.
                                m_bFastTalk = ((intStatusFlags And 1) = 1)
                            End If

                            'set uptime
                            txtSysUpTime.Text = ""

                            'total seconds
                            Dim TotalSeconds As Double = If(.Item("SysUpTime").ToString.Length > 0, Math.Floor(CDbl(.Item("SysUpTime")) / 100), 0)

                            'the math based equations, one day at a time.
                            If (TotalSeconds >= 24 * 60 * 60) Then
                                ' SysUpTime is divided by 100 and treated as hundredths of a
                                ' second. For example, 9000000 gives 90000 s, which is "1 days, "
                                ' with 3600 left, then "1 hours, " with 0 left. Minutes are
                                ' skipped and the result is "1 days, 1 hours, 0 seconds".
                                txtSysUpTime.Text &= CInt(Math.Floor(TotalSeconds / (24 * 60 * 60))).ToString() & " days, "
                                TotalSeconds -= CInt(Math.Floor(TotalSeconds / (24 * 60 * 60))) * (24 * 60 * 60)
                            End If

                            'hours
                            If (TotalSeconds >= 60 * 60) Then
                                txtSysUpTime.Text &= CInt(Math.Floor(TotalSeconds / (60 * 60))).ToString() & " hours, "
                                TotalSeconds -= CInt(Math.Floor(TotalSeconds / (60 * 60))) * (60 * 60)
                            End If

                            'minutes
                            If (TotalSeconds >= 60) Then
                                txtSysUpTime.Text &= CInt(Math.Floor(TotalSeconds / 60)).ToString() & " minutes, "
                                TotalSeconds -= CInt(Math.Floor(TotalSeconds / 60)) * (60)
                            End If

                            'seconds
                            txtSysUpTime.Text &= TotalSeconds & " seconds"

                            'Fallback when no uptime is known
                            If .Item("SysUpTime").ToString.Length = 0 Then
                                ' An empty SysUpTime first builds "0 seconds" from the 0 default;
                                ' that text is replaced here.
                                txtSysUpTime.Text = "Unknown"
                            End If

                            'set up collection templates
                            Using dsTemplates As DataSet = objDB.ExecuteDataTable("SELECT Id, TemplateName FROM probecollectiontemplates ORDER BY TemplateName")
                                ' Two sentinel rows are added in front of the real templates. Both
                                ' are inserted at index 0, so "<Disable Collection>" (-1) ends up
                                ' first and "<Use Default Template(s)>" (0) second.
                                Dim DataRow = dsTemplates.Tables(0).NewRow

                                DataRow("Id") = 0
                                DataRow("TemplateName") = "<Use Default Template(s)>"

                                dsTemplates.Tables(0).Rows.InsertAt(DataRow, 0)

                                DataRow = dsTemplates.Tables(0).NewRow

                                DataRow("Id") = -1
                                DataRow("TemplateName") = "<Disable Collection>"

                                dsTemplates.Tables(0).Rows.InsertAt(DataRow, 0)

                                cbxCollectionTemplate.DataSource = dsTemplates.Tables(0)
                                ' Defaults to the "use default" row; the loop below moves the
                                ' selection only on a matching id.
                                cbxCollectionTemplate.SelectedValue = 0

                                For Each DataRow In dsTemplates.Tables(0).Rows
                                    ' Ids are compared as strings. A stored -1 or 0 matches the
                                    ' sentinel rows, and an empty or null CollectionTemplate keeps
                                    ' the default.
                                    If DataRow("Id").ToString() = .Item("CollectionTemplate").ToString() AndAlso .Item("CollectionTemplate").ToString.Length > 0 Then
                                        cbxCollectionTemplate.SelectedValue = DataRow("Id").ToString()
                                    End If
                                Next
                            End Using

                            'Monitors Tab CA 
                            If ListViewMonitors.ContextMenu Is Nothing Then ListViewMonitors.ContextMenu = New ContextMenu

                            ' Each menu item is added only when the user holds the permission for
                            ' this probe and no item with that name exists yet, so reloading does
                            ' not duplicate entries. Both items are routed to
                            ' modCommands.sendCommand.
                            If g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.AddMonitor, m_intComputerID) AndAlso Not ListViewMonitors.ContextMenu.MenuItems.ContainsKey("AddMonitorMenu") Then
                                ListViewMonitors.ContextMenu.MenuItems.Add(New MenuItem("Add New Monitor", AddressOf modCommands.sendCommand, Shortcut.None) With {.Name = "AddMonitorMenu"})
                            End If

                            If g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.DeleteMonitor, m_intComputerID) AndAlso Not ListViewMonitors.ContextMenu.MenuItems.ContainsKey("DeleteMonitorMenu") Then
                                ListViewMonitors.ContextMenu.MenuItems.Add(New MenuItem("Delete Monitor", AddressOf modCommands.sendCommand, Shortcut.None) With {.Name = "DeleteMonitorMenu"})
                            End If

                        Else
                            'probe doesn't exist yet
                            txtStatus.Text = " Inventory Only - Probe is not Running."
                            ' This overrides the online/offline status set earlier, because
                            ' without a probe nothing is monitoring the device.
                            txtStatus.BackColor = Color.LightBlue

                            lstPorts.ContextMenu = Nothing
                            ' Without a probe, the OS box shows the Identity column (8) instead of
                            ' the OS column.
                            txtOS.Text = " " & .Item(8).ToString

                            chkSendAlert.Visible = False
                            cbxMonitorInterface.Enabled = False
                            gbMainAdditionalAlertMessage.Visible = False
                            Button1.Visible = False
                            Button2.Visible = False
                            ListViewMonitors.Visible = False
                        End If


                        ' ClientID and LocationID come from the location join, so a device without
                        ' a location row throws here and skips the password setup below.
                        intClientID = .Item("ClientID")
                        intLocationID = .Item("LocationID")
                        txtClient.Tag = .Item("ClientID").ToString()
                        txtClient.Text = " " & .Item("ClientName").ToString
                        txtLocation.Tag = .Item("LocationID").ToString()
                        txtLocation.Text = " " & .Item("LocationName").ToString

                        ' The stored password id is selected only after the password list has been
                        ' built below.
                        currentPasswordId = .Item("AccessPasswordId")
                    End With
                End If
            End Using

            ' Clears the panel again so that only the new extra-data control is hosted.
            pnlExtraProbeData.Controls.Clear()

            Dim uc As New ucExtraDataFields(m_DeviceID, 5)
            uc.Dock = DockStyle.Fill
            pnlExtraProbeData.Controls.Add(uc)
            uc = Nothing

            ' Reserves 150 pixels of scroll range beyond the left panel's current height.
            pMainTabLeftSide.AutoScrollMinSize = New Size(pMainTabLeftSide.Width, pMainTabLeftSide.Height + 150)

            ' The optional tabs are loaded only while they are still part of the tab control.
            If tcNetDeviceTabs.TabPages.Contains(tpStorageDetails) Then
                LoadStorageDetailsTab()
            End If

            If tcNetDeviceTabs.TabPages.Contains(tpPrinterInfo) Then
                LoadPrinterSuppliesTab()
            End If

            If tcNetDeviceTabs.TabPages.Contains(tpSNMPCollectedData) Then
                LoadSNMPCollectedDataTab()
            End If

            ComboBoxAccessPassword.Items.Clear()

            ' The first entry, id 0, stands for "no password".
            Dim dataHolder As New SimpleDataHolder(0, "<- No Password ->")
            ComboBoxAccessPassword.Items.Add(dataHolder)

            ' Lists passwords belonging to either the device's client or its location. When no
            ' device row was found, both ids are 0.
            Dim passwordSql As String = String.Format("SELECT PasswordId,Title From Passwords WHERE ClientId={0} or LocationId={1}", intClientID, intLocationID)
            Using passwordData = objDB.ExecuteDataTable(passwordSql)
                If (passwordData IsNot Nothing AndAlso passwordData.Tables(0).Rows.Count > 0) Then
                    For Each passwordRow As DataRow In passwordData.Tables(0).Rows
                        dataHolder = New SimpleDataHolder(passwordRow.Item(0), passwordRow.Item(1).ToString)
                        ComboBoxAccessPassword.Items.Add(dataHolder)
                    Next
                End If
            End Using

            ' Selects the combo entry for the stored password id, where 0 corresponds to the "<-
            ' No Password ->" entry added above.
            SimpleComboBoxEnsureIdSelected(ComboBoxAccessPassword, currentPasswordId)

        Catch ex As Exception
            ' Any failure above is only logged, so the form may stay partly filled.
            LogEvent("Error at 'frmNetDevice.vb -> LoadData'.  Message: " & ex.Message)
        End Try

        ' Remove the Custom Data Tab if there is no custom Data.
        Try
            ' This block runs even when the loading block above failed.
            Dim HasCustomData As Boolean = False

            ' SHOW TABLES lists the database's tables, and each table whose name starts with
            ' "probecustom" (case-insensitive) is checked for rows belonging to this device.
            Using dsData2 As DataSet = objDB.ExecuteDataTable("SHOW TABLES")
                For Each RowOfS As DataRow In dsData2.Tables(0).Rows
                    Dim str1 As String = RowOfS(0).ToString()

                    If (str1.ToLower().StartsWith("probecustom")) Then
                        Dim strSql = String.Format("SELECT Count(*) FROM {0} WHERE DeviceId={1} LIMIT 1", str1, m_DeviceID)
                        ' "-9999" is the default passed to GetSQL. It still parses as an integer
                        ' but is not above zero, so it never marks custom data as present.
                        Dim strCount = objDB.GetSQL(strSql, "-9999")

                        Dim intCount As Integer

                        If Integer.TryParse(strCount, intCount) Then
                            If (intCount > 0) Then
                                HasCustomData = True
                                ' Stops at the first custom table with rows for this device.
                                Exit For
                            End If
                        End If
                    End If
                Next
            End Using

            If (Not HasCustomData) Then
                ' The custom data tab is removed when no custom table holds rows for this device.
                tcNetDeviceTabs.TabPages.Remove(TabPageCustomData)
            End If

        Catch ex As Exception
            LogEvent("Error at 'frmNetDevice.vb -> LoadData Custom Table Check'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
