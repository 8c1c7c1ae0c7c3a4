' Sets up the ticket form and fills it either from an existing ticket's database rows or with
' defaults for a new ticket. Ticket_Load fills every combo box and context menu first, then picks
' a path from mTicketID and m_userid. A positive mTicketID with m_userid above -1 goes to
' DisplayData. Otherwise a new ticket is prepared, and mTicketID is read as a ComputerID (m_userid
' -1) or a ClientID (m_userid -2) before both fields are reset. DisplayData relies on those combos
' and menus already existing, because it selects entries by matching their "Name<NUL>ID" text.
Imports EvvaLin.Data
Imports EvvaLinCommon.modUtil
Imports EvvaLin.modAuxiliary
Imports Migrated4
Imports EvvaLin
Imports EvvaLin.frmBaseTypes
Imports EvvaLin.DataFunctions
Imports EvvaLin.modEnums
Imports System.Math
Imports System.Threading
Imports System.Web.Mail.MailMessage
Imports System.Data
Imports EvvaLin.modListView
Imports System.ComponentModel
Imports EvvaLin.Scripting

Partial Public Class frmTicket

    Inherits Form

#Region "Event Handlers"

    ''' <summary>
    ''' Any activation of a minimized form restores it to normal size, so the ticket never stays
    ''' hidden on the taskbar.
    ''' </summary>
    Private Sub mActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

    End Sub


    Private Sub Ticket_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim hourtext As Integer
        Dim ampm As String

        ' Every query in this file goes through objdb, so it must be assigned before any GetValue
        ' or ExecuteDataTable call below.
        objdb = objdbfrm

        Settings.getObjectBounds(Me)

        refreshToolTips()

        tbbTake.Enabled = True
        tbbTimer.Enabled = False
        tbbTake.Enabled = True
        tbbSave.Enabled = False
        tbbPrint.Enabled = True
        tbbRefresh.Enabled = True

        Dim objTooltip As Thread

        ' Builds 48 half-hour entries in 12-hour form. For example, 0 gives 0\12=0 (AM) and 0 Mod
        ' 12=0 shown as 12, so "12:00 AM" and "12:30 AM". 12 gives "12:00 PM", and 13 gives
        ' 13\12=1 (PM) and 13 Mod 12=1, so "1:00 PM".
        For time As Integer = 0 To 23
            ampm = IIf(time \ 12 = 1, "PM", "AM")
            hourtext = time Mod 12
            'change 0 to 12 time bc display 12 I don't want to hear user complain about why am I using mix time... mixing both time instead of 24 hour time. 
            If hourtext = 0 Then hourtext = 12
            cbxAptTime.Items.Add(hourtext & ":00 " + ampm)
            cbxAptTime.Items.Add(hourtext & ":30 " + ampm)
        Next
        txtDueDate.Value = Now.Date
        ' Placeholder entries end with Chr(0) so they share the "Name<NUL>ID" shape of the
        ' database rows, which join CategoryName, CHAR(0) and ID. Index 0 is always the
        ' placeholder.
        cbxInfoCat.Items.Add("Select Category" & Chr(0))
        cbxInfoCat.Items.AddRange(objdb.GetValues("select convert(concat(infocategory.CategoryName ,CHAR(0), ID) using latin1) from infocategory order by CategoryName ").ToArray)
        cbxInfoSCat.Items.Add("Select Subcategory" & Chr(0))
        ' The subcategory combo is filled from the same infocategory query as the category combo,
        ' with its own placeholder at index 0.
        cbxInfoSCat.Items.AddRange(objdb.GetValues("select convert(concat(infocategory.CategoryName ,CHAR(0), ID) using latin1) from infocategory order by CategoryName ").ToArray)
        cbxInfoSCat.SelectedIndex = 0
        cbxInfoCat.SelectedIndex = 0
        ' Index 4 needs at least five importance items in the combo, or this line throws outside
        ' any Try.
        cbxInfoImportance.SelectedIndex = 4
        cbxAsset.Items.Add("Not Selected " & Chr(0))
        cbxProjects.Items.Add("Not Selected " & Chr(0))
        cbxClients.Items.Add("Not Selected" & Chr(0))
        cbxUsers.Items.Add("Unassigned" & Chr(0))
        cbxUsers.Items.AddRange(objCache.Userslist.ToArray)

        cbxPriority.Items.Clear()
        cbxPriority.Items.AddRange(objCache.TicketPrioritylist.ToArray)
        ' Index 10 needs the cached priority list to hold at least eleven entries. DisplayData
        ' later overwrites this with the ticket's stored priority number, used directly as an
        ' index.
        cbxPriority.SelectedIndex = 10

        ' Each row gives Extra1, or Name when Extra1 is null, for every category with a non-empty
        ' name, ordered by name.
        TimeTips = objdb.GetValues("Select IFNULL(Extra1,Name) from TimeCategory where name not like '' order by Name")
        cbxTimeCategory.Items.AddRange(objCache.TimeCategorylist.ToArray)
        ' An empty time category list makes index 0 invalid, and that exception is ignored, which
        ' leaves nothing selected.
        Try
            cbxTimeCategory.SelectedIndex = 0
        Catch
        End Try
        Dim Info As String
        ' The submenu order matters: MenuItems(0) is Technicians and MenuItems(1) is Contacts, and
        ' both loops below add to them by those indexes.
        cmUsers = New ContextMenu
        cmUsers.MenuItems.Add("Technicians")
        cmUsers.MenuItems.Add("Contacts")
        Dim user As String
        ' The "Unassigned" placeholder is skipped. Each real user goes both into cmnuUsers and
        ' into the Technicians submenu, with a different click handler for each.
        For Each user In cbxUsers.Items
            If Not user.StartsWith("Unassigned") Then
                cmnuUsers.MenuItems.Add(user, New System.EventHandler(AddressOf MenuItemUsers_Click))
                cmUsers.MenuItems(0).MenuItems.Add(user, New System.EventHandler(AddressOf MenuItemUsersName_Click))
            End If
        Next
        ' Add Contact menu items
        For Each Info In objdb.GetValues("select convert(concat(LastName,', ',FirstName,CHAR(0),ContactID) using utf8) from Contacts Where ClientID=0 Order by LastName,FirstName").ToArray
            cmUsers.MenuItems(1).MenuItems.Add(Info, New System.EventHandler(AddressOf MenuItemContact_Click))
        Next
        ' Both email boxes share one menu instance, so a change to cmUsers shows up on both.
        txtCCEmail.ContextMenu = cmUsers
        txtEmail.ContextMenu = cmUsers
        lblLevel.ContextMenu = New ContextMenu
        ' Menu item indexes match level numbers 0 to 5. DisplayData checks the item by using the
        ' ticket's Level value as the index.
        For level As Integer = 0 To 5
            lblLevel.ContextMenu.MenuItems.Add("Level " & level, New System.EventHandler(AddressOf MenuItemLevel_Click))
        Next
        btnSaveInfo.Enabled = False
        ' This branch handles an existing ticket. Here "All Clients" comes right after "Not
        ' Selected", at index 1. The new-ticket branches below append it after the client list
        ' instead.
        If mTicketID > 0 And m_userid > -1 Then
            cbxClients.Items.Add("All Clients" & Chr(0))
            cbxClients.Items.AddRange(objCache.ClientList.ToArray)
            DisplayData()
        Else
            'if m_userid = -1 well be not taken yet
            Try
                ' Selects the placeholders. Any combo left empty throws here, and the remaining
                ' selections in this block are then skipped.
                cbxUsers.SelectedIndex = 0
                cbxClients.SelectedIndex = 0
                cbxProjects.SelectedIndex = 0
                cbxAsset.SelectedIndex = 0
            Catch
            End Try
            m_OrigDueDate = Now.Date
            txtDueDate.Value = Now.Date
            txtDueDateHidder.Visible = True
            ' The requester email defaults to the signed-in user's email, only when nothing has
            ' been entered yet.
            If txtEmail.Text.Length = 0 Then txtEmail.Text = objdb.GetValue("Select Email from Users Where UserID=" & g_Permissions.User.UserID, "")
            btnAttach.Enabled = True
            txtMins.Visible = False
            lblmins.Visible = False
            tbbSave.Enabled = True
            tbbComment.Enabled = False
            tbbReply.Enabled = False
            tbbFinish.Enabled = False
            tbbNew.Enabled = False
            tbbPrint.Enabled = False
            tbbTake.Enabled = False
            tbbTake.Text = "Open"
            ' m_Type 1 and the type label read with TicketDataID=1 describe the same first ticket
            ' item.
            m_Type = 1
            mTicketDataID = 0
            lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)
            lblType.Text = objdb.GetValue("Select TicketDataType from TicketDataTypes where TicketDataID=1", "-9999")
            gbxTicketITem.Text = "New Ticket Item"
            ' mTicketDataID was just set to 0, and LoadData is called with that same 0.
            LoadData(0)
            ' m_userid -1 means mTicketID holds a ComputerID. The client and asset are preselected
            ' from that computer, and its contact's email replaces the requester email set above.
            If m_userid = -1 Then
                cbxClients.Items.AddRange(objCache.ClientList.ToArray)
                Try
                    cbxClients.Items.Add("All Clients" & Chr(0))
                    ' IndexOf returns -1 when the query text, or its "-9999" default, matches no
                    ' entry. Setting SelectedIndex to -1 just clears the selection.
                    cbxClients.SelectedIndex = cbxClients.Items.IndexOf(objdb.GetValue("Select convert(CONCAT(Clients.Name ,CHAR(0),Clients.ClientID) using utf8) From Computers,Clients Where Computers.ClientID=Clients.ClientID and ComputerID=" & mTicketID, "-9999"))
                    cbxAsset.SelectedIndex = cbxAsset.Items.IndexOf(objdb.GetValue("Select CONCAT(Name,CHAR(0),ComputerID) From Computers Where ComputerID=" & mTicketID, "-9999"))
                Catch
                End Try
                txtEmail.Text = objdb.GetSQL("Select Email From Contacts JOIN Computers Using (ContactID) Where ComputerID=" & mTicketID, "")
            ElseIf m_userid = -2 Then
                cbxClients.Items.AddRange(objCache.ClientList.ToArray)
                Try
                    cbxClients.Items.Add("All Clients" & Chr(0))
                    cbxClients.SelectedIndex = cbxClients.Items.IndexOf(objdb.GetValue("Select convert(CONCAT(Clients.Name ,CHAR(0),Clients.ClientID) using utf8) From Clients Where Clients.ClientID=" & mTicketID, "-9999"))
                Catch
                End Try
            Else
                cbxClients.Items.Add("All Clients" & Chr(0))
                cbxClients.Items.AddRange(objCache.ClientList.ToArray)
            End If
            ' Setting the due date to yesterday, before today's start, fits DisplayData's rule: a
            ' due date not after the start date keeps txtDueDateHidder visible.
            m_OrigDueDate = Now.AddDays(-1)
            txtDueDate.Value = Now.AddDays(-1)
            cbxUsers.Visible = False 'this is to force an event after left
            cbxUsers.Visible = True  'this is to force an event after left
            ' From here on the form acts as a new ticket owned by the current user. The computer
            ' or client ID that mTicketID held is no longer kept.
            mTicketID = 0
            m_userid = g_Permissions.User.UserID
            ' The current user is selected only if an entry matches "Username<NUL>UserID" exactly.
            If cbxUsers.Items.Contains(objConfig.Username & Chr(0) & g_Permissions.User.UserID) Then cbxUsers.SelectedIndex = cbxUsers.Items.IndexOf(objConfig.Username & Chr(0) & g_Permissions.User.UserID)

        End If
        objTooltip = New Thread(AddressOf DeselectText)
        ' As a background thread it does not keep the process alive after the form closes.
        objTooltip.IsBackground = True
        objTooltip.Start()

    End Sub

    Private Sub TextEdit_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

    End Sub
#End Region

#Region "Sub Forms"

    ''' <summary>
    ''' Loads one ticket by mTicketID into the form in three queries: the ticket header, its data
    ''' items and its timeslips. It then sets the toolbar from m_Status. Any exception jumps to the
    ''' outer Catch and skips everything after it, including the toolbar setup.
    ''' </summary>
    Private Sub DisplayData()

        Dim Count As Integer
        Try
            ' Returning here leaves the whole Sub, so DeselectComboBoxes is not started for a
            ' ticket without an ID.
            If mTicketID < 1 Then Exit Sub
            FindTimer()
            Dim linecolor As Color
            Dim mWhere As String = ""
            Dim mOrder As String = ""
            Dim tdt As DataSet = Nothing
            Dim tdr As DataRow
            ' The contact fields fall back from the computer's contact (C2) to its location's
            ' contact (C1) and then to the client's own fields. The code below reads columns by
            ' ordinal: 1 ClientName, 2 ClientID, 3 ComputerName, 4 ComputerID, 5 status, 6
            ' subject, 8 priority, 9 Username, 10 userid, 11 DueDate, 12 StartedDate, 13 to 16
            ' contact/update dates and emails, 17 status text, 18 ProjectID, 19 project name, 20
            ' Level. Reordering the SELECT list breaks those reads.
            objdb.SQLString = "select tickets.TicketID,clients.name as ClientName,tickets.ClientID,Computers.Name as ComputerName,Tickets.Computerid,tickets.status,tickets.subject,tickets.time,tickets.priority,users.name as Username,tickets.userid,tickets.DueDate,tickets.StartedDate,tickets.ContactDate,tickets.UpdateDate,tickets.requestoremail,tickets.CCEmail,ticketstatus.ticketstatus,tickets.ProjectID,Projects.Name as proname,Tickets.Level,Clients.Company,Locations.Name as LocationName,IFNULL(C2.LastName,IFNULL(C1.LastName,Clients.LastName)) as LastName,IFNULL(C2.FirstName,IFNULL(C1.FirstName,Clients.FirstName)) as FirstName,IFNULL(C2.Phone,IFNULL(C1.Phone,Clients.Phone)) as Phone,informationbase.Title,informationbase.KeyWords,informationbase.Data,informationbase.Author,informationbase.Category,informationbase.Subcategory,informationbase.importance,informationbase.Article,informationbase.ClientLimited from (((((Tickets LEFT JOIN informationbase on informationbase.ID=Tickets.TicketID) LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) LEFT JOIN Projects ON Projects.ProjectID=Tickets.ProjectID)  LEFT JOIN Users ON Users.UserID=Tickets.UserID) LEFT JOIN ticketstatus ON ticketstatus.ticketstatusID=tickets.Status LEFT Join Locations ON Locations.LocationID=Computers.LocationID LEFT Join Contacts C1 on Locations.ContactID=C1.ContactID  LEFT Join Contacts C2 on Computers.ContactID=C2.ContactID Where Tickets.TicketID=" & mTicketID
            tdt = objdb.ExecuteDataTable(objdb.SQLString)
            If Not tdt Is Nothing AndAlso tdt.Tables(0).Rows.Count > 0 Then
                For Each tdr In tdt.Tables(0).Rows

                    If objConfig.Prop("QAMode", "False") = False Then
                        ' Column 12 is StartedDate, so the title shows the ticket number and its
                        ' start date.
                        Text = "Ticket #" & mTicketID & " - " & tdr.Item(12).ToString
                    End If
                    m_Status = tdr.Item(5)
                    lblStatus.Text = tdr.Item(17).ToString
                    m_OwnerID = tdr.Item(10)
                    If Not tdr.IsNull("Company") Then lblCompany.Text = tdr.Item("Company").ToString Else lblCompany.Text = "Client Not Set"
                    If Not tdr.IsNull("LocationName") Then lblLocation.Text = tdr.Item("LocationName").ToString Else lblLocation.Text = "Set Computer"
                    If Not tdr.IsNull("LastName") Then lblContact.Text = tdr.Item("FirstName").ToString & " " & tdr.Item("LastName").ToString
                    If Not tdr.IsNull("Phone") Then lblPhone.Text = tdr.Item("Phone").ToString
                    lblLevel.Text = tdr.Item(20).ToString
                    m_ClientID = tdr.Item(2)
                    cbxUsers.SelectedIndex = -1
                    ' An owner with a name shows that name in a label and hides the user combo.
                    ' With no owner but a client set, the combo is shown. When neither is set,
                    ' visibility stays as it was.
                    If m_OwnerID > 0 And Not tdr.IsNull(9) Then
                        lblOwner.Text = FormatString(tdr.Item(9).ToString, FormatStringType.ToLowerUpperFirst)
                        cbxUsers.Visible = False
                    ElseIf m_ClientID > 0 Then
                        cbxUsers.Visible = True
                    End If
                    If Not tdr.IsNull(6) Then txtSubject.Text = tdr.Item(6).ToString
                    ' The stored priority number is used directly as the combo index.
                    cbxPriority.SelectedIndex = tdr.Item(8)
                    Try
                        ' Entries are matched by rebuilding their "Name<NUL>ID" text. A failed
                        ' comparison, such as on a null ID, skips the rest of this block.
                        If tdr.Item(2) > 0 Then
                            cbxClients.SelectedIndex = cbxClients.Items.IndexOf(tdr.Item(1).ToString & Chr(0) & tdr.Item(2).ToString)
                        Else
                            cbxClients.SelectedIndex = 0
                            lblStatus.Text = "Client UnAssigned"
                        End If
                        If tdr.Item(4) > 0 Then cbxAsset.SelectedIndex = cbxAsset.Items.IndexOf(tdr.Item(3).ToString & Chr(0) & tdr.Item(4).ToString) Else cbxAsset.SelectedIndex = 0
                        If tdr.Item(18) > 0 Then cbxProjects.SelectedIndex = cbxProjects.Items.IndexOf(tdr.Item(19).ToString & Chr(0) & tdr.Item(18).ToString) Else cbxProjects.SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                    ' All six levels are unchecked before one is checked. A Level outside 0 to 5
                    ' throws at the next line and aborts the rest of DisplayData.
                    For levelIndex As Integer = 0 To 5
                        lblLevel.ContextMenu.MenuItems(levelIndex).Checked = False
                    Next
                    lblLevel.ContextMenu.MenuItems(tdr.Item(20)).Checked = True

                    lblDueDate.Text = "Due Date"
                    Try
                        ' When the due date falls after the start date, the hider is removed, and
                        ' status 3 relabels the field "Reopen Ticket". A due date on or before the
                        ' start keeps the hider visible. A null due date makes CDate throw, and
                        ' the Catch then uses the day before the start date.
                        m_OrigDueDate = CDate(tdr.Item(11)).Date
                        m_StartDate = CDate(tdr.Item(12)).Date
                        txtDueDate.Value = CDate(tdr.Item(11)).Date
                        If CDate(tdr.Item(11)).Date > CDate(tdr.Item(12)).Date Then
                            txtDueDateHidder.Visible = False
                            Select Case m_Status
                                Case 3
                                    lblDueDate.Text = "Reopen Ticket"
                            End Select
                        Else
                            txtDueDateHidder.Visible = True
                        End If
                    Catch
                        ' A null StartedDate also throws here. That exception is not caught
                        ' locally, so it ends DisplayData through the outer Catch.
                        m_OrigDueDate = CDate(tdr.Item(12)).Date.AddDays(-1)
                        txtDueDate.Value = CDate(tdr.Item(12)).Date.AddDays(-1)
                    End Try
                    If Not tdr.IsNull(12) Then lblStart.Text = CDate(tdr.Item(12)).ToString("d")
                    If Not tdr.IsNull(13) Then lblLastContact.Text = CDate(tdr.Item(13)).Date.ToString("d")
                    If Not tdr.IsNull(14) Then lblUpdate.Text = CDate(tdr.Item(14)).Date.ToString("d")
                    If Not tdr.IsNull(15) Then txtEmail.Text = tdr.Item(15).ToString
                    If Not tdr.IsNull(16) Then txtCCEmail.Text = tdr.Item(16).ToString
                    'Update Product Information
                    If Not tdr.IsNull("Title") Then
                        chkPublish.Checked = True
                        pnlInfoData.Enabled = True
                        txtInfoTitle.Text = tdr.Item("Title").ToString
                        If Not tdr.IsNull("KeyWords") Then txtInfoKeywords.Text = tdr.Item("Keywords").ToString
                        If Not tdr.IsNull("Data") Then txtInfoData.Text = tdr.Item("Data").ToString
                        If Not tdr.IsNull("Author") Then txtInfoAuthor.Text = tdr.Item("Author").ToString
                        cbxInfoCat.SelectedIndex = FindInCombo(cbxInfoCat, tdr.Item("Category"), -1)
                        cbxInfoSCat.SelectedIndex = FindInCombo(cbxInfoSCat, tdr.Item("SubCategory"), -1)
                        cbxInfoImportance.SelectedIndex = tdr.Item("Importance")
                        If tdr.Item("Article") = 0 Then
                            chkInfoArticle.Checked = False
                        Else
                            chkInfoArticle.Checked = True
                        End If

                        ' ClientLimited 0 means public. Otherwise the entry is tied to one client.
                        If tdr.Item("ClientLimited") = 0 Then
                            chkInfoPublic.Checked = True
                        Else
                            lblInfoClient.Text = getClientName(tdr.Item("ClientLimited"), "Not Selected")
                            chkInfoPublic.Checked = False
                        End If
                        chkPublish.Tag = 1
                    Else
                        chkPublish.Tag = 0
                    End If
                    ' Save Info stays disabled after the stored values are loaded into the panel.
                    btnSaveInfo.Enabled = False
                Next
            End If

            ' tdt is Nothing when the query returned no DataSet. The exception from Dispose is
            ' then ignored.
            Try
                tdt.Dispose()
            Catch
            End Try
            tdt = Nothing

            Dim lvs As ListViewState
            ' Each list fill is bracketed by PrepareListView and FinishListView, which share the
            ' state value returned by the first.
            lvs = PrepareListView(lstTicketData)
            ' Items come back in TicketDataID order. LENGTH(Attachment) is column 5, and Address
            ' (column 6) is used as the sender when there is no matching user.
            tdt = objdb.ExecuteDataTable("select TicketData.TicketDataID,TicketID,DataType,TicketDataTypes.TicketDataType,Data,LENGTH(Attachment),Address,TicketData.userid,users.name as username,TicketData.TicketDataDate from (Ticketdata LEFT JOIN users ON users.UserID=Ticketdata.Userid) LEFT JOIN TicketDataTypes ON TicketData.DataType=TicketDataTypes.TicketDataID Where TicketID=" & mTicketID & " ORDER BY TicketDataID")
            linecolor = Color.WhiteSmoke
            If Not tdt Is Nothing Then
                If tdt.Tables(0).Rows.Count > 0 Then
                    For Each tdr In tdt.Tables(0).Rows
                        Dim szFrom = ""
                        If tdr.IsNull(8) Then
                            szFrom = FormatString(tdr(6).ToString, FormatStringType.ToLowerUpperFirst)
                        Else
                            If Not tdr.IsNull(8) Then szFrom = FormatString(tdr(8).ToString, FormatStringType.ToLowerUpperFirst)
                        End If
                        With lstTicketData.Items.Add(szFrom)
                            .Tag = tdr(0).ToString
                            ' Items with an attachment longer than zero bytes get image 9.
                            If Not tdr.IsNull(5) AndAlso tdr(5) > 0 Then .ImageIndex = 9
                            If Not tdr.IsNull(3) Then
                                .SubItems.Add(tdr(3).ToString)
                            Else
                                .SubItems.Add("")
                            End If
                            ' The preview strips formatting characters, drops everything from the
                            ' "<-Message Headers->" marker on and keeps at most 80 characters. A
                            ' body with the marker at position 50 shows 50 characters. One of 200
                            ' characters with no marker shows its first 80.
                            Dim value As String = FormatString(tdr(4).ToString, FormatStringType.RemoveFormatingChar)
                            If value.IndexOf("<-Message Headers->") > -1 Then value = value.Substring(0, value.IndexOf("<-Message Headers->"))
                            .SubItems.Add(value.Substring(0, Min(value.Length, 80)))
                            .SubItems.Add(tdr(9).ToString)
                        End With
                    Next
                End If
            End If
            Try
                tdt.Dispose()
            Catch
            End Try
            FinishListView(lvs, True)
            tdt = Nothing
            lvs = PrepareListView(lstTimeSheet)
            linecolor = Color.WhiteSmoke
            ' Columns 1 to 6 are user, hours, minutes, date, description and category name, added
            ' in that order as the timesheet subitems.
            objdb.SQLString = "select timeslips.TimeSlipID,Users.Name as username,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description,TimeCategory.Name from (timeslips LEFT JOIN Users ON Users.UserID=Timeslips.UserID) Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category Where Timeslips.TicketID=" & mTicketID
            tdt = objdb.ExecuteDataTable(objdb.SQLString)
            If Not tdt Is Nothing Then
                If tdt.Tables(0).Rows.Count > 0 Then
                    For Each tdr In tdt.Tables(0).Rows
                        ' linecolor moves on once per row, and the row colour is taken from
                        ' swapColor of that value, so neighbouring rows get different shades.
                        linecolor = swapColor(linecolor)
                        ' A row that throws is skipped without stopping the loop, and Count still
                        ' goes up for it.
                        Try
                            With lstTimeSheet.Items.Add(tdr(1).ToString)
                                .Tag = tdr(0).ToString
                                .UseItemStyleForSubItems = True
                                If Not tdr.IsNull(2) Then
                                    .SubItems.Add(tdr(2).ToString)
                                Else
                                    .SubItems.Add("")
                                End If

                                If Not tdr.IsNull(3) Then
                                    .SubItems.Add(tdr(3).ToString)
                                Else
                                    .SubItems.Add("")
                                End If

                                If Not tdr.IsNull(4) Then
                                    .SubItems.Add(tdr(4).ToString)
                                Else
                                    .SubItems.Add("")
                                End If

                                If Not tdr.IsNull(5) Then
                                    .SubItems.Add(tdr(5).ToString)
                                Else
                                    .SubItems.Add("")
                                End If

                                If Not tdr.IsNull(6) Then
                                    .SubItems.Add(tdr(6).ToString)
                                Else
                                    .SubItems.Add("")
                                End If
                                .BackColor = swapColor(linecolor)
                            End With
                        Catch
                        End Try
                        Count += 1
                    Next
                End If
            End If
            Try
                tdt.Dispose()
            Catch
            End Try
            FinishListView(lvs, True)

            tdt = Nothing
            ' The first item shown is the ticket's lowest TicketDataID, with "-9999" as GetValue's
            ' default.
            LoadData(objdb.GetValue("Select Min(TicketDataID) from TicketData Where TicketID=" & mTicketID, "-9999"))
            ' These are the baseline toolbar settings for every status. Values of m_Status outside
            ' 1 to 5 keep them unchanged.
            tbbTimer.Enabled = False
            tbbTake.Enabled = True
            tbbSave.Enabled = False
            tbbPrint.Enabled = True
            tbbRefresh.Enabled = True
            tbbTake.Style = ToolBarButtonStyle.PushButton
            tbbFinish.ToolTipText = "Open Ticket to Enable Finishing"
            tbbTimer.ToolTipText = "Open Ticket to Enable Timers"

            Select Case m_Status
                Case 1 'Open
                    ' Tag is Nothing only when no header row set it, so the Information Base
                    ' button is enabled whenever a row was read.
                    If chkPublish.Tag Is Nothing Then
                        tbbInfoBase.Enabled = False
                        tbbInfoBase.ToolTipText = "Ticket must be Finished before it can be added to the Information Base."
                    Else
                        tbbInfoBase.Enabled = True
                        tbbInfoBase.ToolTipText = ""
                    End If

                    tbbComment.Enabled = True
                    tbbReply.Enabled = True
                    tbbFinish.Enabled = False
                    ' New is allowed for an open ticket only once it has an owner.
                    If m_OwnerID > 0 Then
                        tbbNew.Enabled = True
                    Else
                        tbbNew.Enabled = False
                    End If
                    tbbTake.Text = "Open"
                Case 2 'In Progress
                    If chkPublish.Tag Is Nothing Then
                        tbbInfoBase.Enabled = False
                        tbbInfoBase.ToolTipText = "Ticket must be Finished before it can be added to the Information Base."
                    Else
                        tbbInfoBase.Enabled = True
                        tbbInfoBase.ToolTipText = ""
                    End If
                    tbbComment.Enabled = True
                    tbbReply.Enabled = True
                    tbbFinish.Enabled = True
                    tbbFinish.ToolTipText = "Finish the ticket and creates a final message to send to the client."
                    tbbNew.Enabled = True
                    ' Only the owner gets the Assign drop-down and the active timer. Anyone else
                    ' sees Take.
                    If m_OwnerID = m_userid Then
                        tbbTake.Text = "Assign"
                        tbbTake.Style = ToolBarButtonStyle.DropDownButton
                        tbbTimer.Enabled = True
                        tbbTimer.ToolTipText = "Start an Active Timeslip"
                    Else
                        tbbTake.Text = "Take"
                    End If
                Case 3
                    If chkPublish.Tag Is Nothing Then
                        tbbInfoBase.Enabled = False
                        tbbInfoBase.ToolTipText = "Ticket must be Finished before it can be added to the Information Base."
                    Else
                        tbbInfoBase.Enabled = True
                        tbbInfoBase.ToolTipText = ""
                    End If
                    tbbComment.Enabled = True
                    tbbReply.Enabled = True
                    tbbFinish.Enabled = True
                    tbbFinish.ToolTipText = "Finish the ticket and creates a final message to send to the client."
                    tbbNew.Enabled = True
                    tbbTake.Text = "Open"
                ' Statuses 4 and 5 disable Reply and Finish but keep Take enabled, labelled
                ' "Open". Status 5 leaves New as it was.
                Case 4
                    tbbInfoBase.Enabled = True
                    tbbInfoBase.ToolTipText = ""
                    tbbComment.Enabled = True
                    tbbReply.Enabled = False
                    tbbFinish.Enabled = False
                    tbbTake.Enabled = True
                    tbbNew.Enabled = False
                    tbbTake.Text = "Open"
                Case 5
                    tbbInfoBase.Enabled = True
                    tbbInfoBase.ToolTipText = ""
                    tbbComment.Enabled = True
                    tbbReply.Enabled = False
                    tbbFinish.Enabled = False
                    tbbTake.Enabled = True
                    tbbTake.Text = "Open"
            End Select
        Catch
        End Try

        ' This starts after the outer Catch, so it runs even when loading stopped partway, but not
        ' after the early exit for a missing ticket ID.
        Dim tooltipThread As Thread = New Thread(AddressOf DeselectComboBoxes)
        tooltipThread.IsBackground = True
        tooltipThread.Start()
    End Sub
#End Region


End Class
