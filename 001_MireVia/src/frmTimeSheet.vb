' Shows one user's time slips for a date range as a list and a per-category hours chart, and lets
' the user load, select, open and delete slips. The constructor stores the user and optional slip;
' Load defers LoadAll, which fills the category combo and then calls displayData before
' LoadHeader. displayData rebuilds the ticket combo, the list and the chart from m_userid,
' m_billed and the m_DateFrom/m_DateTo range, which the two date pickers update. LoadHeader fills
' the edit fields from one slip, or clears them when the id is 0, and the change handlers then
' turn the Save and Clear buttons on.
Imports System.ComponentModel
Imports System.Threading
Imports EvvaLinCommon
Partial Public Class frmTimeSheet

#Region "Vars"

    ''' <summary>
    ''' Shared by every query in the form and closed when the form closes.
    ''' </summary>
    Dim objDB As New db
    Dim m_slipid As Integer
    Dim m_userid As Integer
    ''' <summary>
    ''' Every slip query filters on billed equal to this value, and it stays 0, so only slips with
    ''' billed=0 are listed.
    ''' </summary>
    Dim m_billed As Integer
    ''' <summary>
    ''' The list and chart queries use these as an inclusive range of whole days, from 00:00:00 on
    ''' m_DateFrom to 23:59:59 on m_DateTo.
    ''' </summary>
    Dim m_DateFrom As Date
    Dim m_DateTo As Date
    Dim tTip As ToolTip
    Dim TimeTips As ArrayList
#End Region
    ''' <summary>
    ''' SlipID is the slip that LoadAll passes to LoadHeader; the default of 0 opens the form with
    ''' empty edit fields.
    ''' </summary>
    Public Sub New(ByVal UserID As Integer, Optional SlipID As Integer = 0)
        MyBase.new()
        InitializeComponent()

        m_slipid = SlipID
        m_billed = 0
        m_userid = UserID
        ' Both ends start at now, so the first load shows only today's slips.
        m_DateFrom = Now
        m_DateTo = Now

        ModCombos(Me)
        ' Toolbar clicks go to ToolBar1_ButtonClick; the F5 and F6 keys in frmTimeSheet_KeyUp call
        ' the same handler.
        AddHandler ToolBar1.ButtonClick, AddressOf ToolBar1_ButtonClick
    End Sub

    ''' <summary>
    ''' Builds a new ToolTip on every call and sets the control tips only when the ShowToolTips
    ''' setting is true, so with the setting off every control is left without a tip.
    ''' </summary>
    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If CBool(objConfig.Windows("ShowToolTips")) Then
                tTip.RemoveAll()
                SetupToolTip(tTip, .Text, ToolTipType.Default)
                tTip.SetToolTip(.cbxClients, Justify("Select the Ticket to associate this Entry to.", 30))
                tTip.SetToolTip(.cbxTimeCategory, Justify("Set the category of this time entry.", 30))
                tTip.SetToolTip(.DateTimePicker1, Justify("The date to use when showing Day,Week and Monthly Entries.", 30))
                tTip.SetToolTip(.DateTimePicker2, Justify("The end date to use when showing All Entries.", 30))
                tTip.SetToolTip(.txtDate, Justify("When was the work performed.", 30))
                tTip.SetToolTip(.txtDesc, Justify("Record any job notes or other information about the job, This information will be automatically added to the ticket.", 30))
                tTip.SetToolTip(.txtHours, Justify("Number of whole hours for this task.", 30))
                tTip.SetToolTip(.txtMins, Justify("Number of Minutes for this task.", 30))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Saves the panel and form bounds before the shared connection is closed and the ToolTip
    ''' created by refreshToolTips is disposed.
    ''' </summary>
    Private Sub frmTimeSheet_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call setObjectBounds(Me.Panel3)
        Call setObjectBounds(Me)
        g_OpenWindows.Close(sender, e)
        objDB.Close()
        tTip.Dispose()
    End Sub
    ''' <summary>
    ''' Restores the saved bounds, sets tips and starts the data load. KeyPreview lets
    ''' frmTimeSheet_KeyUp see keys pressed in any child control.
    ''' </summary>
    Private Sub frmTimeSheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Icon = modMainHelper.GetListIcon(objFrmMain.imgListNav, 13)
        Me.KeyPreview = True

        Call getObjectBounds(Me)
        Call getObjectBounds(Me.Panel3)
        refreshToolTips()
        ' BeginInvoke queues LoadAll to run after Load returns, so the form is set up before the
        ' database is queried.
        Call BeginInvoke(New MethodInvoker(AddressOf Me.LoadAll))
        ' When the culture's short time pattern does not end with the AM/PM designator "t", the
        ' work date is shown with a 24-hour clock.
        If Not Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
            Me.txtDate.CustomFormat = "ddd, MMMM dd yyyy HH:mm"
        End If

        ' Copies each item of the main form's second context menu into this list's menu between
        ' two separators. CloneMenu leaves the originals in the main form's menu.
        If objFrmMain.mnuCMenus.MenuItems.Count > 1 Then
            If objFrmMain.mnuCMenus.MenuItems(1).MenuItems.Count > 0 Then
                cmxTimeSheet.MenuItems.Add(New MenuItem("-"))
                For Each mi As MenuItem In objFrmMain.mnuCMenus.MenuItems(1).MenuItems
                    cmxTimeSheet.MenuItems.Add(mi.CloneMenu)
                Next
                cmxTimeSheet.MenuItems.Add(New MenuItem("-"))
            End If
        End If
    End Sub

#Region "Setup Form"
    ''' <summary>
    ''' Runs once through the BeginInvoke in Load.
    ''' </summary>
    Sub LoadAll()

        cbxTimeCategory.Items.AddRange(objCache.TimeCategorylist.ToArray)
        If cbxTimeCategory.Items.Count > 0 Then cbxTimeCategory.SelectedIndex = 0
        ' The picker Tags are still empty while these values are set, so their ValueChanged
        ' handlers update the date fields without calling displayData. After the Tags are set,
        ' each date change reloads the data.
        DateTimePicker1.Value = Now
        DateTimePicker2.Value = Now
        DateTimePicker1.Tag = "1"
        DateTimePicker2.Tag = "1"

        ' Outside QA mode the title becomes the user's name followed by "s Timesheet".
        If CBool(objConfig.Prop("QAMode", "False")) = False Then
            Me.Text = objDB.GetValue("Select Name From Users where UserID=" & m_userid & " order by name", "-9999") & "s Timesheet"
        End If
        displayData()
        'load header after main data so we can preselect the index
        LoadHeader(m_slipid)

    End Sub

    ''' <summary>
    ''' Rebuilds three things from the current user, billed flag and date range: the ticket combo,
    ''' the slip list and the category chart. Each combo item has the form "Client - #TicketID
    ''' Subject", a Chr(0), then the TicketID, and LoadHeader matches items by that exact text.
    ''' </summary>
    Friend Sub displayData()
        Dim L As Integer
        Dim TmpDs As DataSet
        Dim TmpListState As ListViewState
        Dim C As Color
        Dim dr As DataRow
        cbxClients.Items.Clear()
        ' Index 0 is the "Select Ticket" placeholder. The change handlers treat index 0 as no
        ' ticket and leave Save disabled.
        cbxClients.Items.Add("Select Ticket" & Chr(0) & "0")
        ' When the key state check returns a negative value, tickets in status 2 or 4 from any
        ' user are listed. Otherwise only status 2 tickets owned by this user or in a project
        ' allowed by ClientWhere are listed. Both lists leave out "Combined" subjects and tickets
        ' with no client, and stop at 1000 rows.
        If LibWrap.GetAsyncKeyState(16) < 0 Then
            cbxClients.Items.AddRange(objDB.GetValues("Select CONVERT(CONCAT(Clients.Name,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID " & _
                                                  "Where (Tickets.Status=2 or Tickets.Status=4) and not Tickets.Subject Like 'Combined%' and Tickets.ClientID>0 and tickets.Subject<>'' ORDER by Clients.Name,Tickets.TicketID Limit 1000").ToArray)
        Else
            cbxClients.Items.AddRange(objDB.GetValues("Select CONVERT(CONCAT(Clients.Name,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID " & _
                                                  "Where (Tickets.Status=2) and not Tickets.Subject Like 'Combined%' and Tickets.ClientID>0 and tickets.Subject<>'' and " & _
                                                  "(tickets.UserID=" & m_userid & " or Tickets.TicketID in " & _
                                                  "(Select TicketID From Tickets Where ProjectID IN (Select ProjectID From Projects" & ClientWhere("WHERE", False, "Projects", False, Nothing) & " ))) ORDER by Clients.Name,Tickets.TicketID Limit 1000").ToArray)

        End If
        cbxClients.SelectedIndex = 0


        ' PrepareListView and FinishListView bracket the refill, and the state returned here is
        ' handed back when the refill is done.
        TmpListState = PrepareListView(Me.lstTimeSheet)

        objDB.SQLString = "select timeslips.TimeSlipID,clients.name as clientname,tickets.TicketID,tickets.subject,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description,TimeCategory.Name from ((timeslips LEFT JOIN clients ON Clients.ClientID=Timeslips.clientid) LEFT JOIN Tickets ON Tickets.TicketID=Timeslips.TicketID) " & _
             "Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category Where billed=" & m_billed & " and timeslips.UserID=" & m_userid & " and timeslips.Date >= '" & m_DateFrom.ToString("yyyy-MM-dd 00:00:00") & "' and timeslips.Date <= '" & m_DateTo.ToString("yyyy-MM-dd 23:59:59") & "'"

        TmpDs = objDB.ExecuteDataTable(objDB.SQLString)
        C = Color.WhiteSmoke

        If TmpDs IsNot Nothing Then
            If TmpDs.Tables(0).Rows.Count > 0 Then

                ' The columns are shown in a different order from the SELECT: ticket, hours,
                ' minutes, category name (dr 8), date (dr 6), then the short description (dr 7). A
                ' missing value becomes an empty cell so each later value keeps its column.
                For Each dr In TmpDs.Tables(0).Rows
                    C = swapColor(C)
                    ' An error in one row is swallowed. The item may already be in the list with
                    ' only some cells filled, and the loop goes on to the next row.
                    Try
                        With Me.lstTimeSheet.Items.Add(dr(1).ToString)
                            ' A slip without a client shows "Misc". The Tag keeps the TimeSlipID
                            ' that the selection, Open Ticket and Delete code read back.
                            If .Text = "" Then .Text = "Misc"
                            .Tag = dr(0).ToString
                            .UseItemStyleForSubItems = True
                            If dr.IsNull(3) = False Then
                                .SubItems.Add("#" & dr(2).ToString & " " & dr(3).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            If dr.IsNull(4) = False Then
                                .SubItems.Add(dr(4).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            If dr.IsNull(5) = False Then
                                .SubItems.Add(dr(5).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            If dr.IsNull(8) = False Then
                                .SubItems.Add(dr(8).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            If dr.IsNull(6) = False Then
                                .SubItems.Add(dr(6).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            If dr.IsNull(7) = False Then
                                ' Keeps the longer of the first 50 characters and the text before
                                ' the first CR, then turns CR into a space and drops LF. For
                                ' example, "Fixed printer" + CRLF + "Rebooted" (24 characters, CR
                                ' at 13) gives Max(13, 24) = 24 characters, shown as "Fixed
                                ' printer Rebooted". An 80-character text with its CR at 60 shows
                                ' 60 characters.
                                .SubItems.Add(dr(7).ToString.Substring(0, Math.Max(dr(7).ToString.IndexOf(ControlChars.Cr), Math.Min(50, dr(7).ToString.Length))).Replace(vbCr, " ").Replace(vbLf, ""))
                            Else
                                .SubItems.Add("")
                            End If
                            .BackColor = swapColor(C)
                        End With
                    Catch : End Try
                    L += 1
                Next
            End If
        End If
        FinishListView(TmpListState, True)


        ' Adds up hours*60+mins per category, largest first. A category with 90 minutes is
        ' labelled "1.5", and one with 100 minutes is labelled "1.67".
        objDB.SQLString = "select sum((hours*60)+mins) as `TimeS`,timecategory.name from timeslips left join timecategory on timecategory.id=timeslips.category where billed=" & m_billed & " and timeslips.UserID=" & m_userid & " and timeslips.Date >= '" & m_DateFrom.ToString("yyyy-MM-dd 00:00:00") & "' and timeslips.Date <= '" & m_DateTo.ToString("yyyy-MM-dd 23:59:59") & "' group by category order by  `TimeS` DESC"
        TmpDs = objDB.ExecuteDataTable(objDB.SQLString)
        L = 0
        TimeChart.Clear()
        TimeChart.Visible = True
        Dim totals As Integer = 0

        ' When there are no rows the chart is hidden instead of being drawn empty.
        If TmpDs IsNot Nothing AndAlso TmpDs.Tables(0).Rows.Count > 0 Then

            For Each dr In TmpDs.Tables(0).Rows
                C = swapColor(C)

                Try
                    ' Rows with a null sum or a null category name are skipped, but L still moves
                    ' on, so each category keeps its own position for the modMain.C(L) argument.
                    If dr.IsNull(0) = False And dr.IsNull(1) = False Then
                        Dim value As Integer = CInt(dr(0))
                        totals += value
                        TimeChart.AddValue(value, modMain.C(L), dr(1).ToString & " " & Math.Round((value / 60), 2).ToString)
                    End If
                Catch : End Try

                L += 1
            Next
            TimeChart.HeaderVisible = True
            ' The header is the sum of the plotted minutes in hours. For example, 90 + 100 = 190
            ' minutes shows "Total Hours: 3.17".
            TimeChart.Header = "Total Hours: " & Math.Round((totals / 60), 2).ToString
            TimeChart.Update()
        Else
            TimeChart.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Fills the edit fields from one slip. Id 0 clears them for a new entry. The Save button is
    ''' enabled here only when the user has the New or Edit permission.
    ''' </summary>
    Private Sub LoadHeader(ByVal Id As Integer)
        Try
            If Id > 0 Then
                objDB.SQLString = "select timeslips.TimeSlipID,clients.clientid,clients.name as clientname,Tickets.Ticketid,Tickets.Subject,timeslips.ticketid as timeticket,Tickets.Subject,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description,timeslips.Category,timeslips.Done,TimeCategory.Name as TimeCategory,Timeslips.Category from ((timeslips" & _
                                   " LEFT JOIN clients ON Clients.ClientID=Timeslips.clientid) " & _
                                   "LEFT JOIN Tickets ON Tickets.TicketID=Timeslips.TicketID) " & _
                                    "Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category " & _
                                   "Where TimeSlipID=" & Id & " LIMIT 1"
                Dim C As Color
                C = Color.WhiteSmoke
                Dim TmpDs As DataSet
                TmpDs = objDB.ExecuteDataTable(objDB.SQLString)
                If TmpDs IsNot Nothing Then
                    If TmpDs.Tables(0).Rows.Count > 0 Then

                        For Each dr As DataRow In TmpDs.Tables(0).Rows

                            ' txtDesc.Tag holds the id of the slip being edited and is set to ""
                            ' for a new entry.
                            txtDesc.Tag = dr(0).ToString
                            Try
                                ' Builds the combo text for the slip's ticket. If the ticket is
                                ' not in the filtered list, such as another user's or one in
                                ' another status, that one ticket is fetched and added, and
                                ' selection falls back to the placeholder if it still can't be
                                ' found.
                                If Me.cbxClients.Items.Contains(dr(2).ToString & " - #" & dr(3).ToString & " " & dr(4).ToString & Chr(0) & dr(3).ToString) Then
                                    Me.cbxClients.SelectedIndex = Me.cbxClients.Items.IndexOf(dr(2).ToString & " - #" & dr(3).ToString & " " & dr(4).ToString & Chr(0) & dr(3).ToString)
                                Else
                                    Me.cbxClients.Items.AddRange(objDB.GetValues("Select CONVERT(CONCAT(Clients.Name,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID " & _
                                                                                  "Where Tickets.TicketID=" & dr(3).ToString).ToArray)

                                    If Me.cbxClients.Items.Contains(dr(2).ToString & " - #" & dr(3).ToString & " " & dr(4).ToString & Chr(0) & dr(3).ToString) Then
                                        Me.cbxClients.SelectedIndex = Me.cbxClients.Items.IndexOf(dr(2).ToString & " - #" & dr(3).ToString & " " & dr(4).ToString & Chr(0) & dr(3).ToString)
                                    Else
                                        Me.cbxClients.SelectedIndex = 0
                                    End If
                                End If
                            Catch ex As Exception
                                Me.cbxTimeCategory.SelectedIndex = 0
                            End Try

                            txtHours.Text = dr(7).ToString
                            txtMins.Text = dr(8).ToString
                            txtDesc.Text = dr(10).ToString
                            txtDate.Text = (dr(9).ToString)
                            Try

                                ' Category items are matched as name, Chr(0), id. If no item
                                ' matches, the current category stays selected.
                                If Me.cbxTimeCategory.Items.Contains(dr(13).ToString & Chr(0) & dr(14).ToString) Then
                                    Me.cbxTimeCategory.SelectedIndex = Me.cbxTimeCategory.Items.IndexOf(dr(13).ToString & Chr(0) & dr(14).ToString)
                                End If
                            Catch ex As Exception
                                Me.cbxTimeCategory.SelectedIndex = 0
                            End Try

                        Next

                    End If
                End If
                TmpDs.Dispose()
                TmpDs = Nothing


                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_New) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_Edit) Then
                    ToolBarSaveButton.Enabled = True
                End If
                ToolBarClearButton.Enabled = True

                ' The description is shown in blue only when the spell checker finds no errors in
                ' it, and in black otherwise or when there is no spell checker.
                txtDesc.ForeColor = Color.Black

                If g_SpellCheck IsNot Nothing Then
                    If g_SpellCheck.SpellingErrors(txtDesc.Text) = False Then
                        txtDesc.ForeColor = Color.Blue
                    End If
                End If

            Else
                ' Resets to a blank entry dated now and disables Save and Clear until a field
                ' changes.
                txtDesc.Tag = ""
                cbxClients.SelectedIndex = 0
                txtHours.Text = "0"
                txtMins.Text = "0"
                txtDesc.Text = ""
                txtDate.Value = Now
                ToolBarSaveButton.Enabled = False
                ToolBarClearButton.Enabled = False

            End If
        Catch ex As Exception
            LogEvent(String.Format("Error in frmTimeSheet at LoadHeader. Ex: {0}", ex.Message))
        End Try
        ' Runs on a background thread so the 100 ms wait in DeselectComboBoxes does not block the
        ' UI thread.
        Dim deselectThread As Threading.Thread
        deselectThread = New Thread(AddressOf DeselectComboBoxes)
        deselectThread.IsBackground = True
        deselectThread.Start()
    End Sub
#End Region

#Region "Subs"

    ''' <summary>
    ''' An event-handler form of displayData for wiring to events that pass sender and arguments.
    ''' </summary>
    Private Sub displayData(ByVal sender As Object, ByVal e As System.EventArgs)
        displayData()
    End Sub


    Private Sub lstTimeSheet_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstTimeSheet.ColumnClick
        SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Reads SelectedItems(0) without checking the count, so it needs an item to be selected when
    ''' the double-click happens.
    ''' </summary>
    Private Sub lstTimeSheet_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTimeSheet.DoubleClick

        Dim Lv As ListView = sender

        LoadHeader(CInt(Lv.SelectedItems(0).Tag))

    End Sub

    ''' <summary>
    ''' Waits 100 ms, then uses BeginInvoke to clear the combo's text highlight on the UI thread, so
    ''' that the change runs after the pending selection changes.
    ''' </summary>
    Private Sub DeselectComboBoxes()
        Try
            Thread.Sleep(100)
            Me.BeginInvoke(New MethodInvoker(Sub() Me.cbxClients.Select(0, 0)))
        Catch ex As Exception
            LogEvent(String.Format("Error deselecting ComboBoxes in frmTimeSheet. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Save is only turned on here, never off. It needs a real ticket, not the placeholder, and the
    ''' New or Edit permission. Clear is turned on by any change.
    ''' </summary>
    Private Sub cbxTimeCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTimeCategory.SelectedIndexChanged
        If Me.cbxClients.SelectedIndex > 0 Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_New) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_Edit) Then
                ToolBarSaveButton.Enabled = True
            End If
        End If
        ToolBarClearButton.Enabled = True

    End Sub

    ''' <summary>
    ''' One handler for edits to the date, hours, minutes, description and ticket, with the same
    ''' Save and Clear rules as the category handler.
    ''' </summary>
    Private Sub txtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDate.ValueChanged, txtHours.TextChanged, txtMins.TextChanged, txtDesc.TextChanged, cbxClients.SelectedIndexChanged
        If Me.cbxClients.SelectedIndex > 0 Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_New) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_Edit) Then
                ToolBarSaveButton.Enabled = True
            End If
        End If
        ToolBarClearButton.Enabled = True
    End Sub


    ''' <summary>
    ''' Picks the action from the clicked item's caption, so the menu texts must match these strings
    ''' exactly.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem3.Click
        Dim TmpMenu As MenuItem

        TmpMenu = sender

        Select Case TmpMenu.Text

            Case "Open Ticket"
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTicket_OpenTicket) = False Then
                    MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If Me.lstTimeSheet.SelectedItems.Count > 0 Then
                        ' Looks up the slip's TicketID from the id stored in the selected item's
                        ' Tag.
                        objFrmMain.OpenWindow_Ticket(Nothing, Nothing, CInt(objDB.GetValue(String.Format("Select TicketID From TimeSlips Where TimeSlipID={0}",
                                                                                                         Me.lstTimeSheet.SelectedItems(0).Tag.ToString), "-9999")))
                    End If
                End If

            Case "Refresh"
                displayData()

            Case "Delete"
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.frmTimeSheet_Delete) = False Then
                    MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If Me.lstTimeSheet.SelectedItems.Count > 0 Then
                        If MessageBox.Show("Delete Timeslip?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' The backup and audit record are made before each row is deleted,
                            ' because GenerateBackup reads the row that the DELETE then removes.
                            ' The list is refreshed once after all selected slips are gone.
                            For Each itm As ListViewItem In lstTimeSheet.SelectedItems
                                g_Audit.AuditAction(itm.SubItems(1).Text, PermissionsManager.UserPermissions.timeslips_record_deleted, CInt(itm.Tag), objDB, GenerateBackup("Timeslips", CInt(itm.Tag), "TimeSlipID", objDB))
                                objDB.Execute(String.Format("Delete from Timeslips where TimeSlipID={0}", itm.Tag.ToString))

                            Next

                            displayData()

                        End If
                    End If
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Always stores the new start date, but reloads only once LoadAll has set the Tag.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        m_DateFrom = DateTimePicker1.Value
        If DateTimePicker1.Tag IsNot Nothing Then
            displayData()
        End If
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        m_DateTo = DateTimePicker2.Value
        ' Checks the first picker's Tag, so the end date also waits for LoadAll before it triggers
        ' a reload.
        If DateTimePicker1.Tag IsNot Nothing Then
            displayData()
        End If
    End Sub

    ''' <summary>
    ''' Each change of selection loads the first selected slip into the edit fields. When the
    ''' selection becomes empty, the fields keep their last values.
    ''' </summary>
    Private Sub lstTimeSheet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTimeSheet.SelectedIndexChanged

        Dim Lv As ListView = sender

        If Lv.SelectedItems.Count > 0 Then
            LoadHeader(CInt(Lv.SelectedItems(0).Tag))
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits and control keys such as Backspace reach the ticket combo, so letters typed
    ''' into it are thrown away.
    ''' </summary>
    Private Sub KeepNumeric(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbxClients.KeyPress
        If Not (Char.IsDigit(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Maps function keys to toolbar actions, spell check, close, tree lookup, search and help. Any
    ''' error is logged instead of being raised.
    ''' </summary>
    Private Sub frmTimeSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try

        Select Case e.KeyCode

            Case Keys.F5
                ToolBar1_ButtonClick(ToolBar1, New ToolBarButtonClickEventArgs(ToolBarRefreshButton))
            Case Keys.F7
                If g_SpellCheck IsNot Nothing Then
                    g_SpellCheck.SpellCheck(Me)
                End If

            Case Keys.F8
                Me.Close()

            Case Keys.F6
                ToolBar1_ButtonClick(ToolBar1, New ToolBarButtonClickEventArgs(ToolBarSaveButton))

            Case Keys.F11

                FindInTree(m_userid, Me.Name)

            Case Keys.F12

                Search(Me)

            Case (Keys.F1)
                OpenHelp(Me.Name)

            Case (Keys.Delete)
                ' The Delete key is ignored only when both Ctrl and Alt are held. Otherwise, when
                ' the list has focus, it fires MenuItem1, and MenuItem1_Click then acts on that
                ' item's caption.
                If (e.Control And e.Alt) Then Exit Select
                If Me.ActiveControl.Name = "lstTimeSheet" Then
                    MenuItem1.PerformClick()
                End If
        End Select
        Catch ex As Exception
            LogEvent(String.Format("Failed to complete KeyUp Event. Ex: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
