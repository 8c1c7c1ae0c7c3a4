' Runs searches from the form's tabs and shows the results in one of two views: a plain ListView
' filled from a SQL string, or a LabListView set up from the advanced search control. The search
' button picks the path. When the advanced control is loaded and visible, its SQL information
' holder goes to DisplayData_Advanced, which adds permission and group-filter conditions and
' passes columns, fields and SQL body to LoadIntoLabListView. Otherwise BuildSearchSql, or the
' table's Tag, feeds DisplayData. The ticket tab builds its own MySQL query. advancedSearchType
' controls id columns, cache preloading and context menus; mFilterGroupID is set by the group menu
' and takes effect when the search is clicked again.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports EvvaLinCommon.EvvaLinXpress.Control
Imports EvvaLinCommon
Imports EvvaLin.Data.ManagedSqlContext
Imports System.Linq

Partial Public Class frmDataMine
    Inherits System.Windows.Forms.Form

#Region "Private Data Members"
    ''' <summary>
    ''' Database handle used for every query here; it is also passed to the cache loaders and to
    ''' resultsLabListView.
    ''' </summary>
    Private objDB As db
    Private tTip As ToolTip
    ''' <summary>
    ''' Read by DisplayData for cache preloading, by DisplayData_Advanced for the id column and
    ''' permission filter, by LoadIntoLabListView for menus, and by the double-click handler.
    ''' </summary>
    Private advancedSearchType As SearchTypes

#Region "Advanced Search"
    'Advanced Search
    Private _advSearchControl As SearchControl

#End Region

#Region "ListBox Icon String Defaults"
    ''' <summary>
    ''' Icon control strings are handed unchanged to resultsLabListView.IconControl by
    ''' DisplayData_Advanced, one per search type; mobile devices get an empty string instead.
    ''' </summary>
    Private Const computersIconString As String = "54|Status|1,Online,49"
    Private Const contactsIconString As String = "28|"
    Private Const netDevsIconString As String = "5|Device Type|1,Terminal,61|1,Printer,133|1,Computer,189|1,NAS Disk,137|1,VoIP Device,43|1,Camera/Scanner,47|1,Router,147|1,Firewall,177|1,Bridge,179|1,Network Switch,181|1,Wi-Fi Access Point,183|1,Multimedia Device,184|1,Home Automation,185|1,Programmable Logic Controller,186|1,UPS,189"

#End Region

    ''' <summary>
    ''' Set before _advSearchControl is read through IsAdvSearchActive.
    ''' </summary>
    Private _IsASCLoaded As Boolean
    Friend ReadOnly Property IsAdvSearchActive As Boolean
        Get
            ' OrElse short-circuits, so when _IsASCLoaded is False the control's Visible property
            ' is never read.
            If Not (_IsASCLoaded) OrElse Not (_advSearchControl.Visible) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Private WithEvents cboItems As XPTable.Editors.ComboBoxCellEditor

    ''' <summary>
    ''' These items are matched by reference in ContactContextMenuHandler and attached to the lab
    ''' list per search type in LoadIntoLabListView.
    ''' </summary>
    Private deleteDeviceMenuItem As MenuItem
    Private ignoreDeviceMenuItem As MenuItem
    Private editContactMenuItem As MenuItem
    Private setWebPassContactMenuItem As MenuItem

#End Region

    ''' <summary>
    ''' The old ToolTip is disposed before a new one is made, so repeated calls do not leave earlier
    ''' tips attached; when ShowToolTips is off, the new ToolTip stays empty.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            If tTip IsNot Nothing Then tTip.Dispose()
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Text, ToolTipType.Default)
                tTip.SetToolTip(.btnGroupFilter, modUtil.Justify("Apply a Group Filter to the search results, this is very helpful in troubleshooting group scripts and monitors.", 30))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Zero means no group filter; only a value above zero adds the SubGroupWChildren condition in
    ''' DisplayData_Advanced.
    ''' </summary>
    Private mFilterGroupID As Integer

    Private Sub frmDataMine_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Save the preferred page size for the next session.
            objConfig.SaveProp("LTUser_" & g_Permissions.User.UserID & "_SearchSize", txtPageSize.Text, objdbfrm)
            setObjectBounds(Me)
            g_OpenWindows.Close(sender, e)

            'delete all temp files, if any
            If Not mTempFiles Is Nothing Then
                Dim lFile As String
                For Each lFile In mTempFiles
                    If IO.File.Exists(lFile) Then
                        IO.File.Delete(lFile)
                    End If
                Next
            End If

            ' Any exception here is swallowed without logging: a failing plugin ends the loop, and
            ' the advanced control is then not disposed.
            Try
                'Invoke SearchClose On each tab plugin, so they have a functional opportunity to clean up.
                For Each paginatePlugin As EvvaLin.Interfaces.ITabs In objPlugin.TabPlugin
                    paginatePlugin.SearchClose()
                Next

                _advSearchControl.Dispose()
                _advSearchControl = Nothing
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LogException(ex, "Error in frmDataMine_FormClosing: ")
        End Try
    End Sub

    ''' <summary>
    ''' The item's Tag holds the entity id. TryParse means a non-numeric Tag opens nothing, and
    ''' which window opens depends only on advancedSearchType.
    ''' </summary>
    Private Sub resultsLabListView_DoubleClick(ByVal item As System.Windows.Forms.ListViewItem)
        Dim Id As Integer
        Select Case advancedSearchType
            Case SearchTypes.AdvancedComputers
                If Integer.TryParse(item.Tag.ToString(), Id) Then
                    objFrmMain.OpenWindow_Computer(Nothing, Nothing, Id)
                End If
            Case SearchTypes.AdvancedContacts
                If Integer.TryParse(item.Tag.ToString(), Id) Then
                    objFrmMain.OpenWindow_Contacts(Nothing, Nothing, Id)
                End If
            Case SearchTypes.AdvancedNetDevices
                If Integer.TryParse(item.Tag.ToString(), Id) Then
                    objFrmMain.OpenWindow_NetDevice(Nothing, Nothing, Id)
                End If
            Case SearchTypes.AdvancedMobileDevices
                MessageBox.Show("Unable to access Mobile Devices from this window. Please use Mobile Dashboard.")
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The sender must be a MenuItem whose context menu was shown on a ListView. If nothing is
    ''' selected, SelectedItems(0) throws and the outer Catch logs it.
    ''' </summary>
    Private Sub ContactContextMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ChosenMenuItem As MenuItem = DirectCast(sender, MenuItem)
            'Get context menu from menu item, then source control.
            Dim svpSearchResultsListView As ListView = DirectCast(ChosenMenuItem.GetContextMenu.SourceControl, ListView)
            Dim svpSelectedItem As ListViewItem = svpSearchResultsListView.SelectedItems(0)
            ' Items are matched by identity, not by text, so only the two field instances trigger
            ' actions.
            If ReferenceEquals(ChosenMenuItem, editContactMenuItem) Then
                objFrmMain.OpenWindow_Contacts(sender, e, CInt(svpSelectedItem.Tag))
            ElseIf ReferenceEquals(ChosenMenuItem, setWebPassContactMenuItem) Then
                'Set the web password for the selected contact.
                Try
                    ' Only the web-password path checks IsNumeric; the edit path's CInt of a
                    ' non-numeric Tag is logged by the outer Catch instead.
                    If IsNumeric(svpSelectedItem.Tag) Then
                        SetWebPasswords(objDB, CInt(svpSelectedItem.Tag), 0, 0)
                    End If
                Catch svpException As Exception
                    LogEvent("Error setting web password on contact from contact search: " & svpException.Message)
                End Try
            End If
        Catch ex As Exception
            LogEvent("Error determining contact from context menu handler in contact search: " & ex.Message)
        End Try
    End Sub

    Private mTempFiles As Collection

    ''' <summary>
    ''' Toggles a group filter using the item's Checked state before the click. Clicking the checked
    ''' item clears every check and sets the id back to 0. Clicking another item unchecks its
    ''' siblings, checks it and reads the group id from its Tag. Both paths re-run the search so the
    ''' results follow the filter.
    ''' </summary>
    Private Sub GroupMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuGroupItem As MenuItem = DirectCast(sender, MenuItem)

        'determine if we selected or deselected
        If mnuGroupItem.Checked = True Then
            'deselect
            btnGroupFilter.BackColor = SystemColors.Control

            'and the selected one plus the rest of them
            For Each tItem As MenuItem In mnuGroupFilter.MenuItems
                tItem.Checked = False
            Next

            mFilterGroupID = 0

            'update filter label
            currentFilterLabel.Text = "(No Filter In Effect)"
        Else
            btnGroupFilter.BackColor = SystemColors.ControlLightLight
            'clear all checked on level's brothers
            For Each mnuItem As MenuItem In mnuGroupItem.GetContextMenu.MenuItems
                mnuItem.Checked = False
            Next

            mnuGroupItem.Checked = True

            ' The Tag must hold an integer string; there is no Try here. For example, Tag "12"
            ' sets the filter to 12 and the label to "(Current Filter On Group Id: 12)".
            mFilterGroupID = CInt(mnuGroupItem.Tag.ToString())

            'update filter label
            currentFilterLabel.Text = "(Current Filter On Group Id: " & mnuGroupItem.Tag.ToString() & ")"
        End If
        ' PerformClick runs btnSearch_Click, where DisplayData_Advanced applies mFilterGroupID to
        ' computer searches.
        btnHardSearch.PerformClick()
    End Sub

    ''' <summary>
    ''' Changing tabs always clears the results and the context menu before the tab control is
    ''' resized. Index 0, 1, 2, 3 and 5 have fixed heights; any other index gets 168.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            Cursor.Current = Cursors.WaitCursor
            lvMain.Items.Clear()
            lvMain.ContextMenu = Nothing
            pnlReading.Visible = False
            If TabControl1.SelectedIndex = 0 Then
                TabControl1.Height = 71
            ElseIf TabControl1.SelectedIndex = 1 Then
                TabControl1.Height = 250
                ' The network device tab rebuilds its fields on every visit.
                GenerateNetDeviceFields()
            ElseIf TabControl1.SelectedIndex = 3 Then
                TabControl1.Height = 164
            ElseIf TabControl1.SelectedIndex = 2 Then
                ' Lookup combos are filled only while empty, so later visits reuse the first
                ' query's results.
                If cbxOwner.Items.Count < 1 Then
                    cbxOwner.Items.Clear()
                    cbxOwner.Items.AddRange(objCache.GetList(objCache.RSUsers.Tables(0).Select, "Name", "", "", ""))
                End If
                If cbxRequestor.Items.Count < 1 Then
                    cbxRequestor.Items.Clear()
                    ' Limited to 50 distinct requestor addresses, skipping the '-9999' value.
                    cbxRequestor.Items.AddRange(objDB.GetValues("select DISTINCT RequestorEmail from Tickets Where RequestorEmail not like '-9999' order by RequestorEmail Limit 50").ToArray())
                End If
                pnlReading.Visible = True
                TabControl1.Height = 183
            ElseIf TabControl1.SelectedIndex = 5 Then
                TabControl1.Height = 146
                If cbxIAuthor.Items.Count < 1 Then
                    cbxIAuthor.Items.Clear()
                    ' The leading blank entry gives the author combo a way to choose no author.
                    cbxIAuthor.Items.Add(" ")
                    cbxIAuthor.Items.AddRange(objDB.GetValues("select DISTINCT Author from informationbase order by Author Limit 50").ToArray())
                End If
            Else
                TabControl1.Height = 168
            End If
            ' On first entry to the advanced tab, the first search type is selected so the search
            ' control has a type.
            If ReferenceEquals(TabControl1.SelectedTab, TabAdvancedSearch) AndAlso TypeOfSearchComboBox.SelectedIndex = -1 Then
                TypeOfSearchComboBox.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogException(ex, "Error in TabControl1_SelectedIndexChanged: ")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs a ticket action on lvMain's selection and then clears the list, so rows that may now be
    ''' out of date are not shown. The Finally resets the cursor even on the early return.
    ''' </summary>
    Private Sub TicketMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click, MenuItem3.Click, MenuItem2.Click, MenuItem1.Click
        Try
            Cursor = Cursors.WaitCursor

            Dim mnuTicket As MenuItem = DirectCast(sender, MenuItem)

            If lvMain.SelectedItems.Count = 0 Then
                Return
            End If

            TicketItemClick(mnuTicket, lvMain, objDB, g_Permissions.User.UserID, Nothing)

            lvMain.Items.Clear()
            Cursor = Cursors.Default
        Catch ex As Exception
            LogException(ex, "Error in TicketMenuClick: ")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds one MySQL query from field list, joins and where clause. Each filled filter appends
    ''' an AND clause. Owner, status and requestor also add a result column named from the control
    ''' name without its three-letter prefix, e.g. cbxOwner.Name.Substring(3) gives "Owner".
    ''' </summary>
    Private Sub btnTikSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTikSearch.Click
        Try
            Dim strSQL, strField As String
            Dim strWhereStart, strWhereExtra As String

            strField = "Select Tickets.TicketID,Tickets.TicketID as `Ticket #`,Users.Name as Owner,replace(replace(left(Tickets.Subject,30),CHAR(13),''),CHAR(10),'') as Subject, " & _
                        "TicketStatus.TicketStatus as Status, Clients.Name as Client, Tickets.StartedDate as `Start Date`,Tickets.UpdateDate as `Last Date`, " & _
                        "REPLACE(REPLACE(Left(ticketdata.Data,80),CHAR(10),''),CHAR(13),'') as Summary"

            ' Left joins keep tickets that have no data, owner, status or client row.
            strSQL = " From (((Tickets Left Join Ticketdata on tickets.ticketid=ticketdata.ticketid) Left Join Users on Users.Userid=tickets.Userid) " & _
                    "left join Ticketstatus on  Ticketstatus.TicketStatusID=Tickets.Status) left join Clients on Tickets.ClientID=Clients.ClientID "

            ' Starts the where clause with a condition, so every later filter can begin with AND.
            strWhereStart = " where not isnull(Tickets.TicketID)  "
            strWhereExtra = ""

            'Smart Search         
            If cbxOwner.Text.Length > 0 Then
                strField &= ",Users.Name as " & cbxOwner.Name.Substring(3)
                strWhereExtra &= " AND Users.Name=" & CheckString(cbxOwner.Text, " ", True)
            End If
            ' SelectedIndex above 0 treats the first combo entry as no filter.
            If cbxStatus.SelectedIndex > 0 Then
                strField &= ",Ticketstatus.TicketStatus as " & cbxStatus.Name.Substring(3)
                strWhereExtra &= " AND Ticketstatus.TicketStatus=" & CheckString(cbxStatus.Text, " ", True)
            End If
            If cbxSubject.Text.Length > 0 Then
                strWhereExtra &= " AND Tickets.Subject like " & CheckString("%" & cbxSubject.Text & "%", " ", True)
            End If
            If cbxRequestor.Text.Length > 0 Then
                strField &= ",Tickets.RequestorEmail as " & cbxRequestor.Name.Substring(3)
                strWhereExtra &= " AND Tickets.RequestorEmail like " & CheckString(cbxRequestor.Text, " ", True)
            End If
            If cbxClient.SelectedIndex > 0 Then
                strWhereExtra &= " AND Tickets.ClientID=" & GetIDFromCombo(cbxClient)
            End If
            If cbxComputer.SelectedIndex > 0 Then
                strWhereExtra &= " AND Tickets.ComputerID=" & GetIDFromCombo(cbxComputer)
            End If
            If txtTicketID.Text.Length > 0 Then
                Dim ticketNumber As Integer
                ' A failed parse leaves ticketNumber at 0, so non-numeric text searches for
                ' TicketID=0.
                Integer.TryParse(txtTicketID.Text, ticketNumber)
                strWhereExtra &= " AND Tickets.TicketID=" & ticketNumber
            End If
            If chkDateLimit.Checked Then
                ' Each date is widened to its whole day: 00:00:00 on the From date through
                ' 23:59:59 on the To date.
                strWhereExtra &= " AND Tickets.StartedDate>='" & dtFrom.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                strWhereExtra &= " AND Tickets.StartedDate<='" & dtTo.Value.ToString("yyyy-MM-dd") & " 23:59:59'"
            End If
            ' Without the view-all permission, results are limited to the user's client list plus
            ' ClientID 0.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Ticketing_view_All_tickets) Then
                strWhereExtra &= " and (Tickets.ClientID in (" & g_Permissions.ClientList & ") or Tickets.ClientID=0)"
            End If
            ' The ticketdata join gives one row per data row. GROUP BY collapses them to one row
            ' per ticket only when there is no text search, and because it sits inside
            ' strWhereExtra it has to be the last clause before ORDER BY.
            If txtData.Text.Length > 0 Then
                strWhereExtra &= " AND ticketdata.data like '%" & MySqlHelper.EscapeString(txtData.Text) & "%'"
            Else
                strWhereExtra &= " GROUP BY Tickets.TicketID"
            End If

            'Final Query
            strSQL = strField & strSQL & strWhereStart & strWhereExtra & " ORDER BY Tickets.Subject"

            ' LIMIT is appended after ORDER BY, as MySQL requires.
            If chkLimit.Checked Then
                strSQL &= " LIMIT 250"
            End If

            DisplayData(strSQL)
            lvMain.ContextMenu = mnuTickets
            ' DisplayData removes this handler first, so adding it after the call leaves one
            ' subscription instead of one per search.
            AddHandler lvMain.SelectedIndexChanged, AddressOf lvMain_SelectedIndexChanged
        Catch ex As Exception
            LogException(ex, "Error in btnTikSearch_Click: ")
        End Try
    End Sub

#Region "Refresh Handlers"
#Region "Advanced Search"

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHardSearch.Click
        Try
            Cursor = Cursors.WaitCursor

            ' The advanced path is used only while the control is loaded and visible; otherwise
            ' the simple search SQL is built.
            If Me.IsAdvSearchActive Then
                Dim sih = _advSearchControl.GetSQLInformationHolder()
                If sih Is Nothing Then
                    ' Without a holder, the control's raw SQL string is displayed instead.
                    Dim sql As String = _advSearchControl.GetSQL(True)
                    DisplayData_Advanced(sql)
                Else
                    DisplayData_Advanced(sih)
                End If
            Else
                Dim sql As String = Me.BuildSearchSql()
                ' A disabled table supplies a SQL string in its Tag that replaces the built query.
                If Not table.Enabled Then
                    sql = table.Tag.ToString()
                End If
                ' An empty query skips display, so the previous results stay.
                If sql <> String.Empty Then
                    DisplayData(sql)
                End If
            End If

            lblResults.Text = "Search Totals: " & lvMain.Items.Count
            ' The plain list's count is shown only while it holds the results; the lab list shows
            ' its own total.
            lblResults.Visible = lvMain.Visible
        Catch ex As Exception
            LogException(ex, "Error in btnSearch_Click: ")
        End Try

        ' Runs after the Try, not in a Finally; it still runs because every exception is caught
        ' above.
        Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' The query's first column must be the row id, which is stored in each item's Tag and never
    ''' shown. The second column is the item text and the rest are subitems. For example, "select
    ''' id, Name, Status" gives headers Name and Status, with Tag=id.
    ''' </summary>
    Private Sub DisplayData(ByVal sql As String)
        Try
            Try
                ' Removed before repopulating so selection events do not fire while rows are
                ' added; btnTikSearch_Click adds it back afterwards.
                RemoveHandler lvMain.SelectedIndexChanged, AddressOf lvMain_SelectedIndexChanged
            Catch ex1 As Exception
                LogException(ex1, "Error removing SelectedIndexChanged handler: ")
            End Try

            lvMain.Tag = sql
            Dim state = PrepareListView(lvMain)
            ' SQL_BIG_SELECTS is set in the same batch, so MySQL runs large joins that its
            ' join-size limit would otherwise reject.
            Dim ds As DataSet = objDB.ExecuteDataTable("SET SQL_BIG_SELECTS=1;" + sql)
            Try

                lvMain.Columns.Clear()

                ' Skip(1) drops the id column, so the headers line up with the item text and
                ' subitems.
                Dim columns = ds.Tables(0).Columns.Cast(Of DataColumn)().Skip(1).Select(Function(sourceColumn) sourceColumn.ColumnName)
                For Each header As String In columns
                    lvMain.Columns.Add(header)
                Next
                ' The id sequence is lazy; the integer casts run only when a cache loader or Count
                ' enumerates it.
                Dim Ids = ds.Tables(0).Rows.Cast(Of DataRow).[Select](Function(sourceRow) sourceRow(0)).Cast(Of Integer)()
                Select Case advancedSearchType
                    Case SearchTypes.AdvancedComputers
                        objCache.GetComputerData(Ids, clsCache.ComputerInfoType.Flags, objDB)
                    Case SearchTypes.AdvancedNetDevices
                        objCache.GetNetDeviceData(Ids, objDB)
                    Case SearchTypes.AdvancedContacts
                        ' Count enumerates the ids, and the contact loader is skipped when the
                        ' result is empty.
                        If Ids.Count > 0 Then
                            objCache.GetContactData(Ids, objDB)
                        End If
                End Select
                For Each row As DataRow In ds.Tables(0).Rows

                    Dim itemText As String = ""
                    If Not row.IsNull(1) Then
                        itemText = row(1).ToString()
                    End If
                    'ADD a new one and get ready for the details.
                    Dim l As ListViewItem = lvMain.Items.Add(itemText)
                    If Not row.IsNull(0) Then
                        l.Tag = row(0)
                    End If
                    l.BackColor = Color.White
                    ' Lets each subitem keep its own style instead of inheriting the item's.
                    l.UseItemStyleForSubItems = False
                    ' Subitems start at column 2 because column 0 is the Tag and column 1 is the
                    ' text; nulls become "" so cells stay aligned with the headers.
                    For i As Integer = 2 To ds.Tables(0).Columns.Count - 1
                        Try
                            If Not row.IsNull(i) Then
                                l.SubItems.Add(row(i).ToString())
                            Else
                                l.SubItems.Add("")
                            End If
                        Catch ex As Exception
                            LogException(ex, "Error parsing database values in DisplayData: ")
                        End Try
                    Next
                Next
            Catch ex As Exception
                LogException(ex, "Error error manufacturing rows in DisplayData: ")
            End Try
            ' Cleared here; btnTikSearch_Click sets its ticket menu after this returns.
            lvMain.ContextMenu = Nothing

            ' Completes the update begun by PrepareListView, using the state it returned.
            FinishListView(state, True)
            ' Shows the plain list and hides and disables the lab list, so only one result view is
            ' active.
            lvMain.Visible = True
            lvMain.Enabled = True
            resultsLabListView.Visible = False
            resultsLabListView.Enabled = False
        Catch ex As Exception
            LogException(ex, "Error in DisplayData: ")
        End Try

    End Sub

    ''' <summary>
    ''' Clears every query setting and refreshes, leaving the lab list empty; used when the user may
    ''' not view contacts.
    ''' </summary>
    Private Sub ResetLabListView()
        Try
            With resultsLabListView
                .SuspendLayout()
                .ColumnList = Nothing
                .FieldList = Nothing
                .SQLBody = String.Empty
                .IDColumn = String.Empty
                .SQLWhere = String.Empty
                .SettingsName = "Generic1"
                .ClearList()
                .RefreshList()
                .ResumeLayout()
            End With
        Catch ex As Exception
            LogException(ex, "Error in ResetLabListView: ")
        End Try
    End Sub

    ''' <summary>
    ''' columns and fields are parallel lists from the holder, and idColumn names the key column.
    ''' Settings are applied between SuspendLayout and ResumeLayout, and RefreshList runs once after
    ''' all are set. Context menus are then added according to searchType.
    ''' </summary>
    Private Sub LoadIntoLabListView(ByVal columns As ArrayList, ByVal fields As ArrayList, ByVal sqlbody As String, ByVal idColumn As String, ByVal iconControl As String, Optional ByVal whereStatement As String = "", Optional ByVal searchType As SearchTypes = SearchTypes.AdvancedComputers)
        Try
            With resultsLabListView
                .SuspendLayout()
                .objDB = objDB
                .ColumnList = columns
                .FieldList = fields
                .SQLBody = sqlbody
                .IDColumn = idColumn
                .IconControl = iconControl
                .SQLWhere = whereStatement
                .SettingsName = "frmDataMine Results"
                .ImageList = frmMain.imgListNav
                .SortOrder = 0
                .HiddenList = New ArrayList
                .FormatControl = "Status,1,FFFFFF,EE0000,2,,0,,,1,Online,0,FFFFFF,11CC11,1|"
                .PrepareListItemHandler = AddressOf PrepareSubItem
                .ClearList()
                .RefreshList()
                .ResumeLayout()

                Select Case searchType
                    Case SearchTypes.AdvancedComputers
                        .AddMenus(objFrmMain.mnuComputerScripts)
                        .AddMenus(objFrmMain.mnuCommands)
                        objFrmMain.mnuCommands.Enabled = True
                        objFrmMain.mnuComputerScripts.Enabled = True
                        ' Reads lvMain's selection, not the lab list's. With no selected items,
                        ' All returns True, so the probe commands become visible.
                        objFrmMain.mnuProbeCommands.Visible = lvMain.SelectedItems.Cast(Of ListViewItem).All(Function(i) CBool(i.SubItems(1).Text = "Probe"))
                    Case SearchTypes.AdvancedContacts
                        .AddMenus(setWebPassContactMenuItem)
                        .AddMenus(editContactMenuItem)
                    Case SearchTypes.AdvancedNetDevices
                        ' Ignore and delete menus are offered only to users who may view all
                        ' devices.
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Devices_View_All_Devices) Then
                            .AddMenus(ignoreDeviceMenuItem)
                            .AddMenus(deleteDeviceMenuItem)
                        End If
                End Select

            End With
        Catch ex As Exception
            LogException(ex, "Error in LoadIntoLabListView: ")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the holder's DataColumns into parallel column and field lists, then appends
    ''' permission and group conditions to the holder's WhereStatement in place. " AND" is prefixed
    ''' only when the clause is already non-empty. For example, an empty clause with group 12
    ''' becomes " computers.computerid in (Select ComputerID from SubGroupWChildren Where
    ''' GroupID=12) ".
    ''' </summary>
    Private Sub DisplayData_Advanced(ByVal sih As EvvaLinCommon.ManagedSqlContext.SqlInformationHolder)
        ' Thrown before the Try, so the caller sees it instead of the logging Catch.
        If sih Is Nothing Then
            Throw New ArgumentNullException("sih")
        End If
        Try

            Dim searchColumns As New ArrayList
            Dim searchFields As New ArrayList


            sih.DataColumns.ToList.ForEach(Sub(kvp)
                                               searchColumns.Add(kvp.Key)
                                               searchFields.Add(kvp.Value)
                                           End Sub)


            Dim Id As String = String.Empty
            Dim iconControl As String = String.Empty
            Select Case advancedSearchType
                Case SearchTypes.AdvancedComputers
                    Id = "computers.computerid"
                    iconControl = computersIconString

                    ' Users without the all-computers permission are limited to their computer
                    ' list.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.All_Computers) = False Then
                        sih.WhereStatement.AppendFormat("{0} computers.computerid in ({1}) ", If(String.IsNullOrEmpty(sih.WhereStatement.ToString()), String.Empty, " AND"), g_Permissions.ComputerList)
                    End If

                    If mFilterGroupID > 0 Then
                        sih.WhereStatement.AppendFormat("{0} computers.computerid in (Select ComputerID from SubGroupWChildren Where GroupID={1}) ", If(String.IsNullOrEmpty(sih.WhereStatement.ToString()), String.Empty, " AND"), mFilterGroupID)
                    End If

                Case SearchTypes.AdvancedContacts
                    ' Contact searches need the view-contacts permission; without it the list is
                    ' reset and nothing loads.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Ticketing_View_Contacts) = True Then
                        Id = "contacts.contactid"
                        iconControl = contactsIconString
                        ' Client 0 is always included along with the user's client list.
                        sih.WhereStatement.AppendFormat("{0} contacts.clientid in (0, {1}) ", If(String.IsNullOrEmpty(sih.WhereStatement.ToString()), String.Empty, " AND"), g_Permissions.ClientList)
                    Else
                        ResetLabListView()
                        Return
                    End If
                Case SearchTypes.AdvancedNetDevices
                    Id = "networkdevices.deviceid"
                    iconControl = netDevsIconString
                    ' Users who may not view all devices are limited to devices in their
                    ' locations.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Devices_View_All_Devices) = False Then
                        sih.WhereStatement.AppendFormat("{0} networkdevices.locationid in ({1}) ", If(String.IsNullOrEmpty(sih.WhereStatement.ToString()), String.Empty, " AND"), g_Permissions.LocationList)
                    End If
                ' Mobile devices get no permission condition and no icon control.
                Case SearchTypes.AdvancedMobileDevices
                    Id = "mobiledevices.mobileid"
                    iconControl = ""
                ' Any other type loads with an empty id column.
                Case Else
                    Id = String.Empty
            End Select


            LoadIntoLabListView(searchColumns, searchFields, sih.SQLBody, Id, iconControl, sih.WhereStatement.ToString(), advancedSearchType)
        Catch ex As Exception
            LogException(ex, "Error in DisplayData_Advanced(sih): ")
        End Try

    End Sub

#End Region

    Friend WithEvents currentFilterLabel As System.Windows.Forms.Label
    Friend WithEvents table As XPTable.Models.Table
    Friend WithEvents resultsLabListView As LabListView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabAdvancedSearch As System.Windows.Forms.TabPage
    Friend WithEvents lvMain As System.Windows.Forms.ListView
    Friend WithEvents btnHardSearch As System.Windows.Forms.Button
    Friend WithEvents cbxComputer As System.Windows.Forms.ComboBox
    Friend WithEvents cbxClient As System.Windows.Forms.ComboBox
    Friend WithEvents cbxRequestor As System.Windows.Forms.ComboBox
End Class
