' Loads the data for whichever tab of the computer window is chosen, and handles this window's
' function-key and Ctrl-letter shortcuts, the screenshot controls and the script list. tabclick
' lowercases the selected top-level tab's caption and dispatches on that text, so a caption
' renamed without a matching Case quietly loads nothing. Most loaders filter by m_intComputerID,
' and several tabs query inventory tables directly through FillNewInv, so that field must be set
' before any tab is shown. Probe sub-tabs have their own caption dispatcher, which tabclick also
' calls directly. FillScripts builds one list from a single union query over running, queued,
' scheduled and recent history rows.
Imports IxbeDor

Partial Public Class frmOutput
    Inherits Form

    Friend WithEvents tabCMD As System.Windows.Forms.TabPage
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents tabDistributedApps As System.Windows.Forms.TabPage
    Friend WithEvents tabIncidents As System.Windows.Forms.TabPage
    Friend WithEvents lstCommands As System.Windows.Forms.ListView
    Friend WithEvents tabServices As System.Windows.Forms.TabPage
    Friend WithEvents lstServices As System.Windows.Forms.ListView
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents tabHotfix As System.Windows.Forms.TabPage


    ''' <summary>
    ''' Dispatches on the lowercased caption, so every Case string must equal a caption in
    ''' lowercase. A caption with no Case only toggles the cursor. Any exception from a loader is
    ''' logged and the cursor is still reset after the Try block.
    ''' </summary>
    Public Sub tabclick()
        Try
            Cursor = Cursors.WaitCursor
            Dim strTabText As String = tabClients.SelectedTab.Text.ToLower

            Select Case strTabText
                Case "welcome"
                    RefreshDisplay(False)

                Case "info"
                    modTips.ShowTipToUser("ComputerInfo", My.Resources.tipComputerInfo)
                    fillComments(False)

                Case "hardware"
                    ' The stored "Memory" value picks the loader. Any value other than "Obsolete"
                    ' uses the memory and CPU fill routines. "Obsolete" refreshes processors and
                    ' reads memory slots from the inventory tables instead.
                    If computersHash.Item("Memory").ToString.Trim <> "Obsolete" Then
                        fillDevices_Memory()
                        fillDevices_CPU()
                    Else
                        UpdateHardwareProcessors()
                        ' Inner joins turn the numeric FormFactor and MemoryType codes into their
                        ' lookup descriptions, so a slot whose code has no lookup row is left out
                        ' of the list.
                        FillNewInv(lstMemory, "SELECT `ComputerID`, `Name`, `Bank`, cim_FormFactor.Description AS `FormFactor`, `TotalWidth`, `DataWidth`, `Size`, CIM_MemoryType.Description AS `MemoryType`, `Speed`, `Manufacturer`, `SerialNumber`, `PartNumber`, `AssetTag` FROM (inv_memoryslots JOIN CIM_MemoryType USING (MemoryType)) JOIN cim_FormFactor USING (FormFactor) WHERE Computerid=" & m_intComputerID)
                    End If
                    lstUsers.Select()

                Case "devices"
                    ' Each reading and its maximum are joined with the sensor type's Indicator and
                    ' converted to UTF8, so a value of 45 with indicator C shows as "45C". Rows
                    ' are grouped by sensor type name.
                    FillNewInv(lstSound, "SELECT `SensorID`, `Sensor`, cim_sensortype.Name AS `DeviceType`,  `Monitor`,CONVERT(CONCAT(`Value`,cim_sensortype.Indicator) using UTF8) AS VALUE, CONVERT(CONCAT(`MaxValue`,cim_sensortype.Indicator) using UTF8) AS `MaxValue` FROM inv_probefansensor JOIN cim_SensorType USING (DeviceType) Where Computerid=" & m_intComputerID & " Order by  cim_sensortype.Name")
                    ' The LEFT JOIN matches on both PNPDeviceID and ComputerID, so every card is
                    ' kept even when no device row exists; the driver columns are then empty.
                    ' IFNULL falls back to Description when Name is null.
                    FillNewInv(lstUSB, "SELECT  inv_networkcard.ComputerID, IFNULL(`Name`,Description) as Name,  `AdapterType`,`Status`, `MAC`, `IPAddress`, `NetMask`, `Gateway`,`IPv6`, `Manufacturer`,`DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, inv_networkcard.`PNPDeviceID` FROM inv_networkcard LEFT JOIN inv_devices USING (PNPDeviceID,ComputerID) WHERE  inv_networkcard.Computerid=" & m_intComputerID & " ORDER BY `Status` DESC")
                    ' Voltage flags stored as -1 and the hot-plug and power flags stored as 1
                    ' become the strings 'True' or 'False'. Any other value reads 'False'. Leading
                    ' underscores are trimmed from BusWidth.
                    FillNewInv(lstSCSI, "SELECT `ComputerID`, `ID`, `Name`, `InUse`,`Type`, TRIM( LEADING '_' FROM `BusWidth`) AS `Bus Width`,  `Length`, IF(`3.3Volts`=-1,'True','False') AS `3.3 Volts`, IF(`5.0Volts`=-1,'True','False') AS `5.0 Volts`, IF(`HotPlug`=1,'True','False') AS `Hot Plug`, IF(`PowerMgmt`=1,'True','False') AS `Power Management` FROM inv_systemslots WHERE Computerid=" & m_intComputerID & " Order by `ID`")
                    ' Leaves out monitor, video controller and network adapter types from this
                    ' general device list. Display and network devices are listed by the other
                    ' queries on this tab.
                    FillNewInv(lstTapes, "SELECT  ComputerID, `Name`, `DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, `Manufacturer`,`PNPDeviceID` FROM inv_devices where DeviceType <> 'DesktopMonitor' and DeviceType <> 'VideoController'  and DeviceType <> 'NetworkAdapter' and Computerid=" & m_intComputerID)
                    FillNewInv(lstVideo, "SELECT  ComputerID, `Name`, `DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, `Manufacturer`,`PNPDeviceID` FROM inv_devices WHERE PNPDeviceID LIKE 'DISPLAY%' AND Computerid=" & m_intComputerID)
                    FillNewInv(lstVideoDetails, "SELECT  inv_videocard.ComputerID, `Name`, `VideoProcessor`, `Mode`, `Memory`, `Architecture`, `MemoryType`, `AdapterDAC`, `BitsPerPixel`, `Manufacturer`,`DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, inv_videocard.`PNPDeviceID` FROM inv_videocard LEFT JOIN inv_devices USING (PNPDeviceID,ComputerID) WHERE  inv_videocard.Computerid=" & m_intComputerID)
                    fillDevices_Modems()

                Case "drives"
                    fillDrives()
                    lstDrives.Select()

                Case "network"

                    ' Hides the gateway and IP lists and docks the DNS list to fill its group box.
                    ' This runs on every visit, so the layout is reset each time the network tab
                    ' is shown.
                    lstNicGateways.Visible = False
                    lstNicIps.Visible = False
                    lblGateways.Visible = False
                    boxNicIPs.Text = "Domain Name Servers"
                    lstDNS.Dock = DockStyle.Fill
                    lblDNS.Visible = False

                    If computersHash.Item("Nic").ToString.Trim = "Obsolete" Then
                        ' Speed is integer-divided by 1000000 for the link speed column, so a
                        ' stored 100000000 shows as 100 and any remainder is dropped.
                        FillNewInv(lstNic, "SELECT  inv_networkcard.ComputerID, IFNULL(`Name`,Description) as Name,  `AdapterType`,`Status`, `MAC`, `IPAddress`, `NetMask`, `Gateway`,`IPv6`,(`Speed` DIV 1000000) as `Link Speed`, `Manufacturer`,`MTU`,`DHCPEnabled` as `DHCP Enabled`,`RoutingEnabled` as `Routing Enabled`,`BytesRec`,`BytesSent`  FROM inv_networkcard LEFT JOIN inv_devices USING (PNPDeviceID,ComputerID) WHERE  inv_networkcard.Computerid=" & m_intComputerID & " ORDER BY `Status` DESC")
                    Else
                        fillNIC()
                    End If
                    treeBrowseList.Select()
                    fillPorts()

                Case "printers"
                    fillPrinters()
                    lstPrinters.Select()

                Case "processes"
                    fillProcesses()
                    lstProcesses.Select()

                Case "software"
                    fillSoftware()
                    lstSoftware.Select()

                Case "services"
                    fillServices()
                    lstServices.Select()

                Case "cmd prompt"
                    ' The tip calls run left to right only while each returns False. The chain
                    ' stops at the first one that returns True, and the fifth tip is tried only
                    ' when all four before it returned False.
                    If Not modTips.ShowTipToUser("ComputerCommand1", My.Resources.tipComputerCommand1) AndAlso Not modTips.ShowTipToUser("ComputerCommand2", My.Resources.tipComputerCommand2) AndAlso Not modTips.ShowTipToUser("ComputerCommand3", My.Resources.tipComputerCommand3) AndAlso Not modTips.ShowTipToUser("ComputerCommand4", My.Resources.tipComputerCommand4) Then _
                        modTips.ShowTipToUser("ComputerCommand5", My.Resources.tipComputerCommand5)
                    txtInput.Select()

                Case "commands"
                    fillPendingCommands()
                    lstCommands.Select()

                Case "tickets"
                    fillTickets()

                ' A literal ampersand in a tab caption is written as "&&", so the caption's Text
                ' holds the doubled character and this string must keep it.
                Case "tools, tasks && groups"
                    RefreshDisplay(False)
                    FillToolsTasks()

                Case "patching"
                    modTips.ShowTipToUser("ComputerHotfixes", My.Resources.tipComputerHotfixes)
                    FillHotfix()

                Case "logs"
                    modTips.ShowTipToUser("ComputerLogs", My.Resources.tipComputerLogs)
                    fillLogs()

                Case "startup"
                    fillStartup()
                    lstStartup.Select()

                Case "remote backup"
                    FillBackup()

                Case "ltbackup"
                    fillShadowProtect()

                Case "monitors"
                    FillMonitors()

                Case "scripts"
                    FillScripts()

                Case "effective policy"
                    'check to see if we should show the policies tip to the user.
                    modTips.ShowTipToUser("ComputerRSOP", My.Resources.tipComputerRSOP)
                    ' fill RSOP'
                    FillRSOP()

                Case "messages"
                    fillMessages()

                ' Passes the probe tab control as the sender, so the currently selected probe
                ' sub-tab is reloaded every time this outer tab is shown.
                Case "network probe" 'always refresh this tab
                    NetworkProbeTabs_Click(tcProbePages, Nothing)

                Case "self collection"
                    FillSelfProbingTab()
                Case "virtual telnet/ssh" 'fill telnet tab
                    ' The Tag marks the telnet tab as initialised, so it is set up once per form
                    ' and later visits keep the existing session. The Tag is set before
                    ' InitializeTelnetTab, so an initialisation that throws is not retried on
                    ' later visits.
                    If ucTelnet.Tag Is Nothing Then
                        ucTelnet.Tag = "1"
                        ucTelnet.InitializeTelnetTab(objDB, ComputerID)
                    End If
                Case "detected roles"
                    ReloadDetectedRoles()

            End Select
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmOutput.vb -> NetworkProbeTabs_Click'.  Message: " & ex.Message)
        End Try

        ' Placed after the Try block so the cursor is reset both after a normal load and after a
        ' logged error.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the role view with a new control for the current computer. Disposing a child
    ''' control also removes it from its parent's Controls, so the loop ends as Count drops to zero.
    ''' The Clear call that follows finds nothing left to remove.
    ''' </summary>
    Private Sub ReloadDetectedRoles()

        Dim vwControl As New ViewDetectedRolesControl(m_intComputerID)
        While RoleDefTabPage.Controls.Count > 0
            RoleDefTabPage.Controls(0).Dispose()
        End While
        RoleDefTabPage.Controls.Clear()
        RoleDefTabPage.Controls.Add(vwControl)
        vwControl.Dock = DockStyle.Fill
        RoleDefTabPage.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Works like tabclick for the probe sub-tabs, matching lowercased captions. The Finally block
    ''' restores the arrow cursor whether the loader succeeds or throws.
    ''' </summary>
    Private Sub NetworkProbeTabs_Click(sender As Object, e As System.EventArgs) Handles tcProbePages.Click
        Try
            Cursor = Cursors.WaitCursor

            Select Case tcProbePages.SelectedTab.Text.ToLower
                Case "general"
                    FillProbeDisplay()

                Case "probe commands"
                    FillProbeCommandsTab()

                Case "snmp traps"
                    FillSnmpTraps()

                Case "snmp traps received"
                    FillProbeSNMPTrapsReceivedTab()

                Case "probe events"

                    FillProbeEventsTab()

                Case "syslog events"
                    FillSyslogTraps()

                Case "syslog logs"
                    FillSyslogLogs()

                Case "tftp server"
                    FillTftpServerTab()
            End Select

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmOutput.vb -> NetworkProbeTabs_Click'.  Message: " & ex.Message)
        Finally
            Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' F5 reloads the current tab, and F9 and F10 step to the previous or next tab with wraparound.
    ''' F6 and F8 both close the window. Any exception in the key handling is swallowed, so a
    ''' failing shortcut does nothing visible.
    ''' </summary>
    Private Sub frmOutput_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Dim tabMenu As TabControl = tabClients
            Select Case e.KeyCode
                Case Keys.F5
                    tabClients_Click(tabMenu, Nothing)
                Case Keys.F7
                    If Not (g_SpellCheck Is Nothing) Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    Close()
                Case Keys.F6
                    Close()
                Case Keys.F1

                    modUtil.OpenHelp(Name)
                Case Keys.F11

                    FindInTree(m_intComputerID, Name)
                Case Keys.F12

                    Search(Me)
                Case Keys.F9
                    ' Matches only when Shift is the sole modifier. With the devices or logs tab
                    ' selected, Shift+F9 then steps through that tab's inner tab control instead
                    ' of the top-level tabs.
                    If e.Modifiers = Keys.Shift Then
                        If tabMenu.SelectedTab.Text.ToLower = "devices" Then
                            tabMenu = tabDevices_Sub
                        ElseIf tabMenu.SelectedTab.Text.ToLower = "logs" Then
                            tabMenu = TAppagesLogs
                        End If
                    End If
                    ' Wraps at both ends: with five tabs, F9 at index 0 moves to index 4, and F10
                    ' at index 4 moves to index 0.
                    If tabMenu.SelectedIndex = 0 Then tabMenu.SelectedIndex = tabMenu.TabCount - 1 Else tabMenu.SelectedIndex -= 1
                    ' Reloads the newly selected tab by calling the click handler, because setting
                    ' SelectedIndex alone does not run any loader here.
                    tabClients_Click(tabMenu, Nothing)
                Case Keys.F10
                    If e.Modifiers = Keys.Shift Then
                        If tabMenu.SelectedTab.Text.ToLower = "devices" Then
                            tabMenu = tabDevices_Sub
                        ElseIf tabMenu.SelectedTab.Text.ToLower = "logs" Then
                            tabMenu = TAppagesLogs
                        End If
                    End If
                    If tabMenu.SelectedIndex = tabMenu.TabCount - 1 Then tabMenu.SelectedIndex = 0 Else tabMenu.SelectedIndex += 1
                    tabClients_Click(tabMenu, Nothing)
                Case Keys.F2
                    'show the replacements for this control'
                    If Me.ActiveControl.Name = "txtAlertMessage" Or Me.ActiveControl.Name = "txtInput" Then modUtil.ShowReplacements(Me, "", 0, -2, Nothing)
                Case Else
                    ' Ctrl plus a letter jumps straight to a fixed tab. This only changes the
                    ' selection, and no loader is called from this branch.
                    If e.Control Then
                        Select Case e.KeyCode
                            Case Keys.W
                                tabClients.SelectedTab = tabWelcome
                            Case Keys.I
                                tabClients.SelectedTab = tabInfo
                            Case Keys.H
                                tabClients.SelectedTab = tabHardware
                            Case Keys.D
                                tabClients.SelectedTab = tabDrives
                            Case Keys.P
                                tabClients.SelectedTab = tabPrinters
                            Case Keys.R
                                tabClients.SelectedTab = tabProcesses
                            Case Keys.S
                                tabClients.SelectedTab = tabServices
                            Case Keys.O
                                tabClients.SelectedTab = tabSoftware
                            Case Keys.N
                                tabClients.SelectedTab = tabIncidents
                            Case Keys.E
                                tabClients.SelectedTab = tabSpyware
                            Case Keys.L
                                tabClients.SelectedTab = tabLogs
                            Case Keys.G
                                tabClients.SelectedTab = tabDistributedApps
                            Case Keys.M
                                tabClients.SelectedTab = tabCMD
                            Case Keys.F
                                tabClients.SelectedTab = tabHotfix
                        End Select
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a log sub-tab runs the full tabclick. The outer tab is still "logs", so fillLogs
    ''' reloads the log pages.
    ''' </summary>
    Private Sub TAppagesLogs_Click(sender As Object, e As System.EventArgs) Handles TAppagesLogs.Click
        Try
            tabclick()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a non-modal viewer holding the current screenshot image, titled with this window's
    ''' caption.
    ''' </summary>
    Private Sub pbxScreenShot_DoubleClick(sender As System.Object, e As System.EventArgs) Handles pbxScreenShot.DoubleClick
        Try
            Dim frmScreenShot As New frmImageViewer(pbxScreenShot.Image)
            frmScreenShot.Text = Me.Text
            frmScreenShot.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbxSSNo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxSSNo.SelectedIndexChanged
        'make sure the ailis has finished loading'
        If Not Loaded Then Exit Sub
        Try
            ' The Tag holds the last index already handled. CInt of an unset Tag gives 0, so
            ' choosing index 0 first fetches nothing. The Tag is updated even when a slow link
            ' skips the fetch, so reselecting the same entry does not fetch it later.
            If CInt(cbxSSNo.Tag) <> cbxSSNo.SelectedIndex Then
                If Not objConfig.SlowLink Then getScreenShot(m_intComputerID, m_ActiveUser)
                cbxSSNo.Tag = cbxSSNo.SelectedIndex
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Accepts either the list itself or a context MenuItem, resolving the list through the menu's
    ''' SourceControl. The first selected item's Tag decides the action, and a Tag of 0 does
    ''' nothing.
    ''' </summary>
    Private Sub lstSAgentDisplay_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSAgentDisplay.DoubleClick
        Try
            Dim ptrListView As System.Windows.Forms.ListView = Nothing
            If TypeOf sender Is MenuItem Then
                ptrListView = CType(CType(sender, MenuItem).GetContextMenu.SourceControl, ListView)
            ElseIf TypeOf sender Is ListView Then
                ptrListView = CType(sender, ListView)
            End If
            If ptrListView.SelectedItems.Count > 0 Then
                Dim DeviceID As Integer = CInt(ptrListView.SelectedItems(0).Tag), AgentID As Integer = CInt(computersHash("ComputerID"))
                ' A positive Tag is a device id and opens with this computer's ComputerID. A
                ' negative Tag is a negated agent id; its DeviceId is looked up, with -9999
                ' meaning no row. For example, Tag -42 finds DeviceId 7 and opens (-7, Nothing,
                ' 42, Nothing).
                If DeviceID > 0 AndAlso AgentID > 0 Then
                    objFrmMain.OpenWindow_AgentToSection(AgentID, Nothing, DeviceID, Nothing)
                ElseIf DeviceID < 0 Then
                    Dim iComputerID As Integer = CInt(objDB.GetSQL(String.Format("Select DeviceId from Agents where agentid={0}", Math.Abs(DeviceID)), "-9999"))
                    If iComputerID <> -9999 Then objFrmMain.OpenWindow_AgentToSection(-1 * iComputerID, Nothing, Math.Abs(DeviceID), Nothing)
                End If
            End If
        Catch
        End Try
    End Sub
#Region "Scripting"
    ''' <summary>
    ''' Has the standard event-handler signature so it can be wired to control events, and forwards
    ''' to the parameterless FillScripts.
    ''' </summary>
    Sub FillScripts(ByVal sender As Object, ByVal e As System.EventArgs)
        FillScripts()
    End Sub
    Sub FillScripts()
        Dim lvs As ListViewState = Nothing
        ' Is True only while FinishListView is still owed. It is cleared just before the normal
        ' call, so an exception thrown inside that call does not lead to a second call from the
        ' Catch block.
        Dim blnPrepared As Boolean = False
        Try
            ' The state returned here must be passed back to FinishListView. An exception before
            ' that point is logged and the list is finished in the Catch below.
            lvs = PrepareListView(lstScripts)
            blnPrepared = True
            Dim Sql As String

            lstSAgentDisplay.GridLines = True
            ' There are two query shapes for the two script table layouts. Both union running
            ' threads (Running or Waiting), queued or scheduled entries, and history rows. Only
            ' the first layout adds pending scripts and limits schedules to type 1 that are not
            ' disabled.
            If g_UsingPackedScripts Then
                Sql = "Select RunningScripts.ThreadID as ScriptID,LT_Scripts.ScriptName,IF(Running=1,'Running','Waiting'),Start As HistoryDate,Params,LT_Scripts.ScriptID From LT_Scripts JOIN RunningScripts on LT_Scripts.ScriptID=RunningScripts.ScriptID Where RunningScripts.ComputerID=" & m_intComputerID
                ' Pending ids are negated so their Tag can be told apart from running-thread and
                ' schedule ids. History rows use 0.
                Sql &= " UNION (SELECT -pendingscripts.PendingScriptId AS ScriptID,LT_Scripts.ScriptName,'Queued',pendingscripts.NextRun AS HistoryDate,pendingscripts.Parameters,LT_Scripts.ScriptID FROM LT_Scripts JOIN pendingscripts ON  LT_Scripts.ScriptID=pendingscripts.ScriptID WHERE pendingscripts.ComputerID=" & m_intComputerID & ")"
                ' The displayed run time combines the date part of effectivestartdate with the
                ' time part of Nextrun.
                Sql &= " UNION (SELECT scheduledscripts.scheduledID AS ScriptID,LT_Scripts.ScriptName,'Queued',TIMESTAMP(DATE(effectivestartdate),TIME(Nextrun)) AS HistoryDate,scheduledscripts.Parameters,LT_Scripts.ScriptID FROM LT_Scripts JOIN scheduledscripts ON  LT_Scripts.ScriptID=scheduledscripts.ScriptID WHERE scheduledscripts.ScheduleType=1 and scheduledscripts.disabled=0 AND scheduledscripts.ComputerID=" & m_intComputerID & ")"
                ' The inner ORDER BY and LIMIT keep only the 30 newest history rows from the last
                ' 100 days, with messages cut to 20000 characters. The outer ORDER BY then sorts
                ' the whole union newest first.
                Sql &= " UNION (SELECT 0 as ScriptID, LT_Scripts.ScriptName, IF( ScriptStatus =2, 'Information', 'Result' ) , HistoryDate, LEFT(h_Scripts.Message,20000),LT_Scripts.ScriptID FROM LT_Scripts JOIN h_scripts ON LT_Scripts.ScriptID = h_scripts.ScriptID WHERE date_add( Now( ) , INTERVAL -100 DAY ) < HistoryDate AND h_scripts.ComputerID=" & m_intComputerID & " ORDER BY historydate DESC,hisid desc LIMIT 30) ORDER BY historydate DESC"
            Else
                Sql = "Select RunningScripts.ThreadID as ScriptID,Scripts.Name,IF(Running=1,'Running','Waiting'),Start As HistoryDate,Params,Scripts.ScriptID From Scripts JOIN RunningScripts on Scripts.ScriptID=RunningScripts.ScriptID Where RunningScripts.ComputerID=" & m_intComputerID
                Sql &= " UNION (Select scheduledscripts.scheduledID as ScriptID,Scripts.Name,'Queued',NextRun As HistoryDate,scheduledscripts.Parameters,Scripts.ScriptID From Scripts JOIN scheduledscripts on  Scripts.ScriptID=scheduledscripts.ScriptID Where scheduledscripts.ComputerID=" & m_intComputerID & ")"
                Sql &= " UNION (SELECT 0 as ScriptID, Scripts.Name, IF( ScriptStatus =2, 'Information', 'Result' ) , HistoryDate, Message,Scripts.ScriptID FROM Scripts JOIN h_scripts ON Scripts.ScriptID = h_scripts.ScriptID WHERE date_add( Now( ) , INTERVAL -100 DAY ) < HistoryDate AND h_scripts.ComputerID=" & m_intComputerID & " ORDER BY historydate DESC,hisid desc LIMIT 30) ORDER BY historydate DESC"
            End If
            ' Records which computer the list was filled for.
            lstScripts.Tag = m_intComputerID

            Dim dtsGeneric As DataSet = objDB.ExecuteDataTable(Sql)

            If Not dtsGeneric Is Nothing AndAlso dtsGeneric.Tables(0).Rows.Count > 0 Then
                For Each objRow As DataRow In dtsGeneric.Tables(0).Rows
                    With lstScripts.Items.Add(objRow(1).ToString)

                        ' The first query column becomes the item Tag, keeping its sign: positive
                        ' for running or scheduled rows, negative for pending rows, 0 for history.
                        .Tag = CInt(objRow.Item(0))

                        .ImageIndex = 64
                        ' Column order is status, date, then parameters or message. The status
                        ' subitem's Tag carries the script id from the sixth query column as a
                        ' string.
                        .SubItems.Add(objRow(2).ToString).Tag = objRow(5).ToString
                        .SubItems.Add(objRow(3).ToString)
                        .SubItems.Add(objRow(4).ToString)

                    End With
                Next
            End If

            ' Wrapped because dtsGeneric can be Nothing when the query returned nothing. Without
            ' the wrapper that case would throw and skip the normal FinishListView call.
            Try
                dtsGeneric.Dispose()
            Catch
            End Try

            dtsGeneric = Nothing
            blnPrepared = False
            FinishListView(lvs, True)
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmOutput.vb -> FillScripts'.  Message: " & ex.Message)
            If blnPrepared Then FinishListView(lvs, True)
        End Try
    End Sub
#End Region

End Class
