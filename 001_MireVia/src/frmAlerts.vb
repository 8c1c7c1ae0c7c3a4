' Shows alerts, messages, technician status and ignored alerts in one tabbed window, and the
' constructor's IDs decide which tabs survive and what the alert query filters on. Load sets the
' icon, bounds and tooltips. It then drops tabs the user lacks permission for, sets the title,
' adds plugin tabs when no ID is positive, and calls displayData. displayData picks the mode from
' the sign of the computer ID, and getAlerts configures the shared alert list only on its first
' call. Later tab clicks and F-keys reload the selected tab through tab_Click. Closing notifies
' plugins, saves list settings and bounds, and disposes the tooltip.
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Public Class frmAlerts
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set in Load from objdbfrmauto before any loader runs. getTechs, getMSGs and getIgnoredAlerts
    ''' query through it, and getAlerts hands it to lstAlerts.
    ''' </summary>
    Private objDB As db
    ''' <summary>
    ''' Created by refreshToolTips during Load and disposed in Closing; the tab mouse handlers read
    ''' and write it in between.
    ''' </summary>
    Private tTip As ToolTip
    ''' <summary>
    ''' Its sign selects the mode in displayData: negative shows messages and technicians, positive
    ''' shows one computer's alerts, and zero shows alerts for all computers. Load also copies it
    ''' into lstAlerts.Tag.
    ''' </summary>
    Private m_ComputerID As Integer
    Private m_ClientID As Integer
    Private m_locationID As Integer
    Private m_title As String
    Public Sub New(Optional ByVal ComputerID As Integer = 0, Optional ByVal locationID As Integer = 0, Optional ByVal ClientID As Integer = 0, Optional ByVal SQLWhere As String = "", Optional ByVal Title As String = "")
        ' Only stores the IDs and title here; nothing is queried until the Load event.
        MyBase.New()
        m_ComputerID = ComputerID
        m_locationID = locationID
        m_ClientID = ClientID
        m_title = Title
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        modUtil.ModCombos(Me)
    End Sub
    ''' <summary>
    ''' Finds the tab under the cursor with TestTab and updates the control's tooltip only when the
    ''' text differs, so it is not re-set on every mouse move. If the lookup or tooltip call throws,
    ''' the exception is swallowed and the old tooltip stays.
    ''' </summary>
    Private Sub tabAlerts_MouseMove(sender As Object, e As MouseEventArgs) Handles tabAlerts.MouseMove
        Try
            Dim tabC As TabControl = CType(sender, TabControl)
            Dim ToolTipForThisControl As String = tTip.GetToolTip(tabC)
            If ToolTipForThisControl <> tabC.TabPages(TestTab(tabC, New System.Drawing.Point(e.X, e.Y))).ToolTipText Then
                tTip.SetToolTip(tabC, tabC.TabPages(TestTab(tabC, New System.Drawing.Point(e.X, e.Y))).ToolTipText)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Clears the tab control's tooltip when the pointer leaves, so the last tab's text does not
    ''' linger.
    ''' </summary>
    Private Sub tabAlerts_MouseLeave(sender As Object, e As System.EventArgs) Handles tabAlerts.MouseLeave
        Try
            Dim tabC As TabControl = CType(sender, TabControl)
            tTip.SetToolTip(tabC, Nothing)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Always creates a fresh ToolTip, even when ShowToolTips is off. The object must exist because
    ''' MouseMove, MouseLeave and Closing use it without checks, but it is only filled when the
    ''' setting is true.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, modToolTips.ToolTipType.Default)
                tTip.SetToolTip(.btnSendMsg, Justify("Send Message to the selected User.", 30))
            End If
        End With
    End Sub
    ''' <summary>
    ''' One Try wraps the whole plugin loop, so a plugin that throws in AlertsClose stops the
    ''' remaining plugins from being notified. Closing still continues with saving settings.
    ''' </summary>
    Private Sub frmAlerts_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            For Each T As ITabs In objPlugin.TabPlugin
                T.AlertsClose()
            Next
        Catch ex As Exception
        End Try

        ' List column settings are persisted only when the user left the list's save-on-exit menu
        ' item checked.
        If Me.lstAlerts.SaveSettingsOnExitToolStripMenuItem.Checked = True Then
            Me.lstAlerts.SaveListInfo()
        End If
        Settings.setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
        tTip.Dispose()
    End Sub
    ''' <summary>
    ''' The order matters: objDB must be assigned before displayData runs at the end. The tabs must
    ''' be pruned by permission before displayData decides which tabs remain.
    ''' </summary>
    Private Sub frmAlerts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objDB = objdbfrmauto
        ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own. The icon is
        ' cloned, and the handle is then released with DestroyIcon so it does not leak.
        Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(26), Bitmap).GetHicon
        Using tmpIcon As Drawing.Icon = Drawing.Icon.FromHandle(hIcon)
            Me.Icon = CType(tmpIcon.Clone, Drawing.Icon)
        End Using
        LibWrap.DestroyIcon(hIcon)
        ' KeyPreview lets frmAlerts_KeyUp see keys pressed while a child control such as the list
        ' has focus.
        Me.KeyPreview = True
        Settings.getObjectBounds(Me)
        refreshToolTips()
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AlertsTechnicians_Read_permission) Then
            Me.tabAlerts.TabPages.Remove(tabAlerts_Ignored)
        End If
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactsLocations_Read_permission) Then
            Me.lstTechs.Visible = False
        End If
        Me.lstAlerts.Tag = m_ComputerID
        Me.buildMenus()
        Try
            ' Title precedence is computer, then location, then client, then the caller's title.
            ' When QAMode is true, the designer title is kept.
            If m_ComputerID > 0 Then
                If CBool(objConfig.Prop("QAMode", "False")) = False Then
                    Me.Text = "Alerts for " & getComputerName(m_ComputerID)
                End If
            ElseIf m_locationID > 0 Then
                If CBool(objConfig.Prop("QAMode", "False")) = False Then
                    Me.Text = "Alerts for " & getLocationName(m_locationID, "Not Selected")
                End If
            ElseIf m_ClientID > 0 Then
                If CBool(objConfig.Prop("QAMode", "False")) = False Then
                    Me.Text = "Alerts for " & getClientName(m_ClientID, "Not Selected")
                End If
            Else
                If CBool(objConfig.Prop("QAMode", "False")) = False Then
                    If Not m_title = "" Then
                        ' Long titles are cut to 60 characters; for example, a 75-character title
                        ' keeps its first 60, and a 40-character title is kept whole.
                        Me.Text = m_title.Substring(0, Math.Min(m_title.Length, 60))
                    End If
                End If
                ' Plugin tabs are added only in the branch where no computer, location or client
                ' ID is positive. A plugin whose AlertsInit throws is logged and skipped, so the
                ' other plugins still load.
                For Each T As ITabs In objPlugin.TabPlugin
                    Try
                        Dim Tab = T.AlertsInit
                        If Tab IsNot Nothing Then
                            tabAlerts.TabPages.Add(Tab)
                        End If
                    Catch ex As Exception
                        logEvent(String.Format("Error loading alert tab for {0}: {1}", T.Name, ex.Message))
                    End Try
                Next
            End If
        Catch
        End Try
        ' Runs outside the Try, so it still loads data when a name lookup above throws.
        displayData()
    End Sub
    ''' <summary>
    ''' Builds three context menus, and every new item routes its Click to sendCommand with the
    ''' clicked MenuItem as sender. Only managers get a cloned copy of the main form's out-of-office
    ''' status menu, retitled "Set Location", on the technician list.
    ''' </summary>
    Public Sub buildMenus()
        Dim cmTabTech As New ContextMenu
        Dim newMenu As MenuItem

        newMenu = New MenuItem
        newMenu.Text = "Send Message to Tech"
        AddHandler newMenu.Click, AddressOf sendCommand
        cmTabTech.MenuItems.Add(newMenu)
        If g_Permissions.User.Manager Then
            Dim newMenu2 = CType(objFrmMain.StatusMenu_OutOffice.CloneMenu, MenuItem)
            newMenu2.Text = "Set Location"
            cmTabTech.MenuItems.Add(newMenu2)
        End If
        Me.lstTechs.ContextMenu = cmTabTech

        Dim cmTabMessage As New ContextMenu
        newMenu = New MenuItem
        newMenu.Text = "Clear Messages"
        AddHandler newMenu.Click, AddressOf sendCommand
        cmTabMessage.MenuItems.Add(newMenu)
        Me.lstMSGS.ContextMenu = cmTabMessage

        Dim cmTabIgnore As New ContextMenu
        newMenu = New MenuItem
        newMenu.Text = "Unignore Alert"
        AddHandler newMenu.Click, AddressOf sendCommand
        cmTabIgnore.MenuItems.Add(newMenu)
        Me.lstIgnoredAlerts.ContextMenu = cmTabIgnore
    End Sub
    ''' <summary>
    ''' Each Remove has its own Try, so a failed removal does not skip the data load. For example, a
    ''' ComputerID of -1 drops the Alerts and Ignored tabs and loads messages and technicians. A
    ''' ComputerID of 42 drops Messages and loads that computer's alerts.
    ''' </summary>
    Friend Sub displayData()
        Try
            If m_ComputerID < 0 Then
                Try
                    Me.tabAlerts.TabPages.Remove(Me.tabAlerts_Alerts)
                Catch
                End Try
                Try
                    Me.tabAlerts.TabPages.Remove(Me.tabAlerts_Ignored)
                Catch
                End Try
                Me.getMSGs()
                Me.getTechs()
            ElseIf m_ComputerID > 0 Then
                Try
                    Me.tabAlerts.TabPages.Remove(Me.tabAlerts_Messages)
                Catch
                End Try
                Me.getAlerts()
            Else
                Me.getAlerts()
            End If
            Try
                ' The technician tab is removed in every mode, so technicians appear only in the
                ' messages view that getTechs fills.
                Me.tabAlerts.TabPages.Remove(Me.tabAlerts_Tech)
            Catch
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Overload with the EventHandler signature, so the reload can be attached to events.
    ''' </summary>
    Private Sub displayData(sender As Object, e As EventArgs)
        displayData()
    End Sub
    Delegate Sub GetAlertsDelegate()
    ''' <summary>
    ''' Exits without touching the list when the user lacks ContactsLocations read permission.
    ''' Otherwise it lists every user whose status is above 0, sorted by name.
    ''' </summary>
    Sub getTechs()
        Dim tCount As Integer
        Dim drC As DataRow
        Dim newMsg As String
        Dim bColor1, fColor1 As Color
        Dim lvsX As ListViewState
        Dim dsTechs As DataSet
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactsLocations_Read_permission) = False Then Exit Sub
        ' The loop reads columns by position (0 Name, 1 UserID, 2 Status, 3 ClientID, 4 StatusMSG,
        ' 5 Online), so reordering this select list breaks the row mapping.
        Me.objDB.SQLString = "select Users.Name ,Users.UserID,Users_Extend.Status,Users_Extend.ClientID,Users_Extend.StatusMSG,Users_Extend.Online " & _
         " From Users Inner JOIN Users_Extend on Users.UserID=Users_Extend.UserID Where Users_Extend.Status>0 Order BY Users.Name"
        ' PrepareListView returns the state that FinishListView takes back after the fill, so the
        ' two calls must stay paired around the item adds.
        lvsX = PrepareListView(lstTechs)
        Me.lstTechs.GridLines = False
        tCount = 0

        dsTechs = Me.objDB.ExecuteDataTable(Me.objDB.SQLString)
        If dsTechs IsNot Nothing AndAlso dsTechs.Tables(0).Rows.Count > 0 Then
            For Each drC In dsTechs.Tables(0).Rows
                ' swapColor alternates the row background, starting from the default Color value.
                bColor1 = swapColor(bColor1)
                newMsg = ""
                ' Status 1, 2 and 3 map to IN, BUSY and OUT; any other positive status leaves the
                ' column blank.
                If CInt(drC(2)) = 1 Then
                    newMsg = "IN"
                ElseIf CInt(drC(2)) = 2 Then
                    newMsg = "BUSY"
                ElseIf CInt(drC(2)) = 3 Then
                    newMsg = "OUT"
                End If
                Dim comment As String = drC(4).ToString
                ' A user attached to a client shows "At <client name>" instead of their status
                ' message; for example, ClientID 3 replaces the message with that client's name.
                If CInt(drC(3)) > 0 Then comment = "At " & getClientName(CInt(drC(3)), "Not Selected")
                With Me.lstTechs.Items.Add(FormatString(drC(0).ToString, FormatStringType.ToLowerUpperFirst))
                    .UseItemStyleForSubItems = False
                    .Tag = CInt(drC(1))
                    .ForeColor = fColor1
                    ' Users whose Online column is 1 are drawn in blue.
                    If CInt(drC(5)) = 1 Then .ForeColor = Color.Blue
                    .BackColor = bColor1
                    .SubItems.Add(newMsg).BackColor = bColor1
                    .SubItems.Add(comment).BackColor = bColor1
                End With
                tCount += 1
            Next
        End If
        Try
            ' Wrapped in Try because dsTechs is Nothing when the query returns no DataSet.
            dsTechs.Dispose()
        Catch
        End Try
        dsTechs = Nothing
        FinishListView(lvsX, True)
    End Sub
    ''' <summary>
    ''' Reads the current user's Messages field, which holds records separated by "|" whose fields
    ''' are separated by "~" as id~text~detail. A record with "~" but fewer than three fields throws
    ''' here, and the exception goes to the caller's Try.
    ''' </summary>
    Sub getMSGs()
        Dim bColor1, fColor1 As Color
        Dim lvsX As ListViewState
        Dim sMSGS, newMsgs(), NewMSG() As String
        lvsX = PrepareListView(lstMSGS)
        Me.lstMSGS.GridLines = False
        sMSGS = Me.objDB.GetValue("select Users_Extend.Messages From Users_Extend Where Users_Extend.UserID=" & g_Permissions.User.UserID, _
                                  "-9999")
        ' With "5~Hi~Ann|6~Yo~Bob" the added "|" gives three pieces, "5~Hi~Ann", "6~Yo~Bob" and
        ' "". The empty piece has no "~" and is skipped. A value with neither separator adds no
        ' items.
        If sMSGS.IndexOf("|") > -1 Then sMSGS = sMSGS & "|"
        newMsgs = sMSGS.Split("|"c)
        For Each sMSGS In newMsgs
            If sMSGS.IndexOf("~") > -1 Then
                NewMSG = sMSGS.Split("~"c)
                bColor1 = swapColor(bColor1)
                With lstMSGS.Items.Add(NewMSG(1))
                    .UseItemStyleForSubItems = False
                    .Tag = NewMSG(0)
                    .ForeColor = fColor1
                    .BackColor = bColor1
                    .SubItems.Add(NewMSG(2)).BackColor = bColor1
                End With
            End If
        Next
        FinishListView(lvsX, True)
    End Sub
    ''' <summary>
    ''' Once m_objdb is set on the first call, later calls only refresh. The where clause, columns
    ''' and formats are therefore fixed from the first call for the life of the form.
    ''' </summary>
    Sub getAlerts()
        If Me.lstAlerts.m_objdb IsNot Nothing Then
            Me.lstAlerts.RefreshList()
            Exit Sub
        End If
        Dim sqlWhere As String = ""
        Dim sqlBody As String = ""
        Dim sqlFields As String = ""
        Dim sqlhidden As String = ""
        Dim sqlExtra As String = ""
        Dim sqlIDColumn As String = ""
        Dim sqlSortField As String = ""
        Dim sqlGroupField As String = ""
        Dim sqlFilterField As String = ""
        Dim sqlFormat As String = ""
        Dim sqlIcon As String = ""

        sqlWhere = ""
        ' FieldList is split on commas, so SQL function arguments here are separated with ";;"
        ' instead, which keeps each expression in one field. For example, severity 1 reads
        ' Informational, 2 Warning, 3 or 4 Error, 5 Critical, and a NULL or out-of-range value
        ' falls back to Informational through IFNULL around ELT.
        sqlFields = "Contacts.ContactID,CONCAT(Contacts.FirstName;;' ';;Contacts.LastName) as `Contact`,Contacts.Email as `Contact Email`,Contacts.Phone as `Contact Phone`,Contacts.Cell as `Contact Cell`," & _
                    "Contacts.Address1 as `Contact Address1`, Contacts.Address2 as `Contact Address2`, Contacts.City as `Contact City`, Contacts.State as `Contact State`, Contacts.Zip as `Contact Zipcode`, " & _
                    " Contacts.Fax as `Contact Fax`, Contacts.Pager as `Contact Pager`,  " & _
                    "Contacts.MSN as `Contact MSN`, Contacts.AIM as `Contact AIM`, Contacts.ICQ as `Contact ICQ`, " & _
                    "Contacts.NetBiosName as `Contact Netbios`," & _
                    "Clients.ClientID,Clients.Name as `Client Name`,Clients.Address1 as `Client Address`,Clients.City as `Client City`," & _
                   "Clients.State as `Client State`,Clients.Zip as `Client Zipcode`,Clients.Address2 as `Client Address2`," & _
                   "CONVERT(IF(Clients.SupportMins>0;;Clients.SupportMins;;IF(Clients.SupportMins=0;;'None';;'Unlimited')) using UTF8) as `Client SupportMins`" & _
                   ",Clients.Phone as `Clients Phone`,Clients.Fax as `Clients Fax`,Clients.Country as `Clients Country`" & _
                   ",Locations.LocationID,CONCAT(Clients.Name;;'/';;Locations.Name) as `Client Location`" & _
                   ",Locations.Name as `Location Name`,Locations.Address as `Location Address`,Locations.City as `Location City`,Locations.State as `Location State`,Locations.Zip as `Location Zipcode`" & _
                   ",Locations.Phone as `Location Phone`,Locations.Fax as `Location Fax`,Locations.Country as `Location Country`,Locations.Router as `Location Router`" & _
                   ",Locations.RouterPort as `Location Router Port`" & _
                   ",Computers.Version as `Agent OS Version`,Computers.ServiceVersion as `Agent Version`,computers.Comment as `Agent Comment`,Computers.LastContact as `Agent Last Contact Date`" & _
                   ",Computers.LastInventory as `Agent Last Inventory Date`,Computers.CPUUsage as `Agent CPU Usage`,Computers.TotalMemory as `Agent Memory Total`," & _
                   "Computers.MemoryAvail as `Agent Memory Avail`,Computers.RouterAddress as `Agent Router Address`" & _
                   ",Convert(IF(Computers.Uptime=-1;;'Shutdown';;IF(Computers.Uptime<-1;;'Standby';;CONCAT(Computers.Uptime;;' mins'))) using utf8) as `Agent Uptime`,Computers.DataIn as `Agent Bytes IN`,Computers.DataOut as `Agent Bytes Out`," & _
                   "Computers.MAC as `Agent MAC`,Computers.DateAdded as `Agent Install Date`" & _
                   ",Computers.BiosName as `Agent Mainboard`,Computers.BiosVer as `Agent Serial Number`, Computers.BiosFlash as `Agent Bios`" & _
                   ",IFNULL(Computers.Name;;'SYSTEM') as `Agent Name`" & _
                   ",Convert(IF(INSTR(Computers.Username;;';;')>0;;LEFT(Computers.Username;;Instr(Computers.UserName;;';;')-1);;Computers.Username) using utf8) as `Agent User`" & _
                   ",Computers.OS as `Agent Operating System`,Computers.Domain as `Agent Windows Domain`,Computers.BiosMFG as `Agent Manufacturer`,Computers.LocalAddress as `Agent IP Address`," & _
                   "Computers.AssetTag as `Agent Asset Tag`,Computers.AssetDate as `Agent Asset Date`" & _
                   ",CONVERT(IF(Computers.LastContact>DATE_ADD(NOW();;interval -15 Minute);;'Online';;'Offline') using utf8) as `Agent Status`" & _
                   ",AlertDate as `Alert Date`,Severity as `Alert Level`,IFNULL(ELT(Severity;;'Informational';;'Warning';;'Error';;'Error';;'Critical');;'Informational') as `Alert Severity`" & _
                   ", Source as `Alert Source`,Message as `Alert Message`,AlertID"
        sqlFilterField = "Client Name,Agent Name,Alert Source,Alert Severity,Alert Date,Alert Message"
        ' AlertID and Alert Level are fetched but hidden. Alert Level still drives the icon rule
        ' in sqlIcon.
        sqlhidden = "AlertID,Alert Level"
        ' Left joins keep alerts that have no computer, client, location or contact. Alerts
        ' without a computer show "SYSTEM" as Agent Name through the IFNULL in the field list.
        sqlBody = " from (((alerts left join computers on computers.computerid=alerts.computerid) LEFT JOIN clients ON alerts.clientid = clients.clientid) LEFT JOIN locations on locations.LocationID=alerts.LocationID) Left Join Contacts on Contacts.ContactID=Computers.ContactID"
        Dim clientFilter As String = ""
        ' The closing ")" is appended only when clientFilter is non-empty, to balance the " AND ("
        ' passed as the first prefix.
        clientFilter = ClientWhere(" AND (", False, "Computers", False, Nothing) & ClientWhere(" OR ", False, "Clients", False, Nothing)
        ' Filter precedence here is computer, then client, then location. With ClientID 3 and
        ' LocationID 8 both set, only client 3 is used.
        If m_ComputerID > 0 Then
            sqlWhere = "alerts.ComputerID=" & m_ComputerID & clientFilter & IIf(clientFilter <> "", ")", "").ToString
        ElseIf m_ClientID > 0 Then
            sqlWhere = "computers.ClientID=" & m_ClientID & clientFilter & IIf(clientFilter <> "", ")", "").ToString
        ElseIf m_locationID > 0 Then
            sqlWhere = "computers.LocationID=" & m_locationID & clientFilter & IIf(clientFilter <> "", ")", "").ToString
        Else
            ' " 1 " is an always-true condition, so clientFilter can follow it with AND when no
            ' computer, client or location is given.
            sqlWhere = " 1 " & clientFilter & IIf(clientFilter <> "", ")", "").ToString
        End If
        sqlIDColumn = "alerts.AlertID"
        sqlSortField = "Alert Date"
        sqlGroupField = ""
        sqlExtra = ""
        clientFilter = ""
        ' The four severity colors and descriptions fill placeholders {0}-{3} and {4}-{7} of the
        ' format string below in matching order.
        Dim format_Info_back_Color As String = getAlertColorString(5)
        Dim format_Warning_back_color As String = getAlertColorString(4)
        Dim format_error_back_color As String = getAlertColorString(2)
        Dim format_Critical_back_color As String = getAlertColorString(1)

        Dim format_Info_description As String = getAlertSeverityDescription(5)
        Dim format_Warning_description As String = getAlertSeverityDescription(4)
        Dim format_error_description As String = getAlertSeverityDescription(2)
        Dim format_Critical_description As String = getAlertSeverityDescription(1)

        sqlFormat = "Alert Severity,	1,,,2,,0,,,1,{4},1,{0},,0,1,{5},1,{1},,0,1,{6},1,{2},,0,1,{7},1,{3},,0|"
        sqlFormat = String.Format(sqlFormat, format_Info_back_Color, format_Warning_back_color, format_error_back_color, format_Critical_back_color, format_Info_description, format_Warning_description, format_error_description, format_Critical_description)
        sqlIcon = "0|Alert Level|1,1,1|1,2,3|1,3,4|1,4,4|1,5,4"
        With Me.lstAlerts
            .SettingsName = "Active Alerts"
            .m_objdb = Me.objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            .FieldList = New ArrayList(sqlFields.Trim.Split(","c))
            .ColumnList = New ArrayList(sqlFilterField.Trim.Split(","c))
            .HiddenList = New ArrayList(sqlhidden.Trim.Split(","c))
            .SQLBody = sqlBody
            .SQLWhere = sqlWhere
            .IDColumn = sqlIDColumn
            .SortField = sqlSortField
            .GroupField = sqlGroupField
            ' Sorting descending on Alert Date lists the newest alerts first.
            .SortOrder = SortOrder.Descending
            .FormatControl = sqlFormat
            .FilterControl = sqlExtra
            .ImageList = Me.imgsAlerts
            .IconControl = sqlIcon
        End With
        sqlFields = Nothing
        sqlFilterField = Nothing
        sqlhidden = Nothing
        sqlBody = Nothing
        sqlIDColumn = Nothing
        sqlSortField = Nothing
        sqlGroupField = Nothing
        sqlFormat = Nothing
        sqlExtra = Nothing
        sqlIcon = Nothing
        sqlWhere = Nothing
        LabListview_LinkMenus(lstAlerts, "computers.ComputerID", "clients.ClientID", "locations.LocationID", 0, 0, "", "")
        Me.lstAlerts.RefreshList()
    End Sub

    ''' <summary>
    ''' Loads only when the Ignored tab is clicked, never during Load. Inner joins to agents and
    ''' computers leave out ignored entries without a matching agent or computer, and every error is
    ''' swallowed.
    ''' </summary>
    Public Sub getIgnoredAlerts()
        Try
            Dim dsIgnored As DataSet
            Dim lvsX As ListViewState = PrepareListView(lstIgnoredAlerts)
            Me.lstIgnoredAlerts.GridLines = True
            ' In the MySQL literal '\\' is one backslash, so PCName reads "Client\Computer". It
            ' becomes "SYSTEM" when the computer has no client, because CONCAT with NULL yields
            ' NULL.
            Me.objDB.SQLString = "select LastScan, Agents.Name, AlertMessage, AlertID, IFNULL(Convert(CONCAT(Clients.name ,'\\',Computers.Name) Using Latin1),'SYSTEM') as PCName, ifnull(agents.ComputerID,0) as ComputerID,databasealertsignored.FieldName,databasealertsignored.AlertTime from ((databasealertsignored JOIN agents Using (AgentID)) join computers on computers.computerid = databasealertsignored.computerid) left join clients on clients.clientid = computers.clientid "

            dsIgnored = Me.objDB.ExecuteDataTable(Me.objDB.SQLString)
            If dsIgnored IsNot Nothing AndAlso dsIgnored.Tables(0).Rows.Count > 0 Then
                Dim bColor As Color
                For Each drC As DataRow In dsIgnored.Tables(0).Rows
                    bColor = swapColor(bColor)
                    With Me.lstIgnoredAlerts.Items.Add(drC("PCName").ToString)
                        .UseItemStyleForSubItems = False
                        ' The tag has the form "ComputerID:AlertID", for example "42:7".
                        ' lstIgnoredAlerts_DoubleClick splits it on ":" and converts both parts to integers.
                        ' ComputerID falls back to 0 when the agent has none.
                        .Tag = CInt(drC("ComputerID")) & ":" & CInt(drC("AlertID"))
                        .BackColor = bColor
                        .SubItems.Add(drC("Name").ToString).BackColor = bColor
                        .SubItems.Add(drC("FieldName").ToString).BackColor = bColor
                        .SubItems.Add(drC("AlertTime").ToString()).BackColor = bColor
                    End With
                Next
                bColor = Nothing
            End If
            Try
                dsIgnored.Dispose()
                dsIgnored = Nothing
            Catch
            End Try
            FinishListView(lvsX, True)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lstAlerts_DoubleClick(sender As Object, e As System.EventArgs)
        objFrmMain.OpenWindow_Computer(sender, e)
    End Sub


    ''' <summary>
    ''' Reloads only the selected tab. Plugin and alert tabs fall to getAlerts, which refreshes the
    ''' shared alert list. Exit Try for the technician tab still reaches the cursor reset below.
    ''' </summary>
    Friend Sub tab_Click(sender As Object, e As System.EventArgs) Handles tabAlerts.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If tabAlerts.SelectedTab IsNot Nothing Then
                Select Case tabAlerts.SelectedTab.Name
                    Case "tabAlerts_Tech"
                        Exit Try
                    Case "tabAlerts_Messages"
                        getTechs()
                        Me.getMSGs()
                    Case "tabAlerts_Ignored"
                        getIgnoredAlerts()
                    Case Else
                        getAlerts()
                End Select
            End If
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Re-entry guard for KeyUp, so a key released while the delete confirmation box is open cannot
    ''' start a second handler run.
    ''' </summary>
    Private re As Boolean
    Private Sub frmAlerts_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If re Then Exit Sub
        re = True
        Try
            Dim TC As TabControl = Me.tabAlerts
            Select Case e.KeyCode
                Case Keys.F5
                    tab_Click(TC, Nothing)
                Case Keys.F8, Keys.F6
                    Me.Close()
                Case Keys.Delete
                    ' Ctrl+Alt+Delete is ignored; Exit Sub inside the Try still runs Finally,
                    ' which resets the guard.
                    If e.Control And e.Alt Then Exit Sub
                    If tabAlerts.SelectedTab.Text.StartsWith("Active Alerts") Then
                        If MessageBox.Show(Me, "Delete Alerts?", "Delete these Alerts?", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                            For Each li As ListViewItem In lstAlerts.SelectedItems
                                ' Each selected row's Tag is converted with CInt, so only an
                                ' integer AlertID is placed into the delete statement.
                                objdbCMD.SQLString = "delete from alerts where AlertID = " & CInt(li.Tag)
                                objdbCMD.Execute(objdbCMD.SQLString)
                            Next
                        End If
                    End If
                    ' Selection is cleared and the tab is reloaded even when the user cancelled or
                    ' another tab was active.
                    lstAlerts.SelectedItems.Clear()
                    tab_Click(TC, Nothing)
                Case Keys.F9
                    ' F9 moves to the previous tab and wraps; with three tabs, index 0 goes to 2.
                    ' F10 below wraps the other way, from 2 to 0.
                    If TC.SelectedIndex = 0 Then
                        TC.SelectedIndex = TC.TabCount - 1
                    Else
                        TC.SelectedIndex -= 1
                    End If
                    tab_Click(TC, Nothing)
                Case Keys.F10
                    If TC.SelectedIndex = TC.TabCount - 1 Then
                        TC.SelectedIndex = 0
                    Else
                        TC.SelectedIndex += 1
                    End If
                    tab_Click(TC, Nothing)
                Case Keys.F3
                    Me.lstAlerts.btnPagePrevious.PerformClick()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F4
                    Me.lstAlerts.btnPageNext.PerformClick()
                Case Keys.Enter, Keys.Return
                    ' Enter opens the computer window unless focus is in the page-number box,
                    ' where Enter is left to the paging control.
                    If tabAlerts.SelectedTab.Text.StartsWith("Active Alerts") And Not Me.ActiveControl.Name = "txtCurPage" Then
                        objFrmMain.OpenWindow_Computer(lstAlerts, e)
                    End If
            End Select
        Catch
        Finally
            re = False
        End Try
    End Sub

    Private Sub lstMSGS_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lstMSGS.ColumnClick
        SetListViewSorter(sender, e)
    End Sub
    Private Sub lstTickets_Resize(sender As Object, e As System.EventArgs)
        Try
            If objConfig.SlowLink Then Exit Sub
            Dim lstX As ListView = CType(sender, ListView)
            Dim AddedItem As Boolean = False
            If Not lstX.Visible Then Exit Sub
            If lstX.Items.Count = 0 Then
                lstX.Items.Add("TEST")
                AddedItem = True
            End If
            If AddedItem Then lstX.Items.Clear()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtInput_KeyUp(sender As Object, e As KeyEventArgs) Handles txtInput.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Return
                    ' Same rule as the Send button: a technician must be selected and the input
                    ' must not be empty before sendCommand runs, and the box is cleared
                    ' afterwards.
                    If Me.lstTechs.SelectedItems.Count > 0 AndAlso Me.txtInput.Text.Length > 0 Then
                        sendCommand(sender, e)
                        txtInput.Text = ""
                    End If
            End Select
        Catch
        End Try
    End Sub

    Private Sub btnSendMsg_Click(sender As Object, e As System.EventArgs) Handles btnSendMsg.Click
        Try
            If (Me.lstTechs.SelectedItems.Count > 0 AndAlso Me.txtInput.Text.Length > 0) Then
                sendCommand(sender, e)
                txtInput.Text = ""
            End If
        Catch
        End Try
    End Sub

    Private Sub lstAlerts_SelectedItemChanged(LabLV As EvvaLin.Interfaces.ILabListView) Handles lstAlerts.SelectItemChanged
        Try
            ' Copies the first selected row's "Alert Message" cell into the description box,
            ' looked up by column name. The box is cleared when nothing is selected.
            If LabLV.SelectedItems IsNot Nothing AndAlso LabLV.SelectedItems.Count > 0 Then
                Me.txtDescription.Text = Me.lstAlerts.SelectedItems(0).SubItems("Alert Message").Text
            Else
                txtDescription.Text = ""
            End If
        Catch
        End Try
    End Sub

    Private Sub lstAlerts_DoubleClickListItem(Li As ListViewItem) Handles lstAlerts.DoubleClickListItem
        Try
            ' Rows without a hidden_ComputerID cell, or whose cell has no Tag, are ignored instead
            ' of opening a window.
            If Li.SubItems("hidden_ComputerID") IsNot Nothing AndAlso Li.SubItems("hidden_ComputerID").Tag IsNot Nothing Then
                objFrmMain.OpenWindow_Computer(Li, Nothing, CInt(Li.SubItems("hidden_ComputerID").Tag))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstIgnoredAlerts_DoubleClick(sender As Object, e As System.EventArgs) Handles lstIgnoredAlerts.DoubleClick
        Try
            If TypeOf sender Is ListView Then
                Dim fAgents As frmAgents
                ' SelectedItems(0) throws when nothing is selected; the Catch then discards the
                ' double-click.
                Dim DeviceInfo() As String = DirectCast(sender, ListView).SelectedItems(0).Tag.ToString.Split(CChar(":"))
                fAgents = New frmAgents(CInt(DeviceInfo(0)), CInt(DeviceInfo(1)), frmAgents.RemoteDeviceType.ComputerMonitor)
                ' Opens a separate non-modal frmAgents window for each double-click.
                fAgents.Show()
                fAgents = Nothing
                DeviceInfo = Nothing
            End If
        Catch
        End Try
    End Sub
End Class
