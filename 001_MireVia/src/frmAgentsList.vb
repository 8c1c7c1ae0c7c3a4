' Shows a form that lists monitors across several tabs: network, system and database monitors,
' monitors on remote network devices, and a summary of locations. Each list is a LabListView that
' is set up once from SQL fragments. After that first setup it is only refreshed. tab_Click is the
' single place where loading happens, and Load, SetTabs, F5, F9/F10 and the refresh menu all go
' through it. The optional client, location and computer IDs given to the constructor narrow the
' WHERE clauses and hide the Agents and Locations tabs. DeleteAgent can be reached from context
' menus and from the Delete key. It checks permissions and group control before it removes a
' monitor's rows from several tables.
Imports System.Text
Imports EvvaLinCommon

Partial Public Class frmAgentsList
    ''' <summary>
    ''' Set in Load from objdbfrmauto and handed to every LabListView as its connection. GetLAgents
    ''' and OpenComputer_Click also query through it. It is cleared on FormClosing, and
    ''' tmRefresh_Elapsed checks for that.
    ''' </summary>
    Dim objDB As db
    ''' <summary>
    ''' Filter IDs, where zero means no filter. Any positive one removes the Agents and Locations
    ''' tabs in displayData and adds a condition to the system and network monitor queries.
    ''' m_ComputerID also controls whether plugin tabs load and how Monitor Name is built.
    ''' </summary>
    Private m_ComputerID As Integer
    Private m_ClientID As Integer
    Private m_LocationID As Integer
    ''' <summary>
    ''' Changed by SetOrderby in lstAlerts_ColumnClick and reset to this default whenever the
    ''' database tab is shown.
    ''' </summary>
    Private mOrderBy As String = " ORDER BY Agents.FailCount DESC,Agents.Name "
    ''' <summary>
    ''' Page counters for the Alerts, Tech and Agents tabs, in that order. displayData resets them
    ''' to 1, and btnBack_Click lowers them but never below 1.
    ''' </summary>
    Dim PageNo As Integer = 1
    Dim PageCount As Integer = 1
    Dim PageNo2 As Integer = 1
    Dim PageCount2 As Integer = 1
    Dim PageNo3 As Integer = 1
    Dim PageCount3 As Integer = 1
    ''' <summary>
    ''' Tooltip for the tab headers. Both mouse handlers check it for Nothing before use, and
    ''' Closing disposes it.
    ''' </summary>
    Private tTip As ToolTip
    Delegate Sub SetTabsDelegate(ByVal Tab1 As TabPage)
    ''' <summary>
    ''' How many rows fit in the locations list: control height divided by row height, minus 2, but
    ''' never under 10. For example, 400 \ 17 = 23, so 21 rows; 150 \ 17 = 8 gives 6, which is
    ''' raised to 10.
    ''' </summary>
    Dim ARecordsPerPage As Integer

    ''' <summary>
    ''' All three IDs default to 0, which means show everything. They are stored here and read later
    ''' in Load and the list builders.
    ''' </summary>
    Public Sub New(Optional clientid As Int32 = 0, Optional locationid As Int32 = 0, Optional computerid As Int32 = 0)
        Me.m_ComputerID = computerid
        Me.m_ClientID = clientid
        Me.m_LocationID = locationid
        InitializeComponent()
        ModCombos(Me)
        AddHandler mitmOpen.Click, AddressOf AgentOpen
    End Sub

    ''' <summary>
    ''' Setting SelectedTab in code does not raise the TabControl's Click event, so tab_Click is
    ''' called by hand to load the chosen tab. Any error is swallowed.
    ''' </summary>
    Public Sub SetTabs(ByVal Tab1 As TabPage)
        Try
            If Tab1 IsNot Nothing Then
                tabAlerts.SelectedTab = Tab1
                Call tab_Click(tabAlerts, Nothing)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Finds the tab under the mouse using the index TestTab returns. It updates the tooltip only
    ''' when that tab's text differs from what is showing. Any exception from the lookup is
    ''' swallowed.
    ''' </summary>
    Private Sub tabAlerts_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabAlerts.MouseMove

        Try

            Dim tc As TabControl = DirectCast(sender, TabControl)
            If (tc IsNot Nothing) And (tTip IsNot Nothing) Then
                'this code performs a flicker-less update of the ToolTip
                'multiple calls to SetToolTip does not cause a flicker, unlike setting the Text property of ToolTip
                Dim s As String = tTip.GetToolTip(tc)
                If s <> tc.TabPages(TestTab(tc, New Point(e.X, e.Y))).ToolTipText Then
                    tTip.SetToolTip(tc, tc.TabPages(TestTab(tc, New Point(e.X, e.Y))).ToolTipText)
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clears the tooltip once the mouse leaves the tab strip, so old text does not stay behind.
    ''' </summary>
    Private Sub tabAlerts_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles tabAlerts.MouseLeave

        Try
            Dim tc As TabControl = DirectCast(sender, TabControl)
            If (tc IsNot Nothing) And (tTip IsNot Nothing) Then
                tTip.SetToolTip(tc, Nothing)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Each of the three monitor lists saves its column and search settings only when its own "save
    ''' on exit" item is checked.
    ''' </summary>
    Private Sub frmAgentsList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If lstDatabaseMonitors.SaveSettingsOnExitToolStripMenuItem.Checked Then
            lstDatabaseMonitors.SaveListInfo()
        End If

        If lstNetworkMonitors.SaveSettingsOnExitToolStripMenuItem.Checked Then
            lstNetworkMonitors.SaveListInfo()
        End If

        If lstSystemMonitors.SaveSettingsOnExitToolStripMenuItem.Checked Then
            lstSystemMonitors.SaveListInfo()
        End If

        ' Resets the form's state after saving. Because objDB becomes Nothing, tmRefresh_Elapsed
        ' returns at once if it fires after this point.
        mOrderBy = Nothing
        PageNo = 0
        PageCount = 0
        PageNo2 = 0
        PageCount2 = 0
        PageNo3 = 0
        PageCount3 = 0
        ARecordsPerPage = 0
        m_ComputerID = 0
        m_ClientID = 0
        m_LocationID = 0
        objDB = Nothing
    End Sub

    ''' <summary>
    ''' Stores the window bounds, removes the form from g_OpenWindows and disposes the tooltip.
    ''' These steps share one Try, so a failure in any step silently skips the ones after it.
    ''' </summary>
    Private Sub frmAlerts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            setObjectBounds(Me)
            g_OpenWindows.Close(sender, e)
            tTip.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Brings a minimized window back to Normal each time the form is activated.
    ''' </summary>
    Private Sub mActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' The order matters. objDB must be set before displayData, because the list builders pass it
    ''' to each LabListView. KeyPreview lets frmAlerts_KeyUp and KeyPress see keys typed into child
    ''' lists. The refresh timer is started only after the tabs are built.
    ''' </summary>
    Private Sub frmAlerts_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        objDB = objdbfrmauto
        Me.Icon = modMainHelper.GetListIcon(objFrmMain.imgListNav, 35)
        Me.KeyPreview = True
        ARecordsPerPage = RecordsPerPage
        Call getObjectBounds(Me)
        ' Users without Access_System never see the Agents (database monitors) tab.
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Access_System) Then tabAlerts.TabPages.Remove(tabAlerts_Agents)
        Call displayData()
        Dim tab As EvvaLin.Interfaces.ITabs
        Dim tp As TabPage
        ' Plugin tabs are added only when no computer filter is set. A client or location filter
        ' alone still gets them. A plugin that throws is logged, and the remaining plugins still
        ' load.
        If m_ComputerID = 0 Then
            For Each tab In objPlugin.TabPlugin
                Try
                    tp = tab.MonitorsInit()
                    If tp IsNot Nothing Then tabAlerts.TabPages.Add(tp)
                Catch ex As Exception
                    LogEvent(String.Format("Error loading monitors tab for {0}: {1}", tab.Name, ex.Message))
                End Try
            Next
        End If
        tmRefresh.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds a four-item context menu. Run Now, New Monitor and Copy Monitor all go to
    ''' sendCommand. Delete Monitor goes to DeleteAgent.
    ''' </summary>
    Public Sub buildMenus()
        Dim contextMenu As New ContextMenu
        Dim agentMenu, ModuleMenu, ChecklistMenu As MenuItem, mnu As MenuItem
        mnu = New MenuItem()
        mnu.Text = "Run Now"
        AddHandler mnu.Click, AddressOf sendCommand
        contextMenu.MenuItems.Add(mnu)

        agentMenu = New MenuItem()
        agentMenu.Text = "New Monitor"
        AddHandler agentMenu.Click, AddressOf sendCommand
        contextMenu.MenuItems.Add(agentMenu)

        ChecklistMenu = New MenuItem()
        ChecklistMenu.Text = "Delete Monitor"
        AddHandler ChecklistMenu.Click, AddressOf DeleteAgent
        contextMenu.MenuItems.Add(ChecklistMenu)

        ModuleMenu = New MenuItem()
        ModuleMenu.Text = "Copy Monitor"
        AddHandler ModuleMenu.Click, AddressOf sendCommand
        contextMenu.MenuItems.Add(ModuleMenu)
    End Sub

    ''' <summary>
    ''' Resets paging and hides the Agents and Locations tabs for a filtered view. It then selects
    ''' the Alerts tab and loads it by calling tab_Click directly. Errors are swallowed.
    ''' </summary>
    Friend Sub displayData()
        Try
            PageNo = 1
            PageNo2 = 1
            PageNo3 = 1

            If (m_ComputerID > 0) OrElse (m_LocationID > 0) OrElse (m_ClientID > 0) Then
                tabAlerts.TabPages.Remove(tabAlerts_Agents)
                tabAlerts.TabPages.Remove(tabAlerts_Locations)
            End If

            tabAlerts.SelectedTab = tabAlerts_Alerts
            Call tab_Click(Nothing, Nothing)
            buildMenus()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Overload with an event-handler signature, so the reload can be attached to events.
    ''' </summary>
    Private Sub displayData(sender As System.Object, e As System.EventArgs)
        Call displayData()
    End Sub

    ''' <summary>
    ''' The sender is either a MenuItem, in which case the list is its context menu's SourceControl,
    ''' or the ListView itself, which is how frmAlerts_KeyUp calls it. Two gates apply. First, at
    ''' least one system delete permission is needed. Second, with a computer filter the user also
    ''' needs DeleteMonitor on that computer.
    ''' </summary>
    Private Sub DeleteAgent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try

            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Delete_Internal_Monitors) AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Delete_Remote_Monitors) Then
                MessageBox.Show("Permission Denied, Need Internal Monitors Delete or Remote Monitors Delete permission.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' With m_ComputerID = 0, the second branch repeats the system permission test that
            ' already passed above. A filtered view depends only on the computer-level permission.
            If (m_ComputerID > 0 AndAlso g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.DeleteMonitor, m_ComputerID) AndAlso m_ComputerID > 0) OrElse (m_ComputerID = 0 AndAlso (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Delete_Internal_Monitors) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Delete_Remote_Monitors))) Then
                Dim lstv As ListView = Nothing
                If TypeOf sender Is MenuItem Then
                    lstv = CType(CType(CType(sender, MenuItem).GetContextMenu, ContextMenu).SourceControl, ListView)
                ElseIf TypeOf sender Is ListView Then
                    lstv = CType(sender, ListView)
                End If

                For Each lvItem As ListViewItem In lstv.SelectedItems
                    ' Monitors that appear in groupagentscontrol belong to a group and are
                    ' refused. When the count query returns nothing, the default "-9999" converts
                    ' to -9999, which is not 0, so the monitor is treated as group-controlled.
                    If (CInt(objdbCMD.GetValue("Select Count(*) from groupagentscontrol where AgentID=" + CInt(lvItem.Tag).ToString() + " ", "-9999")) = 0) Then
                        If MessageBox.Show(Me, "Delete Monitor " + lvItem.SubItems(0).Text + "? Number " + CInt(lvItem.Tag).ToString, "Delete this Monitor?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' The audit entry and its backup of the agents row are written before
                            ' any DELETE, so the backup still holds the row's data.
                            g_Audit.AuditAction(lvItem.SubItems(0).Text, PermissionsManager.AuditActionTypes.Deleted_Agent, CInt(lvItem.Tag), objdbCMD, GenerateBackup("agents", CInt(lvItem.Tag), "AgentID", objdbCMD))
                            ' The monitor's rows are removed from agents, databasefails,
                            ' groupdagents and h_agenthistory, each in a separate statement. The
                            ' list item is removed only after all four have run.
                            objdbCMD.SQLString = "delete from agents where AgentID = " & CInt(lvItem.Tag)
                            objdbCMD.Execute(objdbCMD.SQLString)
                            objdbCMD.SQLString = "delete from databasefails where AgentID = " & CInt(lvItem.Tag)
                            objdbCMD.Execute(objdbCMD.SQLString)
                            objdbCMD.SQLString = "delete from groupdagents where AgentID = " & CInt(lvItem.Tag)
                            objdbCMD.Execute(objdbCMD.SQLString)
                            objdbCMD.SQLString = "delete from h_agenthistory where AgentID = " & CInt(lvItem.Tag)
                            objdbCMD.Execute(objdbCMD.SQLString)
                            lvItem.Remove()
                        End If

                    Else
                        MessageBox.Show(Me, "Monitor is Controlled by a Group and cannot be deleted.")
                    End If
                Next
                ' Clears whatever selection remains, which includes items the user declined to
                ' delete or that were refused.
                lstv.SelectedItems.Clear()
            Else
                MessageBox.Show("Permission Denied, Need delete monitor permission for computer.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error in DeleteAgent. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the locations list with one row per location. The columns are client/location name,
    ''' router, OK or FAIL, last contact, computer name and reliability. All errors are swallowed,
    ''' so a failed query just leaves the list as PrepareListView left it.
    ''' </summary>
    Public Sub GetLAgents()
        Dim bgColor As Color
        Try
            Try
                ' GetItemRect(0) needs at least one item, so a placeholder is added when the list
                ' is empty before measuring the rows per page.
                If lstLocationsDisplay.Items.Count = 0 Then lstLocationsDisplay.Items.Add("jjjj")
                ARecordsPerPage = Math.Max(10, ((lstLocationsDisplay.Bounds.Height \ lstLocationsDisplay.GetItemRect(0).Height) - 2))
            Catch ex As Exception
            End Try

            Dim vs = PrepareListView(lstLocationsDisplay)

            lstLocationsDisplay.GridLines = True
            Dim excludedIDs As New List(Of String)
            ' Reads a comma-separated list of location IDs from config and keeps only the parts
            ' that parse as integers. For example, " 5, x,12" becomes 5,12. If nothing parses, "0"
            ' is used so the NOT IN list is never empty.
            For Each part As String In objConfig.Prop("ExcludedLocations", "0").Split(","c)
                Dim excludedID As Integer
                If Integer.TryParse(part.Trim(), excludedID) Then excludedIDs.Add(excludedID.ToString())
            Next
            If excludedIDs.Count = 0 Then excludedIDs.Add("0")
            Dim Asset As DataSet
            ' Groups by LocationID and keeps the MAX last contact, router and reliability for each
            ' location. It skips clients whose Flags have bit 2 set and excluded locations, and
            ' applies the ClientWhere restriction.
            Asset = objDB.ExecuteDataTable("SELECT Computers.Name , MAX(Computers.LastContact) as LastContact, MAX(Computers.RouterAddress) as RouterAddress,Clients.Name as ClientName, Locations.Name as LocationName, Computers.LocationID, MAX(AgentComputerData.Reliablity) as Reliablity" & _
                                           " FROM ((Computers JOIN Locations ON Computers.LocationID = Locations.LocationID) Join Clients on Clients.ClientID=Computers.ClientID) Left Join AgentComputerData on Computers.ComputerID=AgentComputerData.ComputerID" & _
                                               " WHERE Clients.Flags&2=0 and Locations.LocationID NOT IN (" & String.Join(",", excludedIDs) & ") " & ClientWhere(" AND ", False, "Locations", False, Nothing) & " GROUP BY LocationID HAVING Count(*)>0 order by Computers.LastContact ")

            If Asset IsNot Nothing AndAlso Asset.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                For Each dr In Asset.Tables(0).Rows

                    Dim locationItem As ListViewItem
                    locationItem = lstLocationsDisplay.Items.Add(dr("ClientName").ToString() + " - " + dr("LocationName").ToString())
                    locationItem.Tag = dr("LocationID").ToString
                    ' bgColor starts as an empty Color, so the first row is WhiteSmoke and rows
                    ' then alternate with Beige.
                    If bgColor.Equals(Color.WhiteSmoke) Then
                        bgColor = Color.Beige
                    Else
                        bgColor = Color.WhiteSmoke
                    End If
                    locationItem.BackColor = bgColor
                    locationItem.UseItemStyleForSubItems = False
                    locationItem.SubItems.Add(dr("RouterAddress").ToString).BackColor = bgColor
                    ' A location is FAIL when its latest contact is more than 15 minutes before
                    ' LTNow(True). For example, a contact at 10:00 seen at 10:20 is before 10:05,
                    ' so it is FAIL; a contact at 10:10 is OK.
                    If CDate(dr("LastContact")) < DateAdd(DateInterval.Minute, -15, LTNow(True)) Then
                        locationItem.SubItems.Add("FAIL").BackColor = Color.FromArgb(CInt(objConfig.Colors("AgentFail")))
                    Else
                        locationItem.SubItems.Add("OK").BackColor = Color.FromArgb(CInt(objConfig.Colors("AgentOK")))
                    End If
                    locationItem.SubItems.Add(dr("LastContact").ToString).BackColor = bgColor
                    locationItem.SubItems.Add(dr("Name").ToString).BackColor = bgColor
                    locationItem.SubItems.Add(dr("Reliablity").ToString + "%").BackColor = bgColor
                    locationItem = Nothing

                Next
            End If
            ' Dispose has its own Try, so a Nothing dataset throws here and is caught, and
            ' FinishListView below still runs.
            Try
                Asset.Dispose()
            Catch
            End Try
            FinishListView(vs, True)
            Asset = Nothing
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A non-null objDB on the list means it has already been set up, so later visits only refresh
    ''' it. The first visit builds the column and query definitions below.
    ''' </summary>
    Public Sub getDatabaseMonitors()
        If lstDatabaseMonitors.objDB IsNot Nothing Then
            lstDatabaseMonitors.RefreshList()
            Exit Sub
        End If
        Dim Where_statement As String = ""
        Dim SelectStatement As String = ""
        Dim columnList As String = ""
        Dim hidden As String = ""
        Dim FromStatement As String = ""
        Dim GroupBy As String = ""
        Dim SortField As String = ""
        Dim formatString As String = ""
        Dim filterString As String = ""
        Dim DefaultIconSet As String
        ' Commas inside SQL functions are written as ";;" because FieldList is made by splitting
        ' this text on ",". That way each piece is one whole field. ELT(CheckAction+1, ...) turns
        ' the action code into a label, so 2 gives TCP. Action 6 looks up What again, so What=2
        ' gives Service. For action 4, What is the length of the community prefix in DataOut:
        ' DataOut "abcXYZ" with What=3 gives community "abc" and OID "XYZ". The CASE turns an
        ' interval into text, so 3600 gives "Every Hour" and 90 gives "90 secs".
        SelectStatement = "IF((Agents.Flags & 1)=1;;'True';;'') as `Monitor System Wide`,(select Name from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Name`,(select Comment from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Comment`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;'') as `Monitor SNMP OID`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;1;;Agents.`What`);;'') as `Monitor SNMP Community`,REPLACE(agents.Where;;'127.0.0.1';;'Localhost') as `Monitor Address`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;';; ');;IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;Agents.What)) as `Monitor Port`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;' ');;'') as `Monitor Service`,ELT(Agents.CheckAction+1;;'DatabaseCheck';;IF(Agents.`Where` LIKE 'http%';;'Web Latency';;'Ping');;'TCP';;'UDP';;'SNMP';;'Perf';;ELT(Agents.`What`;;'File';;'Service';;'Disk';;'Registry';;'Process';;'EventLog';;'Exe';;'WMI')) as `Monitor Action`,Agents.DataOut as `Monitor Send Data`,IF((SELECT COUNT(*) FROM databasefails where databasefails.agentID=Agents.AgentID)  >0;;'Detected';;'No Problems') as `Monitor Status`,Agents.AgentID as `Monitor ID`,Agents.Name as `Monitor Name`,Agents.interval as `Monitor Interval`,Agents.LastScan as `Monitor Scan Date`,DATE_ADD(agents.`LastScan`;;INTERVAL agents.`interval` SECOND) as `Monitor Next Scan`,Agents.LastFailed as `Monitor Fail Date`,Agents.FailCount as `Monitor Fail Count`,(CASE agents.Interval WHEN 300 THEN 'Every 5 Minutes' WHEN  3600 THEN 'Every Hour'  WHEN  14400 THEN 'Every 4 Hours'  WHEN  21600 THEN 'Every 6 Hours' WHEN 43200 THEN 'Every 12 Hours' WHEN 86400 THEN 'Daily' WHEN 604800 THEN 'Weekly' WHEN 1209600 THEN 'Bi-Weekly' WHEN 2419200 THEN 'Monthly' ELSE Convert(CONCAT(agents.Interval;;' secs') using UTF8) END) as `Monitor Duration`"
        columnList = "Monitor Name,Monitor Status,Monitor Duration,Monitor Scan Date,Monitor Next Scan,Alert Template Name,Alert Template Comment"
        hidden = "Agents.`Interval` as `Hidden_Interval`"
        FromStatement = "from Agents"
        ' Only database-check monitors (CheckAction 0) appear on this tab.
        Where_statement = "Agents.CheckAction = 0"
        ' The local names do not match the properties they feed. SortField is used as the list's
        ' IDColumn, and GroupBy is used as its SortField.
        SortField = ("agents.AgentID")
        GroupBy = "Monitor Fail Count"
        filterString = ""
        ' Rules are separated by "|", and each starts with the column it formats.
        ' Hex(...).Substring(2) drops the first two hex digits, which for an opaque color held in
        ' 32 bits is the alpha byte: &HFFFF0000 gives "FFFF0000" and then "FF0000".
        formatString = "Monitor Status,1,FFFFFF," + Hex(objConfig.Colors("AgentFail")).Substring(2) + ",2,,0,,,1,No Problems,0,000000," + Hex(objConfig.Colors("AgentOK")).Substring(2) + ",1|Monitor Reliablity,0,000000,FFFFFF,2,0,0,,%|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Monitor Action,A,,,2,,0,,|Monitor Duration,A,,,1,,0,,|"
        DefaultIconSet = "36|"
        With (lstDatabaseMonitors)
            .SettingsName = "Database Monitors"
            .objDB = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .FieldList = New ArrayList(SelectStatement.Trim.Split(","))
            .ColumnList = New ArrayList(columnList.Trim.Split(","))
            .HiddenList = New ArrayList(hidden.Trim.Split(","))
            .SQLBody = FromStatement
            .SQLWhere = Where_statement
            .IDColumn = SortField
            .SortField = GroupBy
            .GroupField = ""
            .SortOrder = 0
            .FormatControl = formatString
            .FilterControl = filterString
            .ImageList = objFrmMain.imgListNav
            .IconControl = DefaultIconSet
        End With

        AddDatabaseMonitorsMenu(lstDatabaseMonitors)
        LabListview_LinkMenus(lstDatabaseMonitors, "", "", "", 0, 0, "", "")
        lstDatabaseMonitors.RefreshList()
    End Sub
    ''' <summary>
    ''' The Delete item is added only with Delete_Internal_Monitors. Show Monitors Results is always
    ''' added and handled by sendCommand.
    ''' </summary>
    Friend Sub AddDatabaseMonitorsMenu(ByVal llv As LabListView)
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Delete_Internal_Monitors) Then
            Dim mnu As New MenuItem("Delete Monitor", AddressOf DeleteAgent)
            llv.AddMenus(mnu)
        End If
        Dim ShowMonitorResults As New MenuItem("Show Monitors Results", AddressOf sendCommand)
        llv.AddMenus(ShowMonitorResults)
    End Sub
    ''' <summary>
    ''' Same lazy setup as getDatabaseMonitors, for local system monitors. These are actions 5, 6
    ''' and 8 on computers heard from in the last 15 minutes, and not tied to a network device
    ''' (DeviceID &lt; 1).
    ''' </summary>
    Public Sub getSystemMonitors()
        If lstSystemMonitors.objDB IsNot Nothing Then
            lstSystemMonitors.RefreshList()
            Exit Sub
        End If
        Dim Where_statement As String = ""
        Dim SelectStatement As String = ""
        Dim columnList As String = ""
        Dim hidden As String = ""
        Dim FromStatement As String = ""
        Dim GroupBy As String = ""
        Dim SortField As String = ""
        Dim formatString As String = ""
        Dim filterString As String = ""
        Dim DefaultIconSet As String
        ' Monitor Name uses the plain name when the view is unfiltered or the monitor is on the
        ' filtered computer. Otherwise it adds "Computer - ". For sensors (action 8), What/256
        ' picks the label, so 256 gives Voltage, 512 Temperature and 1024 Fan Speed. Status: both
        ' counts 0 gives Success, FailCount > 0 gives Failed, negative gives Initializing,
        ' otherwise Warning. Reliability is Checks/(Fails+Checks)*100 rounded, so 95 checks and 5
        ' fails gives 95. Duration counts seconds since the last success when the computer has
        ' been silent 15+ minutes or the monitor is failing, and since the last failure otherwise.
        SelectStatement = LabListView_Agent_LinkFields() &
            "(select Name from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Name`,(select Comment from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Comment`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;'') as `Monitor SNMP OID`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;1;;Agents.`What`);;'') as `Monitor SNMP Community`,REPLACE(agents.Where;;'127.0.0.1';;'Localhost') as `Monitor Address`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;';; ');;IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;IF(Agents.CheckAction=8;;ELT(Agents.`What`/256;;'Voltage';;'Temperature';;'';;'Fan Speed';;'');;Agents.`What`))) as `Monitor Port`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;' ');;IF(Agents.CheckAction=8;;ELT(Agents.`What`/256;;'Voltage';;'Temperature';;'';;'Fan Speed';;'');;'')) as `Monitor Service`,ELT(Agents.CheckAction+1;;'DatabaseCheck';;IF(Agents.`Where` LIKE 'http%';;'Web Latency';;'Ping');;'TCP';;'UDP';;'SNMP';;'Perf';;ELT(Agents.`What`;;'File';;'Service';;'Disk';;'Registry';;'Process';;'EventLog';;'Exe';;'WMI');;'Bandwidth';;'Sensor') as `Monitor Action`,Agents.DataOut as `Monitor Send Data`,IF(Agents.FailCount>0;;H_Agents.LastFailData;;IF(Agents.WarningCount>0;;H_Agents.LastWarningData;;H_Agents.LastSuccessData)) as `Monitor Status information`,IF(Agents.FailCount=0 and Agents.WarningCount=0;;'Success';;IF(Agents.FailCount>0;;'Failed';;IF(agents.FailCount<0;;'Initializing';;'Warning'))) as `Monitor Status`,Agents.AgentID as `Monitor ID`,IF(Computers.computerid=" + CStr(m_ComputerID) + " or " + CStr(m_ComputerID) + "=0;;Agents.Name;;CONCAT(Computers.Name;;' - ';;Agents.Name)) as `Monitor Name`,Agents.interval as `Monitor Interval`,Agents.LastScan as `Monitor Scan Date`,DATE_ADD(agents.`LastScan`;;INTERVAL agents.`interval` SECOND) as `Monitor Next Scan`,Agents.LastFailed as `Monitor Fail Date`,Agents.FailCount as `Monitor Fail Count`,Round((H_Agents.Checks/(H_Agents.Fails+H_Agents.Checks))*100;;0) as `Monitor Reliablity`,H_Agents.LastSuccessDate as `Monitor Last Success Date`,H_Agents.LastSuccessData as `Monitor Success Data`,H_Agents.LastFailData as `Monitor Fail Data`,H_Agents.AgentStarted as `Monitor Install Date`,IF(IFNULL(TIMESTAMPDIFF(MINUTE;;computers.LastContact;;NOW());;0) >= 15 OR agents.FailCount>0;;TIMESTAMPDIFF(SECOND;;h_agents.LastSuccessDate;;NOW());;TIMESTAMPDIFF(SECOND;;h_agents.LastFailDate;;NOW())) as `Monitor Duration`"
        columnList = "Agent Name,Monitor Name,Monitor Action,Monitor Service,Monitor Status,Monitor Reliablity,Monitor Duration,Monitor Scan Date,Monitor Next Scan,Monitor Status information,Alert Template Name,Alert Template Comment"
        hidden = ""
        FromStatement = "from (((((((Agents LEFT JOIN h_Agents on Agents.AgentID=h_Agents.AgentID) left join Computers on Computers.ComputerID=Agents.ComputerID) Left Join groupagentscontrol on groupagentscontrol.AgentID=Agents.AgentID) Left Join groupAgents on GroupAgents.AgentID=groupagentscontrol.GroupAgentID)  LEFT JOIN clients ON computers.clientid = clients.clientid) LEFT JOIN locations on locations.LocationID=computers.LocationID) Left Join Contacts on Contacts.ContactID=Computers.ContactID) Left Join Computers TC on TC.Computerid=Agents.IDField"
        Where_statement = "Agents.CheckAction IN (5, 6, 8) AND (Computers.LastContact > Date_ADD(NOW(),interval -15 minute)) AND Agents.DeviceID < 1"
        ' Each filter matches either the computer that runs the monitor or the computer TC joined
        ' through Agents.IDField. So a monitor elsewhere that targets the filtered computer is
        ' listed too.
        If m_ComputerID > 0 Then Where_statement += " and (Computers.computerid=" + CStr(m_ComputerID) + " OR TC.ComputerID=" + CStr(m_ComputerID) + ")"
        If m_LocationID > 0 Then Where_statement += " and (Computers.locationid=" + CStr(m_LocationID) + " OR TC.locationid=" + CStr(m_LocationID) + ")"
        If m_ClientID > 0 Then Where_statement += " and (Computers.clientid=" + CStr(m_ClientID) + " OR TC.clientid=" + CStr(m_ClientID) + ")"
        SortField = ("agents.AgentID")
        GroupBy = "Monitor Fail Count"
        filterString = ""
        formatString = "Monitor Status,1,FFFFFF," + Hex(objConfig.Colors("AgentFail")).Substring(2) + ",2,,0,,,1,Success,0,000000," + Hex(objConfig.Colors("AgentOK")).Substring(2) + ",1,1,Initializing,0,FFFFFF,808080,1,1,Warning,0,FFFFFF," + Hex(objConfig.Colors("AgentWarning")).Substring(2) + ",1|Monitor Reliablity,0,000000,FFFFFF,2,0,0,,%|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Monitor Action,A,,,2,,0,,|Monitor Duration,A,,,1,,0,,|"
        DefaultIconSet = "36|"
        With (lstSystemMonitors)
            .SettingsName = "System Monitors"
            .objDB = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .FieldList = New ArrayList(SelectStatement.Trim.Split(","))
            .ColumnList = New ArrayList(columnList.Trim.Split(","))
            .HiddenList = New ArrayList(hidden.Trim.Split(","))
            .SQLBody = FromStatement
            .SQLWhere = Where_statement
            .IDColumn = SortField
            .SortField = GroupBy
            .GroupField = ""
            .SortOrder = 0
            .FormatControl = formatString
            .FilterControl = filterString
            .ImageList = objFrmMain.imgListNav
            .IconControl = DefaultIconSet
        End With

        LabListview_LinkMenus(lstSystemMonitors, "agents.ComputerID", "computers.ClientID", "computers.LocationID", 0, 0, "", "")
        lstSystemMonitors.RefreshList()
    End Sub

    ''' <summary>
    ''' Network-type monitors (actions 1, 2, 3, 4 and 7) on computers heard from in the last 15
    ''' minutes. The lazy setup and filters are the same as getSystemMonitors, but there is no
    ''' DeviceID condition and the Monitor Address column is shown.
    ''' </summary>
    Sub getRemoteAgentMonitors()
        If lstNetworkMonitors.objDB IsNot Nothing Then
            lstNetworkMonitors.RefreshList()
            Exit Sub
        End If
        Dim Where_statement As String = ""
        Dim SelectStatement As String = ""
        Dim columnList As String = ""
        Dim hidden As String = ""
        Dim FromStatement As String = ""
        Dim GroupBy As String = ""
        Dim SortField As String = ""
        Dim formatString As String = ""
        Dim filterString As String = ""
        Dim DefaultIconSet As String
        SelectStatement = LabListView_Agent_LinkFields() &
                  "(select Name from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Name`,(select Comment from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Comment`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;'') as `Monitor SNMP OID`,IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;1;;Agents.`What`);;'') as `Monitor SNMP Community`,REPLACE(agents.Where;;'127.0.0.1';;'Localhost') as `Monitor Address`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;';; ');;IF(Agents.CheckAction=4;;SubStr(Agents.DataOut;;Agents.`What`+1);;Agents.What)) as `Monitor Port`,IF(Agents.CheckAction=6;;REPLACE(Agents.DataOut;;'!!!';;' ');;'') as `Monitor Service`,ELT(Agents.CheckAction+1;;'DatabaseCheck';;IF(Agents.`Where` LIKE 'http%';;'Web Latency';;'Ping');;'TCP';;'UDP';;'SNMP';;'Perf';;ELT(Agents.`What`;;'File';;'Service';;'Disk';;'Registry';;'Process';;'EventLog';;'Exe';;'WMI');;'Bandwidth';;'Sensor') as `Monitor Action`,Agents.DataOut as `Monitor Send Data`,IF(Agents.FailCount>0;;H_Agents.LastFailData;;IF(Agents.WarningCount>0;;H_Agents.LastWarningData;;H_Agents.LastSuccessData)) as `Monitor Status information`,IF(Agents.FailCount=0 and Agents.WarningCount=0;;'Success';;IF(Agents.FailCount>0;;'Failed';;IF(agents.FailCount<0;;'Initializing';;'Warning'))) as `Monitor Status`,Agents.AgentID as `Monitor ID`,IF(Computers.computerid=" + CStr(m_ComputerID) + " or " + CStr(m_ComputerID) + "=0;;Agents.Name;;CONCAT(Computers.Name;;' - ';;Agents.Name)) as `Monitor Name`,Agents.interval as `Monitor Interval`,Agents.LastScan as `Monitor Scan Date`,DATE_ADD(agents.`LastScan`;;INTERVAL agents.`interval` SECOND) as `Monitor Next Scan`,Agents.LastFailed as `Monitor Fail Date`,Agents.FailCount as `Monitor Fail Count`,Round((H_Agents.Checks/(H_Agents.Fails+H_Agents.Checks))*100;;0) as `Monitor Reliablity`,H_Agents.LastSuccessDate as `Monitor Last Success Date`,H_Agents.LastSuccessData as `Monitor Success Data`,H_Agents.LastFailData as `Monitor Fail Data`,H_Agents.AgentStarted as `Monitor Install Date`,IF(IFNULL(TIMESTAMPDIFF(MINUTE;;computers.LastContact;;NOW());;0) >= 15 OR agents.FailCount>0;;TIMESTAMPDIFF(SECOND;;h_agents.LastSuccessDate;;NOW());;TIMESTAMPDIFF(SECOND;;h_agents.LastFailDate;;NOW())) as `Monitor Duration`"
        columnList = "Agent Name,Monitor Name,Monitor Address,Monitor Action,Monitor Status,Monitor Reliablity,Monitor Duration,Monitor Scan Date,Monitor Next Scan,Monitor Status information,Alert Template Name,Alert Template Comment"
        hidden = ""
        FromStatement = "from (((((((Agents LEFT JOIN h_Agents on Agents.AgentID=h_Agents.AgentID) left join Computers on Computers.ComputerID=Agents.ComputerID) Left Join groupagentscontrol on groupagentscontrol.AgentID=Agents.AgentID) Left Join groupAgents on GroupAgents.AgentID=groupagentscontrol.GroupAgentID)  LEFT JOIN clients ON computers.clientid = clients.clientid) LEFT JOIN locations on locations.LocationID=computers.LocationID) Left Join Contacts on Contacts.ContactID=Computers.ContactID) Left Join Computers TC on TC.Computerid=Agents.IDField"
        Where_statement = "Agents.CheckAction in (1,2,3,4,7) AND Computers.LastContact>Date_ADD(NOW(),interval -15 minute)"
        If m_ComputerID > 0 Then Where_statement += " and (Computers.computerid=" + CStr(m_ComputerID) + " OR TC.ComputerID=" + CStr(m_ComputerID) + ")"
        If m_LocationID > 0 Then Where_statement += " and (Computers.locationid=" + CStr(m_LocationID) + " OR TC.locationid=" + CStr(m_LocationID) + ")"
        If m_ClientID > 0 Then Where_statement += " and (Computers.clientid=" + CStr(m_ClientID) + " OR TC.clientid=" + CStr(m_ClientID) + ")"
        SortField = ("agents.AgentID")
        GroupBy = "Monitor Fail Count"
        filterString = ""
        formatString = "Monitor Status,1,FFFFFF," + Hex(objConfig.Colors("AgentFail")).Substring(2) + ",2,,0,,,1,Success,0,000000," + Hex(objConfig.Colors("AgentOK")).Substring(2) + ",1,1,Initializing,0,FFFFFF,808080,1,1,Warning,0,FFFFFF," + Hex(objConfig.Colors("AgentWarning")).Substring(2) + ",1|Monitor Reliablity,0,,,2,0,0,,%|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Monitor Action,A,,,2,,0,,|Monitor Duration,A,,,1,,0,,|"
        DefaultIconSet = "36|"
        With (lstNetworkMonitors)
            .SettingsName = "Network Monitors"
            .objDB = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .FieldList = New ArrayList(SelectStatement.Trim.Split(","))
            .ColumnList = New ArrayList(columnList.Trim.Split(","))
            .HiddenList = New ArrayList(hidden.Trim.Split(","))
            .SQLBody = FromStatement
            .SQLWhere = Where_statement
            .IDColumn = SortField
            .SortField = GroupBy
            .GroupField = ""
            .SortOrder = 0
            .FormatControl = formatString
            .FilterControl = filterString
            .ImageList = objFrmMain.imgListNav
            .IconControl = DefaultIconSet
        End With

        LabListview_LinkMenus(lstNetworkMonitors, "agents.ComputerID", "computers.LocationID", "computers.ClientID", 0, 0, "", "")
        lstNetworkMonitors.RefreshList()
    End Sub

    ''' <summary>
    ''' Unlike the other builders, this one re-applies its whole setup and clears the list on every
    ''' visit. So its permission-based WHERE is recomputed each time the tab is shown.
    ''' </summary>
    Private Sub GetRemoteNetworkMonitors()
        Dim strWhere As String = ""
        Dim FormatControl As String
        Dim filterControl As String = ""
        Dim IconControl As String

        ' A user limited to system-wide monitors sees monitors run by any computer in their
        ' computer list that point at a network device.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.System_wide_monitors_only) Then
            strWhere = $"Agents.ComputerId IN ({g_Permissions.ComputerList}) AND Agents.DeviceId > 0"
        Else
            ' Otherwise it collects the clients for which the user has Monitor_tab permission. It
            ' then keeps the permitted locations whose owning client, taken from
            ' objCache.LocationClientID, is one of them.
            Dim clientIDs = g_Permissions.ClientIDList
            Dim locIDList As New StringBuilder
            Dim clientWithPermission As New List(Of Integer)

            For Each client In clientIDs
                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Monitor_tab, client) Then
                    clientWithPermission.Add(client)
                End If
            Next

            'Combine all locationID's the user has permissions for
            For Each locID In g_Permissions.LocationIDList
                Dim loc As Integer = CInt(objCache.LocationClientID.Item(locID))
                If clientWithPermission.Contains(loc) Then
                    locIDList.Append(locID & ",")
                End If
            Next

            ' The trailing comma is cut off. For example, locations 3 (client 1) and 8 (client 2)
            ' with only client 1 permitted give "3," and then "3". With no location left, the
            ' condition is "FALSE", so the list shows nothing.
            If locIDList.Length > 0 Then strWhere = $"Agents.ComputerId IN ({g_Permissions.ComputerList}) AND Agents.DeviceId > 0 AND networkdevices.`LocationID` in ({locIDList.ToString.Substring(0, locIDList.Length - 1)})"
            If strWhere = "" Then strWhere = "FALSE"
        End If

        FormatControl = "Monitor Status,1,FFFFFF," & Hex(objConfig.Colors("AgentFail")).Substring(2) & ",2,,0,,,1,Success,0,000000," & Hex(objConfig.Colors("AgentOK")).Substring(2) & ",1|Monitor Reliablity,0,000000,FFFFFF,2,0,0,,%|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Monitor Action,A,,,2,,0,,|Current State Duration,A,,,1,,0,,|"
        IconControl = "36|"

        With (RemoteNetworkMonitorsLabListView)
            .SettingsName = "Remote Network Monitors"
            .objDB = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            ' Device, contact, client and location fields are followed by monitor fields that use
            ' the same ";;" trick. Device actions extend the ELT list, so 13 gives Device SNMP,
            ' and the SNMP split uses action 13. The duration threshold here is 60 minutes of
            ' device silence instead of 15, and a missing duration shows as 0.
            .FieldList = New ArrayList("networkDevices.DeviceID,networkDevices.IPAddress as `IP Address`,networkDevices.Name as `Device Name`,networkDevices.Description as `Device Description`,networkDevices.OpenPorts as `Open Ports`,networkDevices.SNMP as `SNMP Version`,IFNULL(networkDevices.SNMPComm;;locations.SNMPCommunity) as `SNMP Community Get String`,networkDevices.NETBIOS as `NetBIOS Name`,ELT(networkDevices.DeviceType+1;;'Network Device';;'Terminal';;'Printer';;'Computer';;'NAS Disk';;'VoIP Device';;'Camera/Scanner';;'Router';;'Firewall';;'Bridge';;'Network Switch';;'Wi-Fi Access Point';;'Multimedia Device';;'Home Automation';;'Programmable Logic Controller';;'UPS') as `Device Type`,networkDevices.MAC as `MAC Address`,networkDevices.LastContact as `Last Contact Date`,networkDevices.LastInventory as `Last Inventory Date`,networkDevices.OS,networkDevices.Interfaces,networkDevices.MonitorInterface,networkDevices.uptime as `Uptime`,networkDevices.datain as `Bytes Received`,networkDevices.dataout as `Bytes Sent`,networkDevices.Status,networkDevices.AssetDate as `Asset Date`,networkDevices.CommunitySet as `SNMP Community Set String`,networkDevices.SysName as `System Name`,networkDevices.SnmpTree as `SNMP OID Tree`,networkDevices.ManufacturerName as `Manufacturer Name`,networkDevices.ModelName as `Device Model Name`,networkDevices.CreationDate as `Date First Identified`,Contacts.ContactID,CONCAT(Contacts.FirstName;;' ';;Contacts.LastName) as `Contact`,Contacts.Email as `Contact Email`,Contacts.Phone as `Contact Phone`,Contacts.Cell as `Contact Cell`,Contacts.Address1 as `Contact Address1`,Contacts.Address2 as `Contact Address2`,Contacts.City as `Contact City`,Contacts.State as `Contact State`,Contacts.Zip as `Contact Zipcode`,Contacts.Fax as `Contact Fax`,Contacts.Pager as `Contact Pager`,Contacts.MSN as `Contact MSN`,Contacts.AIM as `Contact AIM`,Contacts.ICQ as `Contact ICQ`,Contacts.NetBiosName as `Contact Netbios`,Clients.ClientID,Clients.Name as `Client Name`,Clients.Address1 as `Client Address`,Clients.City as `Client City`,Clients.State as `Client State`,Clients.Zip as `Client Zipcode`,Clients.Address2 as `Client Address2`,CONVERT(IF(Clients.SupportMins>0;;Clients.SupportMins;;IF(Clients.SupportMins=0;;'None';;'Unlimited')) using UTF8) as `Client SupportMins`,Clients.Phone as `Clients Phone`,Clients.Fax as `Clients Fax`,Clients.Country as `Clients Country`,Locations.LocationID,CONCAT(Clients.Name;;'/';;Locations.Name) as `Client Location`,Locations.Name as `Location Name`,Locations.Address as `Location Address`,Locations.City as `Location City`,Locations.State as `Location State`,Locations.Zip as `Location Zipcode`,Locations.Phone as `Location Phone`,Locations.Fax as `Location Fax`,Locations.Country as `Location Country`,Locations.Router as `Location Router`,Locations.RouterPort as `Location Router Port`,(select Name from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Name`,(select Comment from AlertTemplate where AlertActionID=Agents.AlertAction) as `Alert Template Comment`,IF(Agents.CheckAction=13;;SubStr(Agents.DataOut;;Agents.`What`+1);;'') as `Monitor SNMP OID`,IF(Agents.CheckAction=13;;SubStr(Agents.DataOut;;1;;Agents.`What`);;'') as `Monitor SNMP Community`,REPLACE(agents.Where;;'127.0.0.1';;'Localhost') as `Monitor Address`,ELT(Agents.CheckAction+1;;'DatabaseCheck';;IF(Agents.`Where` LIKE 'http%';;'Web Latency';;'Ping');;'TCP';;'UDP';;'SNMP';;'Perf';;ELT(Agents.`What`;;'File';;'Service';;'Disk';;'Registry';;'Process';;'EventLog';;'Exe';;'WMI');;'Bandwidth';;'Sensor';;'Device Ping';;'Device TCP';;'Device UDP';;'Web-Based Enterprise Managment';;'Device SNMP') as `Monitor Action`,Agents.DataOut as `Monitor Send Data`,IF(Agents.FailCount>0;;H_Agents.LastFailData;;IF(Agents.WarningCount>0;;H_Agents.LastWarningData;;H_Agents.LastSuccessData)) as `Monitor Status information`,IF(Agents.FailCount=0 and Agents.WarningCount=0;;'Success';;IF(Agents.FailCount>0;;'Failed';;IF(agents.FailCount<0;;'Initializing';;'Warning'))) as `Monitor Status`,Agents.AgentID as `Monitor ID`,CONCAT(networkDevices.Name;;' - ';;Agents.Name) as `Monitor Name`,Agents.interval as `Monitor Interval`,Agents.LastScan as `Monitor Scan Date`,DATE_ADD(agents.`LastScan`;;INTERVAL agents.`interval` SECOND) as `Monitor Next Scan`,Agents.LastFailed as `Monitor Fail Date`,Agents.FailCount as `Monitor Fail Count`,Round((H_Agents.Checks/(H_Agents.Fails+H_Agents.Checks))*100;;0) as `Monitor Reliablity`,H_Agents.LastSuccessDate as `Monitor Last Success Date`,H_Agents.LastSuccessData as `Monitor Success Data`,H_Agents.LastFailData as `Monitor Fail Data`,H_Agents.AgentStarted as `Monitor Install Date`,IFNULL(IF(IFNULL(TIMESTAMPDIFF(MINUTE;;networkDevices.LastContact;;NOW());;0) >= 60 OR agents.FailCount>0;;TIMESTAMPDIFF(SECOND;;h_agents.LastSuccessDate;;NOW());;TIMESTAMPDIFF(SECOND;;h_agents.LastFailDate;;NOW()));; 0) as `Monitor Duration`,".Trim.Split(","))
            .ColumnList = New ArrayList("Monitor Name,Monitor Status,Current State Duration,Monitor Scan Date,Monitor Next Scan,Alert Template Name,Alert Template Comment".Trim.Split(","))
            .HiddenList = New ArrayList("Agents.`Interval` as `Hidden_Interval`,networkDevices.deviceId".Trim.Split(","))

            ' The inner join on deviceid keeps only monitors attached to a network device. The
            ' left join keeps monitors that have no h_agents row.
            .SQLBody = "FROM Agents JOIN networkdevices USING (deviceid) LEFT JOIN h_agents USING (agentid)"
            .SQLWhere = strWhere
            .IDColumn = "agents.AgentID"
            .SortField = "Monitor Fail Count"
            .GroupField = ""
            .SortOrder = 0
            .FormatControl = FormatControl
            .FilterControl = filterControl
            .ImageList = objFrmMain.imgListNav
            .IconControl = IconControl
        End With

        RemoteNetworkMonitorsLabListView.ClearList()
        LabListview_LinkMenus(RemoteNetworkMonitorsLabListView, "", "", "", 0, 0, "", "")
        RemoteNetworkMonitorsLabListView.RefreshList()
    End Sub

    ''' <summary>
    ''' Maps a clicked column to an ORDER BY expression through SetOrderby. Columns 6 and 7 both
    ''' sort by LastScan. The list is reloaded only when the sender is named lstSAgentDisplay.
    ''' </summary>
    Private Sub lstAlerts_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)

        Try
            Dim lstv As ListView
            lstv = sender
            Select Case e.Column
                Case 0
                    SetOrderby(mOrderBy, " Computers.ClientID,Computers.`Name`")
                Case 1
                    SetOrderby(mOrderBy, " agents.`Name`")
                Case 2
                    SetOrderby(mOrderBy, " agents.`Where`")
                Case 3
                    SetOrderby(mOrderBy, " agents.`What`")
                Case 4
                    SetOrderby(mOrderBy, " agents.FailCount")
                Case 5
                    SetOrderby(mOrderBy, " agents.LastFailed")
                Case 7
                    SetOrderby(mOrderBy, " agents.LastScan")
                Case 6
                    SetOrderby(mOrderBy, " agents.LastScan")
            End Select

            If lstv.Name = "lstSAgentDisplay" Then
                getSystemMonitors()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sorting of the locations list is left to SetListViewSorter, which sorts the rows already
    ''' loaded.
    ''' </summary>
    Private Sub lstLocationsDisplay_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstLocationsDisplay.ColumnClick
        Call SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Steps the selected tab's page number back one, stopping at 1. Other tabs are unaffected. F3
    ''' calls this with no sender.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If tabAlerts.SelectedTab Is tabAlerts_Alerts Then
                If PageNo > 1 Then PageNo -= 1
            ElseIf tabAlerts.SelectedTab Is tabAlerts_Tech Then
                If PageNo2 > 1 Then PageNo2 -= 1

            ElseIf tabAlerts.SelectedTab Is tabAlerts_Agents Then
                If PageNo3 > 1 Then PageNo3 -= 1

            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads whichever tab is selected. The monitor tabs are set up on the first visit and
    ''' refreshed after that. The locations tab is rebuilt each time. The wait cursor is reset after
    ''' the Try, so it is restored even when loading fails.
    ''' </summary>
    Friend Sub tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabAlerts.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If tabAlerts.SelectedTab IsNot Nothing Then
                If tabAlerts.SelectedTab Is tabAlerts_Alerts Then
                    getRemoteAgentMonitors()
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Tech Then
                    getSystemMonitors()
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Agents Then
                    ' Entering the database tab puts the default fail-count ordering back.
                    mOrderBy = " ORDER BY Agents.FailCount DESC,Agents.Name "
                    getDatabaseMonitors()
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Locations Then
                    GetLAgents()
                ElseIf tabAlerts.SelectedTab Is tabRemoteNetworkMonitors Then
                    GetRemoteNetworkMonitors()
                End If
            End If
        Catch
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' With KeyPreview on, these keys work wherever focus is in the form. F5 reloads, F6 and F8
    ''' close, F1 opens help, and F3 goes back a page.
    ''' </summary>
    Private Sub frmAlerts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim tabMain As TabControl
        Try
            tabMain = tabAlerts
            Select Case e.KeyCode
                Case Keys.F5
                    tab_Click(tabMain, Nothing)
                Case Keys.F8
                    Me.Close()
                Case Keys.F6
                    Me.Close()
                Case Keys.Delete
                    ' Ctrl+Alt+Delete is ignored. Delete acts only when focus is on the inner
                    ' ListView of the current tab's list. That list's lstMain is passed as the
                    ' sender, so DeleteAgent takes its ListView branch. The Locations tab has no
                    ' delete.
                    If e.Control And e.Alt Then Exit Sub
                    If tabAlerts.SelectedTab IsNot Nothing Then
                        If tabAlerts.SelectedTab Is tabAlerts_Alerts Then
                            If TypeOf lstNetworkMonitors.ActiveControl Is ListView Then
                                Call DeleteAgent(lstNetworkMonitors.lstMain, Nothing)
                            End If
                        ElseIf tabAlerts.SelectedTab Is tabAlerts_Tech Then
                            If TypeOf lstSystemMonitors.ActiveControl Is ListView Then
                                Call DeleteAgent(lstSystemMonitors.lstMain, Nothing)
                            End If
                        ElseIf tabAlerts.SelectedTab Is tabAlerts_Agents Then
                            If TypeOf lstDatabaseMonitors.ActiveControl Is ListView Then
                                Call DeleteAgent(lstDatabaseMonitors.lstMain, Nothing)
                            End If
                        ElseIf tabAlerts.SelectedTab Is tabAlerts_Locations Then
                        ElseIf tabAlerts.SelectedTab Is tabRemoteNetworkMonitors Then
                            If TypeOf RemoteNetworkMonitorsLabListView.ActiveControl Is ListView Then
                                DeleteAgent(RemoteNetworkMonitorsLabListView.lstMain, Nothing)
                            End If
                        End If

                    End If
                ' F9 and F10 cycle through the tabs and wrap around. With 5 tabs, F9 on index 0
                ' goes to 4 and F10 on index 4 goes to 0. The new tab is then loaded.
                Case Keys.F9
                    If tabMain.SelectedIndex = 0 Then
                        tabMain.SelectedIndex = (tabMain.TabCount - 1)
                    Else
                        tabMain.SelectedIndex -= 1
                    End If
                    tab_Click(tabMain, Nothing)
                Case Keys.F10
                    If tabMain.SelectedIndex = (tabMain.TabCount - 1) Then
                        tabMain.SelectedIndex = 0
                    Else
                        tabMain.SelectedIndex += 1
                    End If
                    tab_Click(tabMain, Nothing)
                Case Keys.F3
                    btnBack_Click(Nothing, Nothing)

                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F4
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error on KeyUp. Ex: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Returns at once when objDB is Nothing, which is the case before Load and after FormClosing
    ''' has cleared it.
    ''' </summary>
    Private Sub tmRefresh_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmRefresh.Elapsed
        Try

            If objDB Is Nothing Then Exit Sub

        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

    Private Sub frmAgentsList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Keys.Enter equals 13, the carriage-return character that Enter produces, so the
            ' keypress can be compared with it.
            If Asc(e.KeyChar) = Keys.Enter Then

                If tabAlerts.SelectedTab Is tabAlerts_Alerts Then
                    Call AgentOpen(lstNetworkMonitors, Nothing)
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Tech Then
                    Call AgentOpen(lstSystemMonitors, Nothing)
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Agents Then
                    Call AgentOpen(lstDatabaseMonitors, Nothing)
                ElseIf tabAlerts.SelectedTab Is tabAlerts_Locations Then
                    ' Opens the first selected location using its Tag, which GetLAgents set to the
                    ' LocationID. With nothing selected, the index throws and the error is
                    ' swallowed.
                    objFrmMain.OpenWindow_Location(lstLocationsDisplay, Nothing, CType(lstLocationsDisplay.SelectedItems(0).Tag, Integer))
                ElseIf tabAlerts.SelectedTab Is tabRemoteNetworkMonitors Then
                    AgentOpen(RemoteNetworkMonitorsLabListView, Nothing)
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes rows per page when the locations list is resized. This is skipped on a slow link
    ''' and when the list is hidden. A "TEST" item is added only so GetItemRect(0) has a row to
    ''' measure, and it is cleared straight after.
    ''' </summary>
    Private Sub lstLocationsDisplay_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLocationsDisplay.Resize
        Try

            If objConfig.SlowLink Then Exit Sub
            Dim LstV As ListView = CType(sender, ListView)

            Dim FixItem As Boolean = False

            If LstV.Visible Then
                If LstV.Items.Count = 0 Then
                    LstV.Items.Add("TEST")
                    FixItem = True
                End If

                ARecordsPerPage = Math.Max(10, ((LstV.Bounds.Height \ LstV.GetItemRect(0).Height) - 2))
                If FixItem Then LstV.Items.Clear()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the selected tab the same way F5 does.
    ''' </summary>
    Private Sub mitmRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitmRefresh.Click
        Try
            tab_Click(tabAlerts, Nothing)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Looks up each selected monitor's ComputerID and opens that computer's window. An ID of 0, or
    ''' the "-9999" default when no row is found, is skipped. The selection is cleared afterwards.
    ''' </summary>
    Private Sub OpenComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            Dim lstv As ListView = Nothing
            If TypeOf sender Is MenuItem Then
                lstv = CType(CType(CType(sender, MenuItem).GetContextMenu, ContextMenu).SourceControl, ListView)
            ElseIf TypeOf sender Is ListView Then
                lstv = CType(sender, ListView)
            End If
            For Each lvItem As ListViewItem In lstv.SelectedItems
                Dim Wait As String = objDB.GetValue("Select ComputerID From Agents Where AgentID=" + CInt(lvItem.Tag).ToString(), "-9999")
                If CInt(Wait) > 0 Then
                    objFrmMain.OpenWindow_Computer(Nothing, e, CInt(Wait))
                End If
            Next
            lstv.SelectedItems.Clear()
        Catch
        End Try
    End Sub

End Class
