Imports EvvaLin.Security

Partial Public Class frmTicket
    Inherits System.Windows.Forms.Form

    Private Sub DoTicketItem(ByVal ItemText As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            objdbTik.Ping()
            Application.DoEvents()
            If ItemText = "Save" Then
                If (txtSubject.Text.Length < 1 Or txtEmail.Text.Length < 1) And mTicketID = 0 Then
                    MsgBox("Please Fill in a Requestor and Subject", MsgBoxStyle.OkOnly)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If txtData.Text.Length < 1 And mTicketDataID = 0 Then
                    MsgBox("Please Fill in Ticket Data", MsgBoxStyle.OkOnly)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If m_Type = 9 Then
                    If Not IsNumeric(txtHours.Text) OrElse Not IsNumeric(txtMins.Text) OrElse (CInt(txtHours.Text) < 1 AndAlso CInt(txtMins.Text) < 1) Then
                        MsgBox("Time cannot be empty on a work item.", MsgBoxStyle.OkOnly)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            Else
                If tbbSave.Enabled = True Then
                    If ItemText <> "Assign" AndAlso ItemText <> "Open" AndAlso CBool(objConfig.Windows("SaveWarning")) Then
                        If MsgBox("Save Ticket Data?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then ItemText = "Save"
                    End If
                End If
            End If
            If Not IsNumeric(txtMins.Text) Then txtMins.Text = "0"
            If Not IsNumeric(txtHours.Text) Then txtHours.Text = "0"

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
                Case "Respond", "Response"
                    m_FileName = ""
                    Dim strExistingData As String = ""
                    strExistingData = getTicketMessage(mTicketDataID, mTicketID, objdb)
                    strExistingData = strExistingData.Replace(vbLf, vbLf & "  >")
                    strExistingData = vbCrLf & vbCrLf + vbCrLf + "  >" & strExistingData

                    txtData.Text = Replace(objConfig.Prop("TicketDefaultResponse", strExistingData), "%QUOTEDMESSAGE%", strExistingData)
                    m_Type = TicketItemTypes.Response
                    mTicketDataID = 0
                    btnAttach.Enabled = True
                    btnAttach.Visible = True
                    txtMins.Visible = True
                    lblminsep.Visible = True
                    txtHours.Visible = True
                    lblmins.Visible = True
                    lblTimeCategory.Visible = True
                    cbxTimeCategory.Visible = True
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "New Response"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Comment"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultComment", "")
                    m_Type = TicketItemTypes.Comment
                    mTicketDataID = 0
                    btnAttach.Enabled = True
                    btnAttach.Visible = True
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "New Comment"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Work Item", "Other"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultWorkItem", "")
                    m_Type = TicketItemTypes.WorkItem
                    mTicketDataID = 0
                    txtMins.Visible = True
                    lblminsep.Visible = True
                    txtHours.Visible = True
                    lblmins.Visible = True
                    lblTimeCategory.Visible = True
                    cbxTimeCategory.Visible = True
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)
                    lblType.Text = "New Work Item"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Take", "Open", "Assign"
                    If GetIDFromCombo(cbxClients) < 1 Then
                        MsgBox("Client must be set before you can " & ItemText & " this ticket", MsgBoxStyle.Critical)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    m_FileName = ""
                    If mTicketID > 0 Then
                        Dim SQL As String = ""
                        SQL = "Update Tickets set "
                        SQL &= "Priority=" & cbxPriority.SelectedIndex & ","
                        SQL &= "ClientID=" & GetIDFromCombo(cbxClients) & ","
                        SQL &= "ComputerID=" & GetIDFromCombo(cbxAsset) & ","
                        SQL &= "ProjectID=" & GetIDFromCombo(cbxProjects) & ","
                        SQL &= "DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                        SQL &= "Subject='" & CheckString(txtSubject.Text, "", True) & "',"
                        SQL &= "RequestorEmail='" & CheckString(txtEmail.Text, "", True) & "',"
                        SQL &= "CCEmail='" & CheckString(txtCCEmail.Text, "", True) & "' "
                        SQL &= " where TicketID=" & mTicketID
                        objdb.Execute(SQL)
                    End If
                    If m_OwnerID = 0 OrElse m_OwnerID = g_Permissions.User.UserID OrElse m_Status = 4 Then
                        Dim intAction As Int32 = TicketItemTypes.Assignment
                        Dim strActionText As String = objConfig.Username
                        Dim intUserID As Int32 = g_Permissions.User.UserID
                        If cbxUsers.SelectedIndex > 0 Then
                            intUserID = GetIDFromCombo(cbxUsers)
                            intAction = TicketItemTypes.Forward
                            strActionText = getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username
                        End If
                        Dim intTicketItemID As Integer = CreateTicketItem(mTicketID, intAction, strActionText, , intUserID, m_ClientID, , objdbTik.Conn)
                        g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, intTicketItemID, objdb)
                        If intUserID = g_Permissions.User.UserID Then
                            If (cbxPriority.SelectedIndex > 15 And CBool(objConfig.Outlook(4))) Or (Not txtDueDateHidder.Visible And CBool(objConfig.Outlook(5))) Or CBool(objConfig.Outlook(3)) Then
                                Dim entryID As String = CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                If txtDueDateHidder.Visible Then
                                    CreateCustomTaskItem("Ticket: " & txtSubject.Text, #01/01/0001#, entryID)
                                Else
                                    CreateCustomTaskItem("Ticket: " & txtSubject.Text, txtDueDate.Value, entryID)
                                End If
                            End If
                        End If
                    ElseIf MsgBox("Steal Ticket #" & mTicketID & "?", vbYesNo, "Assign Ticket?") = vbYes Then
                        Dim intTicketItemID As Integer = CreateTicketItem(mTicketID, TicketItemTypes.Forward, objConfig.Username, , g_Permissions.User.UserID, m_ClientID, , objdbTik.Conn)
                        g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, intTicketItemID, objdb)
                        If (cbxPriority.SelectedIndex > 15 And CBool(objConfig.Outlook(4))) Or (Not txtDueDateHidder.Visible And CBool(objConfig.Outlook(5))) Or CBool(objConfig.Outlook(3)) Then
                            Dim entryID As String = CreateTicketMSG(mTicketID, txtData.Text, objdb)
                            If txtDueDateHidder.Visible Then
                                CreateCustomTaskItem("Ticket: " & txtSubject.Text, #01/01/0001#, entryID)
                            Else
                                CreateCustomTaskItem("Ticket: " & txtSubject.Text, txtDueDate.Value, entryID)
                            End If
                        End If
                    End If
                    DisplayData()

                Case "Finish"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultFinish", "")
                    m_Type = TicketItemTypes.Finished
                    mTicketDataID = 0
                    lblTimeCategory.Visible = True
                    cbxTimeCategory.Visible = True
                    btnAttach.Enabled = True
                    btnAttach.Visible = True
                    txtMins.Visible = True
                    lblminsep.Visible = True
                    txtHours.Visible = True
                    lblmins.Visible = True
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "Finish Ticket"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Appointment"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultAppt", "")
                    m_Type = TicketItemTypes.Appointment
                    mTicketDataID = 0
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "New Appointment"
                    pnlAptTime.Visible = True
                    gbxTicketITem.Text = "New Ticket Item"
                    btnAttach.Visible = False
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    cbxAptTime.SelectedIndex = Hour(Now()) * 2
                    dtApointment.Value = Now
                    chkMeeting.Checked = False
                    lblAttach.Tag = ""
                Case "Equipment Taken"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultEquipTake", "")
                    m_Type = TicketItemTypes.EquipTake
                    mTicketDataID = 0
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "Equipment Taken"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Equipment Returned"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultEquipReturn", "")
                    m_Type = TicketItemTypes.EquipReturn
                    mTicketDataID = 0
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "Equipment Returned"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Parts Order Request"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultParts", "")
                    m_Type = TicketItemTypes.PartsOrder
                    mTicketDataID = 0
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "New Parts Order"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                    lblAttach.Tag = ""
                Case "Quote Request"
                    m_FileName = ""
                    txtData.Text = objConfig.Prop("TicketDefaultQuote", "")
                    m_Type = TicketItemTypes.Quote
                    mTicketDataID = 0
                    tbbSave.Enabled = True
                    lblFrom.Text = FormatString(objConfig.Username, FormatStringType.ToLowerUpperFirst)

                    lblType.Text = "New Quote"
                    gbxTicketITem.Text = "New Ticket Item"
                    txtMins.Text = "0"
                    txtHours.Text = "0"
                Case "Save", "Close"
                    If ItemText = "Save" Then '## SAVE ##########
                        If GetIDFromCombo(cbxClients) < 1 Then
                            MsgBox("Client must be set before you can save this ticket", MsgBoxStyle.Critical)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        tbbSave.Enabled = False
                        Dim NewTicket As Boolean = False
                        If cbxClients.SelectedIndex = 1 And mTicketID = 0 And cbxClients.Text.StartsWith("All Clie") Then
                            If MsgBox("Create Ticket For every Client?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Dim dtClients As DataSet = objdb.ExecuteDataTable("Select ClientID From Clients " & ClientWhere("Where", False, "Clients", False))
                                If Not dtClients Is Nothing AndAlso dtClients.Tables(0).Rows.Count > 0 Then
                                    For Each drClient As DataRow In dtClients.Tables(0).Rows
                                        mTicketID = CreateTicket(CInt(drClient(0)), , , txtEmail.Text, txtCCEmail.Text, txtSubject.Text, cbxPriority.SelectedIndex, objdbTik.Conn)
                                        If txtDueDate.Value > Now.AddDays(-1) Then objdb.Execute("Update Tickets set DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where TicketID=" & mTicketID)
                                        Dim tmpID As Integer = CreateTicketItem(mTicketID, 1, txtData.Text, , g_Permissions.User.UserID, CInt(drClient(0)), , objdbTik.Conn)
                                        If cbxUsers.SelectedIndex > 0 Then
                                            tmpID = CreateTicketItem(mTicketID, TicketItemTypes.Forward, getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username, , GetIDFromCombo(cbxUsers), CInt(drClient(0)), , objdbTik.Conn)
                                        End If
                                        g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, tmpID, objdb)
                                    Next
                                    dtClients.Dispose()
                                End If
                                dtClients = Nothing
                            End If
                            Me.Close()
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        If mTicketID = 0 Then
                            mTicketID = CreateTicket(GetIDFromCombo(cbxClients), GetIDFromCombo(cbxAsset), GetIDFromCombo(cbxProjects), txtEmail.Text, txtCCEmail.Text, txtSubject.Text, cbxPriority.SelectedIndex, objdbTik.Conn)
                            If mTicketID > 0 Then
                                If txtDueDate.Value > Now.AddDays(-1) Then objdb.Execute("Update Tickets set DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "' Where TicketID=" & mTicketID)
                                NewTicket = True
                            Else
                                MsgBox("Could Not Create Ticket", MsgBoxStyle.Critical)
                                Me.Cursor = Cursors.Default
                                Me.Close()
                                Exit Sub
                            End If
                        ElseIf mTicketID > 0 Then
                            Dim strSQL As String = "Update Tickets set "
                            strSQL &= "Priority=" & cbxPriority.SelectedIndex & ","
                            Dim ClientID As String = GetIDFromCombo(cbxClients)
                            strSQL &= "ClientID=" & ClientID & ","
                            If ClientID = CStr(cbxClients.Tag) = False And ClientID <> "" Then objdb.Execute("Update TimeSlips Set ClientID=" & ClientID & " Where billed=0 and TicketID=" & mTicketID)
                            strSQL &= "ComputerID=" & GetIDFromCombo(cbxAsset) & ","
                            strSQL &= "ProjectID=" & GetIDFromCombo(cbxProjects) & ","
                            strSQL &= "DueDate='" & txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                            strSQL &= "Subject='" & CheckString(txtSubject.Text, "", True) & "',"
                            strSQL &= "RequestorEmail='" & CheckString(txtEmail.Text, "", True) & "',"
                            strSQL &= "CCEmail='" & CheckString(txtCCEmail.Text, "", True) & "' "
                            strSQL &= " where TicketID=" & mTicketID
                            objdb.Execute(strSQL)
                        End If
                        If mTicketDataID = 0 And mTicketID > 0 Then
                            Dim strNewText As String = txtData.Text
                            If m_Type = TicketItemTypes.Appointment Then strNewText = dtApointment.Value.Date.ToLongDateString & " at " & cbxAptTime.Text & vbCrLf & strNewText
                            Dim ItemID As Integer = CreateTicketItem(mTicketID, m_Type, strNewText, m_FileName, g_Permissions.User.UserID, GetIDFromCombo(cbxClients), CInt(txtMins.Text) + (CInt(txtHours.Text) * 60), objdbTik.Conn, , , , GetIDFromCombo(cbxTimeCategory))
                            If ItemID < 1 Then
                                MsgBox("Could Not Create Ticket Item", MsgBoxStyle.Critical)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                            g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, ItemID, objdb)
                            If NewTicket = True And cbxUsers.SelectedIndex > 0 Then
                                ItemID = CreateTicketItem(mTicketID, TicketItemTypes.Forward, getUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username, , GetIDFromCombo(cbxUsers), m_ClientID, , objdbTik.Conn)
                                g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, ItemID, objdb)
                            End If
                            If m_Type = TicketItemTypes.Appointment Then
                                Dim ownerEmail As String = getUserEmail(m_OwnerID)
                                Dim SenderEMail As String
                                If ownerEmail.Trim = txtEmail.Text.Trim Then
                                    SenderEMail = txtEmail.Text & ";" & txtCCEmail.Text
                                Else
                                    SenderEMail = ownerEmail & ";" & txtEmail.Text & ";" & txtCCEmail.Text
                                End If
                                Dim entryID As String = CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                If IsNumeric(cbxLength.Text) = False Then cbxLength.Text = "30"
                                CreateAppointmentItem(txtSubject.Text, CDate(dtApointment.Value.Date & " " & cbxAptTime.Text), entryID, getClientName(GetIDFromCombo(cbxClients), "Not Selected"), SenderEMail, chkMeeting.Checked, ownerEmail, CInt(cbxLength.Text))
                            ElseIf m_Type = TicketItemTypes.Finished Then
                                If (cbxPriority.SelectedIndex > 15 And CBool(objConfig.Outlook(7))) Or (Not txtDueDateHidder.Visible And CBool(objConfig.Outlook(8))) Or CBool(objConfig.Outlook(6)) Then
                                    Dim entryID As String = CreateTicketMSG(mTicketID, txtData.Text, objdb)
                                    CreateCustomTaskItem("Follow up For: " & txtSubject.Text, #01/01/0001#, entryID)
                                End If
                            End If
                        ElseIf mTicketDataID > 0 And (g_Permissions.User.Manager = True Or m_OwnerID = g_Permissions.User.UserID) Then
                            Dim strSQL As String = "Update TicketData Set Data=" & CheckString(txtData.Text & txtData.Tag.ToString, " ", True)
                            strSQL &= " Where TicketDataID=" & mTicketDataID
                            objdb.Execute(strSQL)
                        End If
                        DisplayData()
                    Else
                        Me.Cursor = Cursors.Default
                        Me.Close()
                        Exit Sub
                    End If
                Case "Print"
                    RunReport("\Reports\Ticket.rpt", "{tickets.ticketid}=" & mTicketID, "", objFrmMain)
                Case "Refresh"
                    DisplayData()
                Case "Stall"
                    If m_Status = TicketStates.Active Then
                        Dim frm As New frmStallUntil
                        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            If frm.chkComment.Checked Then
                                Dim tmpID As Integer = CreateTicketItem(mTicketID, TicketItemTypes.Comment, "Stalled Ticket On " & Now & " By " & objConfig.Username & " Till " & frm.mcStallDate.SelectionRange.Start.ToString, " ", g_Permissions.User.UserID, , , objdbTik.Conn)
                            End If
                            If frm.chkNormalStall.Checked Then
                                objdb.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate=DATE_ADD(StartedDate,interval -1 Day) where TicketID=" & mTicketID)
                                g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, 0, objdb)
                            Else
                                objdb.Execute("Update Tickets Set Status=3,UpdateDate=Now(),DueDate='" & frm.mcStallDate.SelectionRange.Start.ToString("yyyy-MM-dd HH:mm:ss") & "' where TicketID=" & mTicketID)
                                g_Audit.AuditAction(mTicketID.ToString, AuditTables.AuditTickets, 0, objdb)
                            End If
                        End If
                    Else
                        objdb.Execute("Update Tickets Set Status=2,UpdateDate=Now(),DueDate=DATE_ADD(StartedDate,INTERVAL -1 DAY) where TicketID=" & mTicketID)
                    End If
                    DisplayData()
                Case "Start Timer"
                    If mTimerID > 0 Then
                        objdb.Execute("Update Timers Set TimerStart=Now(),Running=1 where Running=0 and TimerID=" & mTimerID)
                    Else
                        mTimerID = objdb.ExecuteSQLL("Insert Into Timers (UserID,TicketID,StartTime,Running,TimerStart,Minutes,Notes) Values(" & g_Permissions.User.UserID & "," & mTicketID & ",NOW(),1,NOW(),0,'');")
                    End If
                    tbbTimer.Text = "Finish Timer"
                    RefreshTimers()
                Case "Finish Timer"
                    g_Timers.FinishTimer(mTimerID, objdb, Me)
                    RefreshTimers()
                    FindTimer()
                    DisplayData()

            End Select

        Catch ex As Exception
            g_Logger.LogEventHandler("Ticket Create ", ex)
            Me.Cursor = Cursors.Default
            Me.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
