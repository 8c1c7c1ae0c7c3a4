' Builds and fills the ticket window, either for an existing ticket or for a new ticket request.
' Ticket_Load fills the drop-downs and context menus from OBJCACHE. It then branches on mTicketID
' and M_userid: it calls DisplayData for an existing ticket, or prepares a blank request form for
' a new one. Last, it lets each tab plugin add a page. DisplayData reads the core ticket row into
' the m_ fields and sets the toolbar from the status and the user's permissions. FillTicket reads
' those fields (m_OwnerID, m_Status), so it must run after DisplayData.
Imports EvvaLinCommon

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

    Private Sub Ticket_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim deselectThread As Threading.Thread
        Dim strAMPM As String
        Dim intTime As Integer
        objdb = OBJDBfrm
        Settings.getObjectBounds(Me)
        tsbTake.Enabled = True
        tsbTimer.Enabled = False
        tsbTake.Enabled = True
        tsbSave.Enabled = False
        tsbPrint.Enabled = True
        tsbRefresh.Enabled = True
        Dim i As Integer
        For i = 0 To 23
            ' i \ 12 is 0 for hours 0–11 and 1 for 12–23, and i Mod 12 turns 0 into 12. So i=0
            ' adds "12:00 AM" and "12:30 AM", and i=13 adds "1:00 PM" and "1:30 PM", for 48
            ' entries in all.
            strAMPM = IIf(i \ 12 = 1, "PM", "AM")
            intTime = i Mod 12
            If intTime = 0 Then intTime = 12
            cbxAptTime.Items.Add(intTime & ":00 " & strAMPM)
            cbxAptTime.Items.Add(intTime & ":30 " & strAMPM)
        Next i
        ' A short time pattern that doesn't end in the AM/PM designator "t" means the culture uses
        ' a 24-hour clock, so the picker switches to HH.
        If Not (System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t")) Then
            txtTimeDate.CustomFormat = "ddd, MMMM dd yyyy HH:mm"
        End If

        PrepBrowserWindow(wbReadingView)

        ' Combo items pack a caption and a numeric key separated by Chr(0); each placeholder
        ' carries key 0.
        cbxInfoCat.Items.Add("Select Category" & Chr(0) & "0")
        cbxInfoCat.Items.AddRange(OBJCACHE.InfoCategorylist.ToArray)
        If cbxInfoCat.Items.Count > 0 Then cbxInfoCat.SelectedIndex = 0
        cbxTCategory.Items.Add("Select Category" & Chr(0) & "0")
        cbxTCategory.Items.AddRange(OBJCACHE.TicketCategorylist.ToArray)
        If cbxTCategory.Items.Count > 0 Then cbxTCategory.SelectedIndex = 0
        cbxInfoSCat.Items.Add("Select Subcategory" & Chr(0) & "0")
        cbxInfoSCat.Items.AddRange(OBJCACHE.InfoCategorylist.ToArray)
        If cbxInfoCat.Items.Count > 0 Then cbxInfoSCat.SelectedIndex = 0
        ' Both indexes are fixed positions in lists filled elsewhere, so they depend on those
        ' lists having at least 5 and 11 entries respectively.
        cbxInfoImportance.SelectedIndex = 4
        cbxProjects.Items.Add("Not Selected " & Chr(0) & "0")
        cbxClients.Items.Add("Not Selected" & Chr(0) & "0")
        cbxUsers.Items.Add("Unassigned" & Chr(0) & "0")
        cbxUsers.Items.AddRange(OBJCACHE.Userslist.ToArray)
        cbxPriority.Items.Clear()
        cbxPriority.Items.AddRange(OBJCACHE.TicketPrioritylist.ToArray)
        cbxPriority.SelectedIndex = 10
        ' For each time category, TimeTips gets Extra1 when it is set and falls back to Name
        ' otherwise.
        TimeTips = objdb.GetValues("Select IFNULL(Extra1,Name) from TimeCategory where name not like '' order by Name")
        cbxTimeCategory.Items.AddRange(OBJCACHE.TimeCategorylist.ToArray)
        Try
            If cbxTimeCategory.Items.Count > 0 Then cbxTimeCategory.SelectedIndex = 0
        Catch
        End Try

        ' The Technicians submenu mirrors cbxUsers without the Unassigned entry. The same names
        ' also go into cmnuUsers, which DisplayData later attaches as the Assign drop-down. The
        ' Contacts submenu is filled from Userslist.
        cmUsers = New ContextMenu
        cmUsers.MenuItems.Add("Technicians")
        cmUsers.MenuItems.Add("Contacts")
        For Each _tech As String In cbxUsers.Items
            If _tech.StartsWith("Unassigned") Then Continue For
            cmnuUsers.Items.Add(_tech)
            cmUsers.MenuItems(0).MenuItems.Add(_tech, AddressOf MenuItemUsersName_Click)
        Next
        For Each _user As String In OBJCACHE.Userslist
            cmUsers.MenuItems(1).MenuItems.Add(_user, AddressOf MenuItemContact_Click)
        Next
        txtCCEmail.ContextMenu = cmUsers
        txtEmail.ContextMenu = cmUsers

        ' Menu items 0–5 sit at indexes equal to their level number. FillTicket relies on this
        ' when it checks the item for a ticket's level by index.
        lblLevel.ContextMenu = New ContextMenu()
        For i = 0 To 5
            lblLevel.ContextMenu.MenuItems.Add("Level " & i, AddressOf MenuItemLevel_Click)
        Next i

        ' This is an existing ticket only when the ID is positive and M_userid is not a negative
        ' mode flag. M_userid -1 means mTicketID carries a computer ID, or a negated device ID.
        ' M_userid -2 means it carries a client ID.
        If mTicketID > 0 And M_userid > -1 Then
            cbxClients.Items.Add("All Clients" & Chr(0) & "0")
            cbxClients.Items.AddRange(OBJCACHE.ClientList.ToArray)
            DisplayData()
        Else
            'New Ticket Request and no customer is assigned.
            gbxExtraData.Text = "Ticket Request Information"
            ' The new request gets a free-text box in the extra-data panel; FillTicket later
            ' replaces it with the extra-data fields control.
            Dim txt As New TextBox
            pnlExtraData.Controls.Clear()
            pnlExtraData.Controls.Add(txt)
            txt.Dock = DockStyle.Fill
            txt.BringToFront()
            txt.Name = "txtNewMSG"
            txt.Multiline = True
            txt.ScrollBars = ScrollBars.Vertical
            txt.AcceptsTab = True
            txt.MaxLength = 1000000
            Label20.Visible = False
            txtRequest.Visible = False
            ' Any selection that fails, for example on an empty combo, is ignored, and the
            ' assignments after it are skipped.
            Try
                cbxUsers.SelectedIndex = 0
                cbxClients.SelectedIndex = 0
                cbxProjects.SelectedIndex = 0
                cbxAsset.SelectedIndex = 0
            Catch
            End Try
            ' For a new ticket the due date is set a day before now, so it is earlier than the
            ' start date. FillTicket treats a due date earlier than the start date as having no
            ' due date.
            m_OrigDueDate = Now.Date
            m_StartDate = Now()
            m_OrigDueDate = Now.AddDays(-1)
            txtDueDate.Value = Now.AddDays(-1)
            If txtEmail.Text.Length = 0 Then txtEmail.Text = objdb.GetValue("Select Email from Users Where UserID=" & G_Permissions.User.UserID, "")
            btnAttach.Enabled = True
            txtMins.Visible = False
            lblmins.Visible = False
            tsbSave.Enabled = True
            tsbComment.Enabled = False
            tsbRespond.Enabled = False
            tsbFinish.Enabled = False
            tsbNew.Enabled = False
            tsbPrint.Enabled = False
            tsbTake.Enabled = False
            tsbTake.Text = "Open"
            m_Type = 1
            MTicketDataID = 0
            lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)
            lblType.Text = OBJCACHE.TicketDataTypes.Item("1").ToString
            gbxTicketITem.Text = "New Ticket Item"
            LoadData(0)
            If M_userid = -1 Then
                cbxClients.Items.AddRange(OBJCACHE.ClientList.ToArray)
                Try
                    cbxClients.Items.Add("All Clients" & Chr(0) & "0")
                    If mTicketID < 0 Then
                        'we know a device-id was send via mTicketID
                        netDeviceRadioButton.Checked = True
                        ' A negative mTicketID is a negated device ID, so mTicketID = -42 looks up
                        ' device 42. The "-9999" default is there so CInt gets a number even when
                        ' no client row is found.
                        cbxClients.SelectedIndex = FindInCombo(cbxClients, CInt(objdb.GetValue("SELECT ClientID FROM locations JOIN networkdevices ON locations.LocationID = networkdevices.LocationID WHERE DeviceID = " & -1 * mTicketID, "-9999")), 0)
                    Else
                        computerRadioButton.Checked = True
                        cbxClients.SelectedIndex = FindInCombo(cbxClients, CInt(objdb.GetValue("Select ClientID From Computers Where ComputerID=" & mTicketID, "-9999")), 0)
                    End If
                    ' The asset combo stores device keys as negatives, as FillTicket also does, so
                    ' the same signed mTicketID matches either a computer or a device.
                    cbxAsset.SelectedIndex = FindInCombo(cbxAsset, mTicketID, 0)
                Catch
                End Try
                ' When the asset has a contact with an email, it replaces the requester email set
                ' earlier from the current user.
                Dim strContactEmail As String = CStr(objdb.GetSQL("Select Email From Contacts JOIN Computers Using (ContactID) Where ComputerID=" & mTicketID, ""))
                If strContactEmail.Length > 0 Then txtEmail.Text = strContactEmail
            ElseIf M_userid = -2 Then
                cbxClients.Items.AddRange(OBJCACHE.ClientList.ToArray)
                Try
                    cbxClients.Items.Add("All Clients" & Chr(0) & "0")
                    cbxClients.SelectedIndex = FindInCombo(cbxClients, mTicketID, 0)
                Catch
                End Try
            Else
                cbxClients.Items.Add("All Clients" & Chr(0) & "0")
                cbxClients.Items.AddRange(OBJCACHE.ClientList.ToArray)
            End If
            cbxUsers.Visible = False
            lblOwner.Text = ""
            cbxUsers.Visible = True
            ' mTicketID is reset to 0 so that plugins get 0 for a new ticket, and DisplayData and
            ' FillTicket exit early until the ticket is saved.
            mTicketID = 0
            lblstatus.Text = "New"
            lblLevel.Text = "1"
            ' These four pages are hidden for a new ticket; DisplayData puts them back once only
            ' one page is left.
            TabControl1.TabPages.Remove(tbpTime)
            TabControl1.TabPages.Remove(tbpInfo)
            TabControl1.TabPages.Remove(tbpReading)
            TabControl1.TabPages.Remove(tbpItems)
            cbxUsers.SelectedIndex = FindInCombo(cbxUsers, G_Permissions.User.UserID, 0)
        End If
        ' VB names are case-insensitive, so this overwrites M_userid, which served above as the
        ' mode flag. From here on it holds the current user.
        m_userid = G_Permissions.User.UserID
        ' Each plugin may return a page or Nothing. One failing plugin is logged and the loop goes
        ' on to the others.
        For Each p As EvvaLin.Interfaces.ITabs In OBJPlugin.TabPlugin
            Try
                Dim tab As TabPage = p.TicketInit(mTicketID)
                If tab IsNot Nothing Then
                    TabControl1.TabPages.Add(tab)
                End If
            Catch ex As Exception
                LogEvent(String.Format("Error loading ticket tab for {0}: {1}", p.Name, ex.Message))
            End Try
        Next

        ' Being a background thread, DeselectText cannot keep the process alive after the window
        ' and application close.
        deselectThread = New Threading.Thread(New Threading.ThreadStart(AddressOf DeselectText))
        deselectThread.IsBackground = True
        deselectThread.Start()
    End Sub

    Private Sub TextEdit_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    ''' <summary>
    ''' Loads the core fields of the ticket into the m_ state fields, then sets which toolbar
    ''' buttons apply for that status. Permissions are applied last, so they override anything
    ''' enabled before.
    ''' </summary>
    Public Sub DisplayData()
        Try
            If mTicketID = 0 Then Exit Sub
            ' When the ticket has just been saved from the new-request form, only one page is
            ' left. The reading page goes back in front, and the other three pages follow the
            ' existing ones.
            If TabControl1.TabPages.Count = 1 Then
                TabControl1.TabPages.Insert(0, tbpReading)
                TabControl1.TabPages.Add(tbpItems)
                TabControl1.TabPages.Add(tbpTime)
                TabControl1.TabPages.Add(tbpInfo)
            End If
            FindTimer()
            objdb.SQLString = "select tickets.TicketID,tickets.ClientID,tickets.Status,tickets.Subject,tickets.userid,tickets.DueDate,tickets.StartedDate," & _
                    "tickets.ContactDate,tickets.UpdateDate,Tickets.ComputerID,tickets.DeviceID " & _
                    "from Tickets Where Tickets.TicketID=" & mTicketID
            Using dt As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                If Not dt Is Nothing Then
                    If dt.Tables(0).Rows.Count > 0 Then
                        For Each r As DataRow In dt.Tables(0).Rows
                            ' When QAMode is on, the window title is left unchanged.
                            If Not CBool(objConfig.Prop("QAMode", "False")) Then
                                Me.Text = "Ticket #" & mTicketID & " - " & r.Item("Subject").ToString
                            End If
                            m_Status = CInt(r.Item("Status"))
                            m_OwnerID = CInt(r.Item("UserID"))
                            m_ClientID = CInt(r.Item("ClientID"))
                            m_ComputerID = CInt(r.Item("ComputerID"))
                            m_DeviceID = CInt(r.Item("DeviceID"))
                            ' If DueDate can't be converted, for example when it is null, the
                            ' start date has already been set, and the due date becomes the day
                            ' before it: a start on the 10th gives a due date on the 9th. If
                            ' StartedDate is null as well, the handler throws, and the outer Catch
                            ' logs it.
                            Try
                                m_StartDate = CDate(r.Item(6)).Date
                                m_OrigDueDate = CDate(r.Item(5)).Date
                            Catch
                                m_OrigDueDate = CDate(r.Item(6)).Date.AddDays(-1)
                            End Try
                            tsbSave.Enabled = False
                        Next
                    End If
                End If
            End Using
        Catch ex As Exception
            LogEvent(String.Format("Error Loading Ticket Data as DisplayData(). Ex: {0}", ex.Message))
        End Try
        ' The buttons are reset to a neutral state before the status decides which ones to enable.
        tsbTimer.Enabled = False
        tsbTake.Enabled = True
        tsbSave.Enabled = False
        tsbPrint.Enabled = True
        tsbRefresh.Enabled = True
        tsbStall.Enabled = False
        tsbStall.Text = "Stall"
        ' An empty drop-down, as the button makes itself after Nothing (Mono's setter takes no Nothing).
        tsbTake.DropDown = New ToolStripDropDownMenu
        ' Statuses 1–5 are open, working, stalled, closed and resolved. Any other value keeps the
        ' defaults set above.
        Select Case m_Status
            Case 1  'open
                tsbComment.Enabled = True
                tsbRespond.Enabled = True
                ' An open ticket can be finished only once it has a client, and can take new items
                ' only once it has an owner.
                If m_ClientID > 0 Then
                    tsbFinish.Enabled = True
                Else
                    tsbFinish.Enabled = False
                End If
                If m_OwnerID > 0 Then
                    tsbNew.Enabled = True
                Else
                    tsbNew.Enabled = False
                End If
                ' Tag is still Nothing only on the first display, because it is set further down.
                ' Only then is the ticket page forced into view.
                If TabControl1.Tag Is Nothing Then
                    mloading = False
                    TabControl1.SelectedTab = tbpTicket
                    TabControl1_SelectedIndexChanged(TabControl1, Nothing)
                End If
                tsbTake.Text = "Open"
            Case 2  'Working
                tsbStall.Enabled = True
                tsbComment.Enabled = True
                tsbRespond.Enabled = True
                tsbFinish.Enabled = True
                tsbNew.Enabled = True
                ' The owner sees Assign, with the technicians list as its drop-down, and can use
                ' the timer. Everyone else sees Take.
                If m_OwnerID = G_Permissions.User.UserID Then
                    'display take as assign option to allow other techs to take the problem from you quickly
                    tsbTake.Text = "Assign"
                    tsbTake.DropDown = cmnuUsers
                    tsbTimer.Enabled = True
                Else
                    'allow everyone to take the problem
                    tsbTake.Text = "Take"
                End If
            Case 3  'Stalled
                tsbStall.Enabled = True
                tsbComment.Enabled = True
                tsbRespond.Enabled = True
                tsbFinish.Enabled = True
                tsbNew.Enabled = True
                tsbStall.Text = "Unstall"
                tsbTake.Text = "Open"
            Case 4  'closed
                tsbComment.Enabled = True
                tsbRespond.Enabled = False
                tsbFinish.Enabled = False
                tsbTake.Enabled = True
                tsbNew.Enabled = False
                tsbTake.Text = "Open"
            Case 5  'resolved
                tsbComment.Enabled = True
                tsbRespond.Enabled = False
                tsbFinish.Enabled = False
                tsbTake.Enabled = True
                tsbTake.Text = "Open"
        End Select
        ' The current tab is stored in Tag and the selection handler is called directly, so the
        ' visible page refreshes even though the selection didn't change.
        mloading = False
        tsbSave.Enabled = False
        TabControl1.Tag = TabControl1.SelectedTab
        TabControl1_SelectedIndexChanged(TabControl1, Nothing)
        ' Without edit rights, every editing action is turned off. The parts-order and quote items
        ' stay on if the user has the separate sales-order right.
        If Not G_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditTickets) Then
            tsbSave.Enabled = False
            tsbStall.Enabled = False
            tsbTimer.Enabled = False
            tsbComment.Enabled = False
            tsbRespond.Enabled = False
            tsbFinish.Enabled = False
            tsbTake.Enabled = False
            tsbNew.DropDownItems("WorkItemToolStripMenuItem").Enabled = False
            tsbNew.DropDownItems("AppointmentToolStripMenuItem").Enabled = False
            tsbNew.DropDownItems("EquipmentTakenToolStripMenuItem").Enabled = False
            tsbNew.DropDownItems("EquipmentReturnedToolStripMenuItem").Enabled = False
            tsbNew.DropDownItems("CombineTicketToolStripMenuItem").Enabled = False
            tsbNew.DropDownItems("OutlookTaskToolStripMenuItem").Enabled = False
            If Not G_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditTickets_AddSalesOrder) Then
                tsbNew.DropDownItems("PartsOrderRequestToolStripMenuItem").Enabled = False
                tsbNew.DropDownItems("QuoteRequestToolStripMenuItem").Enabled = False
            End If
            Me.pnlInfoBase.Enabled = False
            Me.pnlExtraData.Enabled = False
        Else
            Me.pnlInfoBase.Enabled = True
            Me.pnlExtraData.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the ticket page from a single joined row. The location comes from the device when
    ''' DeviceID &gt; 0, and from the computer otherwise. The contact name is taken from the
    ''' requester email's contact, then the computer's contact, then the location's contact, then
    ''' the client, and the phone follows the same order without the requester. TicketRequest is the
    ''' first ticket data entry of type 1.
    ''' </summary>
    Private Sub FillTicket()
        Try
            If mTicketID = 0 Then Exit Sub
            objdb.SQLString = "SELECT tickets.TicketID,clients.name AS ClientName,tickets.ClientID," & _
                  "Computers.Name AS ComputerName,Tickets.Computerid,Tickets.DeviceID, tickets.status,tickets.subject,tickets.time,tickets.priority," & _
                  "users.name AS Username,tickets.userid,tickets.DueDate,tickets.StartedDate,tickets.ContactDate, tickets.UpdateDate,tickets.requestoremail," & _
                  "tickets.CCEmail,ticketstatus.ticketstatus,tickets.ProjectID,Projects.Name AS proname,Tickets.Level,Clients.Company,Locations.Name AS LocationName, " & _
                  "IFNULL(C3.lastname,IFNULL(C2.LastName,IFNULL(C1.LastName,Clients.LastName))) AS LastName, IFNULL(C3.firstname,IFNULL(C2.FirstName,IFNULL(C1.FirstName,Clients.FirstName))) AS FirstName, " & _
                  "IFNULL(C2.Phone,IFNULL(C1.Phone,Clients.Phone)) AS Phone, " & _
                  "(SELECT DATA FROM TicketData WHERE DataType=1 AND TicketID=Tickets.TicketID LIMIT 1) AS TicketRequest, " & _
                  "Tickets.Category,Tickets.ExternalID,Tickets.GUID " & _
                 "FROM ((((Tickets LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) " & _
                 "LEFT JOIN Projects ON Projects.ProjectID=Tickets.ProjectID) LEFT JOIN Users ON Users.UserID=Tickets.UserID) " & _
                 "LEFT JOIN ticketstatus ON ticketstatus.ticketstatusID=tickets.Status " & _
                 "LEFT JOIN networkdevices ON tickets.DeviceID = networkdevices.DeviceID " & _
                 "LEFT JOIN Locations ON IF(tickets.DeviceID > 0, Locations.LocationID=networkdevices.LocationID, Locations.LocationID=Computers.LocationID) " & _
                 "LEFT JOIN Contacts C1 ON Locations.ContactID=C1.ContactID  " & _
                 "LEFT JOIN Contacts C2 ON Computers.ContactID=C2.ContactID " & _
                 "LEFT JOIN Contacts C3 ON C3.email=tickets.requestoremail " & _
                 "WHERE Tickets.TicketID = " & mTicketID
            Using dt As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                If dt IsNot Nothing AndAlso dt.Tables(0).Rows.Count > 0 Then
                    For Each r As DataRow In dt.Tables(0).Rows
                        lblstatus.Text = r.Item("ticketstatus").ToString
                        If Not r.IsNull("Company") Then
                            lblCompany.Text = r.Item("Company").ToString
                        Else
                            lblCompany.Text = "Client Not Set"
                        End If
                        If Not r.IsNull("LocationName") Then
                            lblLocation.Text = r.Item("LocationName").ToString
                        Else
                            lblLocation.Text = "Set Computer"
                        End If
                        ' When there is no contact or phone, these labels keep whatever text they
                        ' already had.
                        If Not r.IsNull("LastName") Then
                            lblContact.Text = r.Item("FirstName").ToString & " " & r.Item("LastName").ToString
                        End If
                        If Not r.IsNull("Phone") Then
                            lblPhone.Text = r.Item("Phone").ToString
                        End If
                        lblLevel.Text = r.Item("Level").ToString
                        ' m_OwnerID comes from DisplayData, which has to have run first.
                        cbxUsers.SelectedIndex = FindInCombo(cbxUsers, m_OwnerID, 0)
                        ' A named owner is shown as a label instead of the combo. An unowned
                        ' ticket with a client shows the combo, and with neither, both are left as
                        ' they are.
                        If m_OwnerID > 0 And Not r.IsNull("Username") Then
                            lblOwner.Text = FormatString(r.Item("Username").ToString, FormatStringType.ToLowerUpperFirst)
                            cbxUsers.Visible = False
                        ElseIf m_ClientID > 0 Then
                            lblOwner.Text = ""
                            cbxUsers.Visible = True
                        End If
                        If Not r.IsNull("subject") Then txtSubject.Text = r.Item("subject").ToString
                        ' The stored priority value is used directly as the combo index.
                        cbxPriority.SelectedIndex = CInt(r.Item("priority"))
                        ' Any failure in this block skips the steps after it, including the update
                        ' of m_ComputerID and m_DeviceID.
                        Try
                            If CInt(r.Item("ClientID")) > 0 Then
                                cbxClients.SelectedIndex = FindInCombo(cbxClients, CInt(r.Item("ClientID")), 0)
                            Else
                                cbxClients.SelectedIndex = 0
                                lblstatus.Text = "Client UnAssigned"
                            End If
                            cbxTCategory.SelectedIndex = FindInCombo(cbxTCategory, CInt(r.Item("Category")), 0)
                            If CInt(r.Item("DeviceID")) > 0 Then
                                netDeviceRadioButton.Checked = True
                                ' Devices are keyed as negatives in the asset combo, so DeviceID 7
                                ' is looked up as -7.
                                cbxAsset.SelectedIndex = FindInCombo(cbxAsset, -1 * CInt(r.Item("DeviceID").ToString), 0)
                            Else
                                computerRadioButton.Checked = True
                                cbxAsset.SelectedIndex = FindInCombo(cbxAsset, CInt(r.Item("ComputerID").ToString), 0)
                            End If
                            cbxProjects.SelectedIndex = FindInCombo(cbxProjects, CInt(r.Item("ProjectID").ToString), 0)
                            m_ComputerID = CInt(r.Item("ComputerID"))
                            m_DeviceID = CInt(r.Item("DeviceID"))
                        Catch ex As Exception

                        End Try
                        Dim i As Integer
                        For i = 0 To 5
                            lblLevel.ContextMenu.MenuItems.Item(i).Checked = False
                        Next i
                        ' The level is used as a menu index, so a level outside 0–5 throws here.
                        ' The outer Catch then logs it and skips the rest of the fill, including
                        ' the extra-data panel.
                        lblLevel.ContextMenu.MenuItems.Item(CInt(r.Item("Level"))).Checked = True
                        lblDueDate.Text = "Due Date"
                        Try
                            m_OrigDueDate = CDate(r.Item("DueDate")).Date
                            m_StartDate = CDate(r.Item("StartedDate")).Date
                            txtDueDate.Value = CDate(r.Item("DueDate")).Date
                            ' A due date before the start date is the "no due date" marker, which
                            ' the load and the fallbacks create as start minus one day. In that
                            ' case the hider covers the picker. A stalled ticket with a real due
                            ' date relabels the date as its reopen date.
                            If CDate(r.Item("DueDate")).Date >= CDate(r.Item("StartedDate")).Date Then
                                txtDueDateHidder.Visible = False
                                If m_Status = 3 Then
                                    lblDueDate.Text = "Reopen Ticket"
                                End If
                            Else
                                txtDueDateHidder.Visible = True
                            End If
                        Catch
                            ' If DueDate is missing, the due date falls back to the day before the
                            ' start, which brings up the hider on the next fill.
                            m_OrigDueDate = CDate(r.Item("StartedDate")).Date.AddDays(-1)
                            txtDueDate.Value = CDate(r.Item("StartedDate")).Date.AddDays(-1)
                        End Try
                        If Not r.IsNull("StartedDate") Then lblStart.Text = CDate(r.Item("StartedDate")).ToString("d")
                        If Not r.IsNull("ContactDate") Then lblLastContact.Text = CDate(r.Item("ContactDate")).Date.ToString("d")
                        If Not r.IsNull("UpdateDate") Then lblUpdate.Text = CDate(r.Item("UpdateDate")).Date.ToString("d")
                        If Not r.IsNull("requestoremail") Then txtEmail.Text = r.Item("requestoremail").ToString
                        If Not (r.IsNull("CCEmail")) Then txtCCEmail.Text = r.Item("CCEmail").ToString
                        If Not (r.IsNull("ExternalID")) Then
                            lblExternal.Text = r.Item("ExternalID").ToString
                            pnlExternal.Visible = True
                        Else
                            pnlExternal.Visible = False
                        End If
                        If Not (r.IsNull("GUID")) Then
                            lblGUID.Text = r.Item("GUID").ToString
                            pnpGuid.Visible = True
                        Else
                            pnpGuid.Visible = False
                        End If
                        If Not (r.IsNull("TicketRequest")) Then
                            txtRequest.Text = r.Item("TicketRequest").ToString
                            ' Everything from the headers marker on is moved into Tag, and the
                            ' text is cut back to what comes before it. "Hi<-Message Headers->X"
                            ' leaves "Hi" shown and "<-Message Headers->X" in Tag. Without the
                            ' marker, Tag holds just the marker.
                            If txtRequest.Text.IndexOf("<-Message Headers->") > -1 Then
                                txtRequest.Tag = txtRequest.Text.Substring(txtRequest.Text.IndexOf("<-Message Headers->"))
                                txtRequest.Text = txtRequest.Text.Substring(0, txtRequest.Text.Length - CStr(txtRequest.Tag).Length)
                            Else
                                txtRequest.Tag = ("<-Message Headers->")
                            End If
                        End If
                    Next
                End If
            End Using

            Label20.Visible = True
            txtRequest.Visible = True
            gbxExtraData.Text = "Additional Information"
            ' The extra-data panel now shows the fields control for this ticket. Clearing the
            ' local variable doesn't remove the control, because the panel still holds it.
            pnlExtraData.Controls.Clear()
            Dim ucEDF As New ucExtraDataFields(mTicketID, 6)
            ucEDF.Dock = DockStyle.Fill
            pnlExtraData.Controls.Add(ucEDF)
            ucEDF = Nothing
        Catch ex As Exception
            LogEvent(String.Format("Error filling Ticket Information. Ex: {0}", ex.Message))
        End Try

        ' This line is outside the Try, so save ends up disabled even when the query or the fill
        ' fails.
        tsbSave.Enabled = False
    End Sub
End Class
