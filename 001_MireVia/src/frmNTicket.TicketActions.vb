' Handles the ticket window's toolbar actions in one dispatcher. The action name picks a branch
' that checks form input and writes ticket rows through objdb and objdbTik, using SQL built from
' control values. Most branches then record an audit entry and reload the view with DisplayData. A
' first Select only validates input or turns a pending edit into a save; a second Select does the
' work after the item-editor controls have been hidden. Some actions open frmTicketData windows
' that are kept in g_OpenWindows under the action name joined to the ticket ID. Any exception is
' logged and closes the form.
Imports System.Net.Mail
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports IxbeDor.Presentation
Imports MySql.Data.Common
Imports IxbeDor.Presentation.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports IxbeDor.Presentation.Extensions
Imports System.Windows.Forms

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ItemText is the action caption, such as "Save", "Take" or "Start Timer". This first Select
    ''' can stop the call or rewrite ItemText to "Save" before the second Select performs the
    ''' action. The wait cursor is set at the start, and every early Exit Sub resets it first.
    ''' </summary>
    Private Sub DoTicketItem(ByVal ItemText As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Pings the ticket connection before any work. If that throws, the outer Catch logs
            ' the error and closes the form. DoEvents then processes pending messages so the wait
            ' cursor is painted before the slower calls.
            objdbTik.Ping()
            Application.DoEvents()
            Select Case ItemText
                Case "Save"
                    ' Subject and email are required only for a new ticket (mTicketID 0). For an
                    ' existing ticket an empty subject passes this check.
                    If (txtSubject.Text.Length < 1 Or txtEmail.Text.Length < 1) And mTicketID = 0 Then
                        MsgBox("Please enter a valid Email Address and Subject")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' Item text is needed only when adding a new item (mTicketDataID 0). It may
                    ' come from txtData or from a txtNewMSG control placed in pnlExtraData. If
                    ' neither has text, or that control does not exist, the save is refused.
                    If txtData.Text.Length < 1 Then
                        If mTicketDataID = 0 Then
                            If pnlExtraData.Controls.ContainsKey("txtNewMSG") Then
                                If pnlExtraData.Controls("txtNewMSG").Text.Length < 1 Then
                                    MsgBox("Please Fill in Ticket Data")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            Else
                                MsgBox("Please Fill in Ticket Data")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Items of type 9 are refused here. The Work Item action opens those in their
                    ' own frmTicketData window instead.
                    If m_Type = 9 Then
                        MsgBox("Work items must be edited in the Work Time tab.")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Case Else
                    ' A non-save action with the save button still enabled means an edit is
                    ' pending. Assign and Open never prompt. If the SaveWarning setting is on and
                    ' the user answers Yes, ItemText becomes "Save", so this call saves instead
                    ' and the requested action does not run. The checks in the "Save" case above
                    ' are not repeated for this path.
                    If tsbSave.Enabled Then
                        If ItemText = "Assign" Or ItemText = "Open" Then
                        ElseIf objConfig.Windows("SaveWarning") Then
                            If MsgBox("Save Ticket Data?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ItemText = "Save"
                            End If
                        End If
                    End If
            End Select
            ' Non-numeric hour or minute text is forced to "0". The later CInt calls that build
            ' the item minutes rely on this.
            If Not IsNumeric(Me.txtMins.Text) Then Me.txtMins.Text = "0"
            If Not IsNumeric(Me.txtHours.Text) Then Me.txtHours.Text = "0"
            ' Every action first resets the item editor: time fields, attachment button, time
            ' category and appointment panel are hidden and colours reset. Only Finish and
            ' Appointment show their controls again. lblFrom falls back to "-9999" when the
            ' current user has no Users row.
            lblAttach.Text = ""
            lblFrom.Text = objdb.GetValue("Select Email from Users Where USerID=" & g_Permissions.User.UserID, "-9999")
            btnAttach.Enabled = False
            btnAttach.Visible = False
            lblmins.Visible = False
            txtHours.Visible = False
            lblminsep.Visible = False
            txtMins.Visible = False
            lblTimeCategory.Visible = False
            cbxTimeCategory.Visible = False
            dtApointment.ForeColor = Color.Black
            cbxAptTime.ForeColor = Color.Black
            pnlAptTime.Visible = False
            Select Case ItemText
                Case "Work Item", "Other"
                    ' The window key is the action name plus the ticket ID, for example "Work
                    ' Item42". A second click brings the open window forward instead of opening a
                    ' duplicate. "Other" opens the same type 9 window under its own key.
                    If g_OpenWindows.List.ContainsKey(ItemText & mTicketID) Then
                        modUtil.BringFormToFront(CType(g_OpenWindows.List.Item(ItemText & mTicketID), frmTicketData))
                    Else
                        ' Subject and requestor email are read fresh from the Tickets row, with
                        ' "-9999" as the fallback. This window passes True where the other
                        ' frmTicketData windows opened here pass False.
                        Dim F As New frmTicketData("", "Add Work Item #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 9, m_userid, True, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
                        g_OpenWindows.List.Add(ItemText & mTicketID, F)
                        F.Show()
                        modUtil.SetupWindow(F, ItemText & mTicketID, False, False, False)
                    End If
                Case "Take", "Open", "Assign"
                    ' A client must be known either from the combo or from m_ClientID, since the
                    ' ticket items created below carry m_ClientID.
                    If GetIDFromCombo(cbxClients) < 1 AndAlso m_ClientID < 1 Then
                        MsgBox("Client must be set before you can " & ItemText & " this ticket", MsgBoxStyle.Critical)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    Dim sql As String = ""
                    Dim mItemID As Integer = 0
                    Dim mUserID As Integer = 0
                    m_FileName = ""
                    ' Pending header edits are written first, but only when the Ticket tab is
                    ' showing and the ticket already exists. A negative asset ID stands for a
                    ' network device and is stored as a positive DeviceID. For example, -12 gives
                    ' DeviceID=12, while 0 or a positive ID goes to ComputerID.
                    If TabControl1.SelectedTab Is tbpTicket AndAlso mTicketID > 0 Then
                        sql = "Update Tickets set "
                        sql = sql & "Priority=" & cbxPriority.SelectedIndex & ","
                        sql = sql & "ClientID=" & GetIDFromCombo(cbxClients) & ","
                        If GetIDFromCombo(cbxAsset) < 0 Then
                            sql = sql & "DeviceID=" & GetIDFromCombo(cbxAsset) * -1 & ","
                        Else
                            sql = sql & "ComputerID=" & GetIDFromCombo(cbxAsset) & ","
                        End If
                        sql = sql & "Category=" & GetIDFromCombo(cbxTCategory) & ","
                        sql = sql & "ProjectID=" & GetIDFromCombo(cbxProjects) & ","
                        sql = sql & "DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                        sql = sql & "Subject='" & CheckString(txtSubject.Text, "", True) & "',"
                        sql = sql & "RequestorEmail='" & CheckString(txtEmail.Text, "", True) & "',"
                        sql = sql & "CCEmail='" & CheckString(txtCCEmail.Text, "", True) & "' "
                        sql = sql & " where TicketID=" & mTicketID
                        objdb.Execute(sql)
                    End If
                    ' The user may take or assign directly when the ticket has no owner, is
                    ' already theirs, or has status 4. Any other owner leads to the steal prompt
                    ' in the ElseIf.
                    If m_OwnerID = 0 OrElse m_OwnerID = g_Permissions.User.UserID OrElse m_Status = 4 Then
                        Dim iType As Integer = 5
                        Dim cLine As String = objConfig.Username
                        ' Choosing another user in cbxUsers makes a type 4 item whose text reads
                        ' "<chosen user> by <current user>". Otherwise a type 5 item names the
                        ' current user.
                        If cbxUsers.SelectedIndex > 0 AndAlso m_OwnerID <> g_Permissions.User.UserID AndAlso m_Status <> 4 Then
                            mUserID = GetIDFromCombo(cbxUsers)
                            iType = 4
                            cLine = getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username
                        Else
                            ' Assign with no other user chosen leaves the outer Select at this
                            ' point. No item is written and DisplayData is skipped, although the
                            ' header update above has already run.
                            If ItemText = "Assign" Then Exit Select
                            mUserID = g_Permissions.User.UserID
                        End If
                        ' The item is created on the ticket connection with zero minutes and time
                        ' category 1. Its ID is passed to the audit entry, which uses code 4 for
                        ' Open and code 6 for Take and Assign.
                        mItemID = CreateTicketItem(mTicketID, iType, cLine, "", mUserID, m_ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                        If ItemText = "Open" Then
                            g_Audit.AuditAction(mTicketID.ToString, 4, mItemID, objdb, "")
                        Else
                            g_Audit.AuditAction(mTicketID.ToString, 6, mItemID, objdb, "")
                        End If
                        ' An Outlook task is made only when the ticket lands with the current
                        ' user, and only when one of the Outlook flags 3, 4 or 5 allows it. Flag 4
                        ' applies when the priority index is above 15; flag 5 applies when the due
                        ' date picker is visible.
                        If mUserID = g_Permissions.User.UserID Then
                            If (cbxPriority.SelectedIndex > 15 And objConfig.Outlook(4)) Or (txtDueDateHidder.Visible = False And objConfig.Outlook(5)) Or objConfig.Outlook(3) Then
                                Dim strBody As String
                                strBody = modOutlook.CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                ' When the due date is hidden, the task gets Date(1,1,1) instead
                                ' of the picker value. The task body is the ticket's reading view.
                                If txtDueDateHidder.Visible = True Then
                                    CreateCustomTaskItem("Ticket: " & txtSubject.Text, New Date(1, 1, 1), modTicket.ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
                                Else
                                    CreateCustomTaskItem("Ticket: " & txtSubject.Text, txtDueDate.Value, modTicket.ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
                                End If
                            End If
                        End If
                    ElseIf MsgBox("Steal Ticket #" & mTicketID & "?", MsgBoxStyle.YesNo, "Assign Ticket?") = MsgBoxResult.Yes Then
                        ' Stealing writes a type 4 item that assigns the ticket to the current
                        ' user. It is audited with code 6, and the same Outlook flag test then
                        ' decides whether to create a task.
                        Dim StealItemID As Integer = CreateTicketItem(mTicketID, 4, objConfig.Username, "", g_Permissions.User.UserID, m_ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                        g_Audit.AuditAction(mTicketID.ToString, 6, StealItemID, objdb, "")
                        If (cbxPriority.SelectedIndex > 15 And objConfig.Outlook(4)) Or (txtDueDateHidder.Visible = False And objConfig.Outlook(5)) Or objConfig.Outlook(3) Then
                            Dim strBody As String
                            strBody = modOutlook.CreateTicketMSG(mTicketID, txtData.Text, objdb)
                            If txtDueDateHidder.Visible = True Then
                                CreateCustomTaskItem("Ticket: " & txtSubject.Text, New Date(1, 1, 1), modTicket.ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
                            Else
                                CreateCustomTaskItem("Ticket: " & txtSubject.Text, txtDueDate.Value, modTicket.ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
                            End If
                        End If

                    End If
                    ' Reloads the form from the database so the new owner and items show.
                    DisplayData()
                ' Prepares the editor for a type 6 finish item. It loads the TicketDefaultFinish
                ' text, clears mTicketDataID so Save inserts a new row, and shows the time and
                ' attachment controls. Nothing is written until Save.
                Case "Finish"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultFinish", "")
                    m_Type = 6
                    mTicketDataID = 0
                    lblTimeCategory.Visible = True
                    cbxTimeCategory.Visible = True
                    btnAttach.Enabled = True
                    btnAttach.Visible = True
                    txtMins.Visible = True
                    lblminsep.Visible = True
                    txtHours.Visible = True
                    lblmins.Visible = True
                    tsbSave.Enabled = True
                    lblFrom.Text = modUtil.FormatString(objConfig.Username, modEnums.FormatStringType.ToLowerUpperFirst)
                    lblType.Text = "Finish Ticket"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                ' Prepares a type 7 appointment item on the Items tab and enables Save. The time
                ' combo index is the hour times two, so at 14:10 it selects index 28. At 23:00 it
                ' needs index 46, so the combo must hold at least 47 entries or the outer Catch
                ' closes the form.
                Case "Appointment"
                    TabControl1.SelectedTab = tbpItems
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultAppt", "")
                    m_Type = 7
                    mTicketDataID = 0
                    tsbSave.Enabled = True
                    lblFrom.Text = modUtil.FormatString(objConfig.Username, modEnums.FormatStringType.ToLowerUpperFirst)
                    lblType.Text = "New Appointment"
                    pnlAptTime.Visible = True
                    gbxTicketITem.Text = "New Ticket Item"
                    btnAttach.Visible = False
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    cbxAptTime.SelectedIndex = (Now.Hour * 2)
                    dtApointment.Value = Now
                    chkMeeting.Checked = False
                    lblAttach.Tag = ""

                ' The Equipment Taken, Equipment Returned, Parts Order Request and Quote Request
                ' branches follow the Work Item pattern. Each passes its own type number: 12, 13,
                ' 15 or 17.
                Case "Equipment Taken"
                    If g_OpenWindows.List.ContainsKey(ItemText & mTicketID) Then
                        modUtil.BringFormToFront(CType(g_OpenWindows.List.Item(ItemText & mTicketID), frmTicketData))
                    Else
                        Dim F As New frmTicketData("", "Equipment Taken #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 12, m_userid, False, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
                        g_OpenWindows.List.Add(ItemText & mTicketID, F)
                        F.Show()
                        modUtil.SetupWindow(F, ItemText & mTicketID, False, False, False)
                    End If
                Case "Equipment Returned"
                    If g_OpenWindows.List.ContainsKey(ItemText & mTicketID) Then
                        modUtil.BringFormToFront(CType(g_OpenWindows.List.Item(ItemText & mTicketID), frmTicketData))
                    Else
                        Dim F As New frmTicketData("", "Equipment Returned #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 13, m_userid, False, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
                        g_OpenWindows.List.Add(ItemText & mTicketID, F)
                        F.Show()
                        modUtil.SetupWindow(F, ItemText & mTicketID, False, False, False)
                    End If
                Case "Parts Order Request"
                    If g_OpenWindows.List.ContainsKey(ItemText & mTicketID) Then
                        modUtil.BringFormToFront(CType(g_OpenWindows.List.Item(ItemText & mTicketID), frmTicketData))
                    Else
                        Dim F As New frmTicketData("", "Parts Order Request #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 15, m_userid, False, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
                        g_OpenWindows.List.Add(ItemText & mTicketID, F)
                        F.Show()
                        modUtil.SetupWindow(F, ItemText & mTicketID, False, False, False)
                    End If
                Case "Quote Request"
                    If g_OpenWindows.List.ContainsKey(ItemText & mTicketID) Then
                        modUtil.BringFormToFront(CType(g_OpenWindows.List.Item(ItemText & mTicketID), frmTicketData))
                    Else
                        Dim F As New frmTicketData("", "Quote Request #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 17, m_userid, False, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
                        g_OpenWindows.List.Add(ItemText & mTicketID, F)
                        F.Show()
                        modUtil.SetupWindow(F, ItemText & mTicketID, False, False, False)
                    End If
                ' "Close" goes straight to the Else, closing the form without saving.
                Case "Save", "Close"
                    If ItemText = "Save" Then
                        ' A new ticket needs the Create permission. An existing one needs
                        ' Modify_Add_Tickets_To_Closed_Invoices.
                        If mTicketID = 0 Then
                            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Create) = False Then
                                MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        ElseIf mTicketID > 0 Then
                            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Modify_Add_Tickets_To_Closed_Invoices) = False Then
                                MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                        ' Copies the text of txtNewMSG into txtData when that control exists. When
                        ' it does not, indexing Controls returns Nothing, and the resulting
                        ' exception is swallowed so txtData keeps its own text.
                        Try
                            txtData.Text = pnlExtraData.Controls("txtNewMSG").Text
                        Catch e As Exception
                        End Try
                        Dim bNewTicket As Boolean = False
                        ' A new ticket whose client combo sits on index 1 with text starting "All
                        ' Clie" is created once per client. The list covers clients with bit 2 of
                        ' Flags clear, further narrowed by ClientWhere.
                        If cbxClients.SelectedIndex = 1 And mTicketID = 0 And cbxClients.Text.StartsWith("All Clie") Then
                            If MsgBox("Create Ticket For every Client?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Using DS As DataSet = objdb.ExecuteDataTable("Select ClientID From Clients " & " Where Flags & 2 =0 " & ClientWhere("AND", False, "Clients", False, Nothing))
                                    If Not DS Is Nothing Then
                                        If DS.Tables(0).Rows.Count > 0 Then
                                            For Each DR As DataRow In DS.Tables(0).Rows
                                                ' Each client gets its own ticket with no asset and
                                                ' no project. mTicketID is overwritten on every
                                                ' pass, so it ends holding the last ticket created.
                                                mTicketID = CreateTicket(DR(0), 0, 0, txtEmail.Text, txtCCEmail.Text, txtSubject.Text, cbxPriority.SelectedIndex, objdbTik.Conn, 1, 0, GetIDFromCombo(cbxTCategory), 0, 0)
                                                ' The due date is stored only when it is later than
                                                ' 24 hours ago. Yesterday at noon, checked today at
                                                ' 10:00, passes; two days ago does not.
                                                If txtDueDate.Value > Now.AddDays(-1) Then
                                                    objdb.Execute("Update Tickets set DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where TicketID=" & mTicketID)
                                                End If
                                                ' The first item is type 1 and holds the entered
                                                ' text. If a user is chosen, a type 4 assignment
                                                ' item follows, and its ID replaces ItemID in the
                                                ' audit entry.
                                                Dim ItemID As Integer = CreateTicketItem(mTicketID, 1, txtData.Text, "", g_Permissions.User.UserID, DR(0), 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                                                If cbxUsers.SelectedIndex > 0 Then ItemID = CreateTicketItem(mTicketID, 4, getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username, "", GetIDFromCombo(cbxUsers), DR(0), 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                                                g_Audit.AuditAction(String.Format("Created Ticket #{0} - {1}", mTicketID.ToString, txtSubject.Text), 154, ItemID, objdb, "")
                                            Next
                                        End If
                                    End If
                                End Using
                                ' After the bulk creation the form closes, since it is not tied to
                                ' any single ticket. Answering No saves nothing at all.
                                Close()
                            End If
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        If GetIDFromCombo(cbxClients) < 1 AndAlso m_ClientID < 1 Then
                            MsgBox("Client must be set before you can save this ticket", MsgBoxStyle.Critical)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        ' Save is disabled before the database writes, so the pending-edit prompt
                        ' in the first Select no longer fires. It stays disabled even when a later
                        ' step exits early.
                        tsbSave.Enabled = False
                        If mTicketID = 0 Then
                            'Network Device
                            If GetIDFromCombo(cbxAsset) < 0 Then
                                ' A negative asset ID creates a network-device ticket using its
                                ' absolute value. Otherwise a normal ticket is created, with the
                                ' asset ID taken as a computer.
                                mTicketID = CreateNetworkDeviceTicket(GetIDFromCombo(cbxClients), Math.Abs(GetIDFromCombo(cbxAsset)), GetIDFromCombo(cbxProjects), txtEmail.Text, txtCCEmail.Text, txtSubject.Text, cbxPriority.SelectedIndex, objdbTik.Conn, 1, 0, GetIDFromCombo(cbxTCategory), 0, 0)
                            Else
                                mTicketID = CreateTicket(GetIDFromCombo(cbxClients), GetIDFromCombo(cbxAsset), GetIDFromCombo(cbxProjects), txtEmail.Text, txtCCEmail.Text, txtSubject.Text, cbxPriority.SelectedIndex, objdbTik.Conn, 1, 0, GetIDFromCombo(cbxTCategory), 0, 0)
                            End If
                            ' An ID of zero or less means creation failed; the form then reports
                            ' this and closes. On success the due date follows the same 24-hour
                            ' rule as above, and bNewTicket marks the ticket as new for the
                            ' assignment item below.
                            If mTicketID > 0 Then
                                If txtDueDate.Value > Now.AddDays(-1) Then
                                    objdb.Execute("Update Tickets set DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where TicketID=" & mTicketID)
                                End If
                                If pnlExtraData.Controls.ContainsKey("txtNewMSG") Then txtData.Text = pnlExtraData.Controls("txtNewMSG").Text
                                bNewTicket = True
                            Else
                                MsgBox("Could Not Create Ticket", MsgBoxStyle.Critical)
                                Me.Cursor = Cursors.Default
                                Me.Close()
                                Exit Sub
                            End If
                        Else
                            ' Existing tickets are updated only while the requestor email is
                            ' filled in. With an empty email none of the header fields are
                            ' written.
                            If mTicketID > 0 And txtEmail.Text.Length > 0 Then
                                Dim sql As String = "Update Tickets set "
                                sql = sql & "Priority=" & cbxPriority.SelectedIndex & ","

                                ' cbxClients.Tag holds the client ID to compare against. When the
                                ' chosen client differs, unbilled time slips of this ticket move
                                ' to the new client, while billed slips keep the old one.
                                Dim strClientID As String = GetIDFromCombo(cbxClients)
                                sql = sql & "ClientID=" & strClientID & ","

                                If strClientID <> CStr(cbxClients.Tag) And strClientID <> "" Then
                                    objdb.Execute("Update TimeSlips Set ClientID=" & strClientID & " Where billed=0 and TicketID=" & mTicketID)
                                End If
                                ' An asset ID of 0 gives "DeviceID=0,ComputerID=0,", which clears
                                ' both links. This differs from the Take branch, which writes only
                                ' ComputerID for 0.
                                Dim assetID = GetIDFromCombo(cbxAsset)
                                If assetID > 0 Then
                                    'computer
                                    sql &= String.Format("ComputerID={0},DeviceID=0,", assetID)
                                Else
                                    'network device
                                    sql &= String.Format("DeviceID={0},ComputerID=0,", -1 * assetID)
                                End If
                                sql = sql & "Category=" & GetIDFromCombo(cbxTCategory) & ","
                                sql = sql & "ProjectID=" & GetIDFromCombo(cbxProjects) & ","
                                sql = sql & "DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                                sql = sql & "Subject='" & CheckString(txtSubject.Text, "", True) & "',"
                                sql = sql & "RequestorEmail='" & CheckString(txtEmail.Text, "", True) & "',"
                                sql = sql & "CCEmail='" & CheckString(txtCCEmail.Text, "", True) & "' "
                                sql = sql & " where TicketID=" & mTicketID
                                objdb.Execute(sql)
                            End If
                        End If
                        ' With no item being edited, a new item is inserted. An appointment item
                        ' is stored with its date and time prepended, such as "Tuesday, ... at
                        ' <time>" followed by the text.
                        If mTicketDataID = 0 And mTicketID > 0 Then
                            Dim HiddenData As String = txtData.Text
                            If m_Type = 7 Then
                                HiddenData = dtApointment.Value.Date.ToLongDateString & " at " & cbxAptTime.Text & vbNewLine & HiddenData
                            End If
                            'new data
                            Dim NewItemID As Integer = CreateTicketItem(mTicketID, m_Type, HiddenData, m_FileName, g_Permissions.User.UserID, GetIDFromCombo(cbxClients), CInt(txtMins.Text) + (CInt(txtHours.Text) * 60), objdbTik.Conn, Nothing, "", "", GetIDFromCombo(cbxTimeCategory), "NOW()", True, 0)
                            If NewItemID < 1 Then
                                MsgBox("Could Not Create Ticket Item", MsgBoxStyle.Critical)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                            ' Choosing a user on a brand-new ticket adds an assignment item. Its
                            ' ID replaces NewItemID, so the audit entry points at the assignment
                            ' item rather than the data item.
                            If bNewTicket = True And cbxUsers.SelectedIndex > 0 Then
                                NewItemID = CreateTicketItem(mTicketID, 4, getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username, "", GetIDFromCombo(cbxUsers), m_ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                            End If
                            g_Audit.AuditAction(String.Format("Created Ticket #{0} - {1}", mTicketID.ToString, txtSubject.Text), 154, NewItemID, objdb, "")
                            If m_Type = 7 Then
                                ' The appointment goes to the ticket owner's email plus the
                                ' requestor and CC. When the owner's email equals the requestor's,
                                ' it is listed only once.
                                Dim MgrEmail As String = getUserEmail(m_OwnerID)
                                Dim strEmail As String
                                If MgrEmail.Trim = txtEmail.Text.Trim Then
                                    strEmail = txtEmail.Text & ";" & txtCCEmail.Text
                                Else
                                    strEmail = MgrEmail & ";" & txtEmail.Text & ";" & txtCCEmail.Text
                                End If
                                Dim strBody As String
                                strBody = modOutlook.CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                ' An appointment length that is not numeric defaults to "30". The
                                ' start time is parsed with CDate from the date text plus the time
                                ' combo text, so the parse follows the current culture.
                                If IsNumeric(cbxLength.Text) = False Then cbxLength.Text = "30"
                                modOutlook.CreateAppointmentItem(txtSubject.Text, CDate(CStr(dtApointment.Value.Date) & " " & cbxAptTime.Text), strBody, getClientName(GetIDFromCombo(cbxClients), "Not Selected"), strEmail, chkMeeting.Checked, _
                                    MgrEmail, cbxLength.Text)
                            ElseIf m_Type = 6 Then
                                ' A finish item may create an Outlook follow-up task with no due
                                ' date. This depends on Outlook flags 6, 7 and 8, tested in the
                                ' same pattern as the take branch.
                                If (cbxPriority.SelectedIndex > 15 And objConfig.Outlook(7)) Or (txtDueDateHidder.Visible = False And objConfig.Outlook(8)) Or objConfig.Outlook(6) Then
                                    Dim strBody As String
                                    strBody = modOutlook.CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                    CreateCustomTaskItem("Follow up For: " & txtSubject.Text, New Date(1, 1, 1), strBody)
                                End If
                            End If
                        ElseIf mTicketDataID > 0 And (g_Permissions.User.Manager = True Or m_OwnerID = g_Permissions.User.UserID) Then
                            Dim sql As String = "Update TicketData Set Data=" & CheckString(txtData.Text & txtData.Tag.ToString, " ", True)
                            sql = sql & " Where TicketDataID=" & mTicketDataID
                            objdb.Execute(sql)
                        End If
                        DisplayData()
                    Else
                        Me.Cursor = Cursors.Default
                        Me.Close()
                        Exit Sub
                    End If
                Case "Print"
                    ' The report is picked by the caption of the selected tab. Any other tab
                    ' prints nothing.
                    Select Case TabControl1.SelectedTab.Text
                        Case "Reading View"
                            wbReadingView.Print()
                        Case "Ticket Data"
                            Call RunReport("\Reports\TicketNoSign.rpt", "{tickets.ticketid}=" & mTicketID, "", objFrmMain, "", False, False)
                        Case "Ticket Items"
                            Call RunReport("\Reports\Ticket.rpt", "{tickets.ticketid}=" & mTicketID, "", objFrmMain, "", False, False)
                        Case "Work Items"
                            Call RunReport("\Reports\TimeEntry_Ticket.rpt", "{tickets.ticketid}=" & mTicketID, "", objFrmMain, "", False, False)
                    End Select
                Case "Refresh"
                    DisplayData()
                ' Stall and Unstall share one toggle driven by m_Status. Status 2 opens the stall
                ' dialog and sets status 3; any other status sets status 2. In both cases the
                ' DueDate is moved to one day before StartedDate unless a stall date is chosen.
                Case "Stall", "Unstall"
                    If m_Status = 2 Then
                        Dim F As New frmStallUntil
                        If F.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' The optional comment writes a type 3 item that records the stall
                            ' date. It passes client ID 0 instead of m_ClientID.
                            If F.chkComment.Checked Then
                                Dim StallItemID As Integer = CreateTicketItem(mTicketID, 3, "Stalled Ticket On " & Now() & " By " & objConfig.Username & " Till " & F.mcStallDate.SelectionRange.Start.ToString, " ", g_Permissions.User.UserID, 0, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                            End If

                            ' A normal stall uses the StartedDate-based due date. Otherwise the
                            ' date chosen in the dialog becomes the DueDate. Both paths are
                            ' audited with code 95, while the unstall branch writes no audit
                            ' entry.
                            If F.chkNormalStall.Checked Then
                                objdb.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate=DATE_ADD(StartedDate,interval -1 Day) where TicketID=" & mTicketID)
                                g_Audit.AuditAction(mTicketID.ToString, 95, 0, objdb, "")
                            Else
                                objdb.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate='" & F.mcStallDate.SelectionRange.Start.ToString("yyyy-MM-dd HH:mm:ss") & "' where TicketID=" & mTicketID)
                                g_Audit.AuditAction(mTicketID.ToString, 95, 0, objdb, "")
                            End If
                        End If
                    Else
                        objdb.Execute("Update Tickets Set Status=2,UpdateDate=Now(),DueDate=DATE_ADD(StartedDate,INTERVAL -1 DAY) where TicketID=" & mTicketID)
                    End If
                    'Run the plugin Update
                    Try
                        ' Every ticket plugin is told about the change, whether stalling or
                        ' unstalling. An exception from any plugin is logged, stops the remaining
                        ' plugins and leaves the form open.
                        For Each TicketPlugin As ITicket In objPlugin.TicketPlugin
                            Me.Cursor = Cursors.WaitCursor
                            TicketPlugin.UpdateTicket(objPlugin.GetTicketInfo(mTicketID), 0, "", "", 0)
                            Me.Cursor = Cursors.Default
                        Next
                    Catch ex As Exception
                        modUtil.LogEvent("Exception doing plugin update ticket for stall/unstall: " & ex.Message)
                    End Try

                    DisplayData()
                Case "Start Timer"
                    ' Timers need a known client, as with Take.
                    If GetIDFromCombo(cbxClients) < 1 AndAlso m_ClientID < 1 Then
                        MsgBox("Client must be set before you can " & ItemText & " on this ticket", MsgBoxStyle.Critical)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    ' A known timer row is restarted only if it is paused (Running=0). Without
                    ' one, a new running row is inserted, and the value ExecuteSQLL returns
                    ' becomes mTimerID. The button caption then turns to "Finish Timer", so the
                    ' next click takes the branch below.
                    If mTimerID > 0 Then
                        objdb.Execute("Update Timers Set TimerStart=Now(),Running=1 where Running=0 and TimerID=" & mTimerID)
                    Else
                        mTimerID = objdb.ExecuteSQLL("Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(" & g_Permissions.User.UserID & "," & mTicketID & ",NOW(),1,NOW(),0,'');")
                    End If
                    tsbTimer.Text = "Finish Timer"
                    modUtil.RefreshTimers()
                Case "Finish Timer"
                    ' Hands the timer to g_Timers to finish. The timer list is then refreshed,
                    ' FindTimer runs before the ticket view reloads, and the ticket view reloads.
                    g_Timers.FinishTimer(mTimerID, objdb, Me)
                    modUtil.RefreshTimers()
                    FindTimer()
                    DisplayData()
            End Select
        Catch ex As Exception
            ' Any failure in any branch is logged under "Ticket Create " and closes the form,
            ' discarding unsaved edits.
            g_Logger.LogEventHandler("Ticket Create ", ex)
            Me.Cursor = Cursors.Default
            Me.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub


End Class
