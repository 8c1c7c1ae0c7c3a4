' Handles keyboard shortcuts, toolbar buttons, tab switching, publishing to the information base
' and work-time editing for the ticket form. Function keys and Ctrl+Shift or Alt combinations lead
' to the same DoTicketItem or SaveOrClose calls the toolbar buttons make. Each call passes the
' button's caption as the action name, so the captions also act as command keys. tsbSave.Enabled
' is the shared unsaved-changes flag: tab and time-sheet changes check it to decide whether to
' offer a save, and LoadHeader and ClearWorkTime reset it. The id of the time slip being edited
' sits in txtTimeDesc.Tag, where LoadHeader writes it and btnSaveTime_Click reads it.
Imports EvvaLin.Data
Imports MySql.Data.MySqlClient
Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps keys to form actions; any exception is written to the event log and no message is shown
    ''' to the user.
    ''' </summary>
    Private Sub frmNTicket_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F7
                    ' Spell checking runs only when the global checker exists.
                    If (Not g_SpellCheck Is Nothing) Then
                        g_SpellCheck.SpellCheck(Me)
                    End If

                Case Keys.F8
                    ' F8 is consumed with no action.
                    Exit Sub


                Case Keys.F6
                    ' Saving needs GeneralEdit on a new ticket (mTicketID = 0) or EditSentTickets
                    ' on any ticket. For example, a user holding only GeneralEdit on ticket 42
                    ' fails both halves, so F6 does nothing.
                    If (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.GeneralEdit) AndAlso mTicketID = 0) OrElse g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
                        ' The button caption is the action name that DoTicketItem acts on, so this
                        ' matches a click on the Save button.
                        DoTicketItem(tsbSave.Text)
                    Else
                        Exit Sub
                    End If

                Case Keys.F5
                    DoTicketItem(tsbRefresh.Text)

                Case Keys.F9
                    ' F9 steps one tab left and wraps around: with 5 tabs, index 0 goes to 4.
                    If TabControl1.SelectedIndex = 0 Then
                        TabControl1.SelectedIndex = TabControl1.TabCount - 1
                    Else
                        TabControl1.SelectedIndex -= 1
                    End If
                Case Keys.F10
                    ' F10 steps one tab right and wraps around: with 5 tabs, index 4 goes back to
                    ' 0.
                    If TabControl1.SelectedIndex = TabControl1.TabCount - 1 Then
                        TabControl1.SelectedIndex = 0
                    Else
                        TabControl1.SelectedIndex += 1
                    End If
                Case Keys.F11
                    ' The asset is looked up first and the client only when no asset is chosen.
                    ' Index 0 is treated as no selection in both combos.
                    If cbxAsset.SelectedIndex > 0 Then
                        FindInTree(GetIDFromCombo(cbxAsset), "frmOutput")
                    ElseIf (cbxClients.SelectedIndex > 0) Then
                        FindInTree(GetIDFromCombo(cbxClients), "frmClients")
                    End If
                Case Keys.F12
                    Search(Me)
                    Exit Sub
                Case Keys.F1
                    OpenHelp(Name)
                    Exit Sub
                Case Else
                    ' Ctrl+Shift letter combinations mirror the toolbar buttons and use the same
                    ' permission rules as clicking them.
                    If e.Control And e.Shift Then

                        Select Case e.KeyCode

                            Case Keys.S
                                If (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.GeneralEdit) AndAlso (mTicketID = 0)) OrElse (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets)) Then
                                    DoTicketItem(tsbSave.Text)
                                Else
                                    Exit Sub
                                End If
                            Case Keys.C
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
                                    DoTicketItem(tsbComment.Text)
                                Else
                                    Exit Sub
                                End If

                            Case Keys.R
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
                                    DoTicketItem(tsbRespond.Text)
                                Else
                                    Exit Sub
                                End If

                            ' Ctrl+Shift+T falls through with no action.
                            Case Keys.T

                            Case Keys.F
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
                                    DoTicketItem(tsbFinish.Text)
                                Else
                                    Exit Sub
                                End If

                            Case Keys.O
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
                                    DoTicketItem(tsbTake.Text)
                                Else
                                    Exit Sub
                                End If
                            Case Keys.P
                                DoTicketItem(tsbPrint.Text)

                            ' Ctrl+Shift+Q falls through with no action.
                            Case Keys.Q

                            Case Keys.N
                                ' New needs only GeneralEdit; without it the key is silently
                                ' ignored.
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.GeneralEdit) Then
                                    DoTicketItem(tsbNew.Text)
                                End If

                            Case Else
                        End Select
                    ElseIf e.Alt Then
                        Select Case (e.KeyCode)
                            Case Keys.H
                                ' The handler is called with Nothing for both sender and e, so it
                                ' must not read either argument.
                                txtData_DoubleClick(Nothing, Nothing)
                        End Select
                    End If
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error on KeyUp. Ex: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Opens a modal text editor seeded with the information-base text. Whatever the editor holds
    ''' when the dialog closes is copied back. The form is disposed explicitly because a form shown
    ''' with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub txtInfoData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoData.DoubleClick
        Dim txt As New frmTextEdit("", txtInfoData.Text, 0, Nothing, False)
        txt.ShowDialog(Me)
        txtInfoData.Text = txt.Editor.Text
        txt.Dispose()
        txt = Nothing

    End Sub

    ''' <summary>
    ''' chkPublish.Tag holds the published state: 0 means no information-base row, 1 means the row
    ''' exists. Checking the box while Tag is 0 inserts a row keyed by the ticket id; unchecking it
    ''' while Tag is 1 deletes that row. If the user declines, the box is set back, which raises
    ''' this event again. By then Checked matches Tag, so neither branch runs.
    ''' </summary>
    Private Sub chkPublish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPublish.CheckedChanged
        Try
            If chkPublish.Tag IsNot Nothing AndAlso CInt(chkPublish.Tag) = 0 AndAlso chkPublish.Checked Then
                ' The article is tied to the ticket's client through ClientLimited, so a client id
                ' must be set first.
                If m_ClientID > 0 Then
                    If MsgBox("Add Ticket to the Information Base", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' The owner name comes from lblOwner with its "Owner:  " prefix removed.
                        ' The remaining columns get fixed starting values, and ClientLimited gets
                        ' m_ClientID.
                        objdb.Execute("Insert Into informationbase (ID,Title,Author,Category,Importance,Rating,Views,Article,DateUpdated,ClientLimited) Values(" & mTicketID & "," & CheckString(txtSubject.Text, ",", True) & CheckString(lblOwner.Text.Replace("Owner:  ", ""), ",", True) & "0,5,100,1,0,NOW()," & m_ClientID & ");")
                        txtInfoTitle.Text = txtSubject.Text
                        txtInfoAuthor.Text = lblOwner.Text.Replace("Owner:  ", "")
                        ' Tag becomes 1 only after the insert succeeds, so the Catch block sets
                        ' the box back from the true state.
                        chkPublish.Tag = 1
                        pnlInfoData.Enabled = True
                    Else
                        chkPublish.Checked = False
                    End If
                Else
                    MsgBox("Client must be set before publishing this aricle.", MsgBoxStyle.Exclamation)
                End If
            ElseIf CInt(chkPublish.Tag) = 1 AndAlso Not chkPublish.Checked Then
                If MsgBox("Remove Ticket from the Information Base", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' After the row is deleted, every information-base field goes back to its
                    ' default so the disabled panel shows no stale article data.
                    objdb.Execute("Delete From informationbase Where ID=" & mTicketID)
                    txtInfoTitle.Text = ""
                    txtInfoAuthor.Text = ""
                    txtInfoData.Text = ""
                    txtInfoKeywords.Text = ""
                    chkInfoArticle.Checked = False
                    chkInfoPublic.Checked = False
                    cbxInfoCat.SelectedIndex = 0
                    cbxInfoSCat.SelectedIndex = 0
                    cbxInfoImportance.SelectedIndex = 4
                    chkPublish.Tag = 0
                    pnlInfoData.Enabled = False
                Else
                    chkPublish.Checked = True
                End If
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error on publish change. Ex: {0}", ex.Message))
            MsgBox("Information Base could not be updated: " & ex.Message, MsgBoxStyle.Exclamation)
            ' Sets Checked back from Tag. For example, if the insert throws, Tag is still 0 and
            ' the box is unchecked. That change raises this event again, but no branch matches.
            chkPublish.Checked = (CInt(chkPublish.Tag) = 1)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the chosen tab's data. The save prompt runs only once TabControl1.Tag holds a
    ''' TabPage; while Tag is Nothing, the tab is simply filled. Nothing happens while mloading is
    ''' set.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If mloading Then Exit Sub
        Try
            If Not TabControl1.Tag Is Nothing Then
                If tsbSave.Enabled Then
                    ' Reselecting the page already recorded in Tag while edits are pending returns
                    ' early, so the page is not refilled over those edits.
                    If TabControl1.SelectedTab IsNot CType(TabControl1.Tag, TabPage) Then

                        ' Only users with EditSentTickets, and only when the SaveWarning setting
                        ' is true, are asked to save; everyone else switches tabs without a
                        ' prompt.
                        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) AndAlso CBool(objConfig.Windows("SaveWarning")) Then
                            If System.Windows.Forms.MessageBox.Show("Save Ticket Data?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                SaveOrClose("Save")
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                ' Records the newly selected page so the next change can compare against it.
                TabControl1.Tag = TabControl1.SelectedTab
            End If

            Cursor = Cursors.WaitCursor
            ' Dispatch uses the tab caption, so renaming a tab page's Text stops it from loading.
            ' A tab not listed here loads nothing.
            Select Case TabControl1.SelectedTab.Text
                Case "Reading View"
                    FillReadingView()
                Case "Ticket Data"
                    FillTicket()
                Case "Ticket Items"
                    FillTicketItems()
                Case "Work Time"
                    FillWorkTime()
                Case "Information Base"
                    FillInfo()
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Error on tab change. Ex: {0}", ex.Message))
            MsgBox("Tab data could not be loaded or saved: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' The cursor is reset outside the Try block, so it also runs after an error.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Selecting a row loads that time slip into the editor; clearing the selection empties the
    ''' editor. The row's Tag holds the slip id, and it is read before the optional save.
    ''' </summary>
    Private Sub lstTimeSheet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTimeSheet.SelectedIndexChanged

        Try
            Dim lst As ListView = sender

            If lst.SelectedItems.Count > 0 Then
                Dim nextId As Object = lst.SelectedItems(0).Tag
                If tsbSave.Enabled Then
                    If CBool(objConfig.Windows("SaveWarning")) AndAlso MsgBox("Save Time Data?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        SaveOrClose("Save")
                    End If
                End If
                ' nextId is an Object, so it is converted to LoadHeader's Integer parameter at the
                ' call.
                LoadHeader(nextId)
            Else
                ClearWorkTime()
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Leaves the editor with no slip loaded. Save is disabled because nothing is pending.
    ''' </summary>
    Private Sub ClearWorkTime()
        txtTimeDesc.Tag = Nothing
        txtTimeHours.Text = ""
        txtTimeMins.Text = ""
        txtTimeDesc.Text = ""
        cbxTimeStatus.SelectedIndex = 0
        txtTimeDate.Value = Now
        tsbSave.Enabled = False
    End Sub
    ''' <summary>
    ''' An Id above 0 loads that one slip (LIMIT 1) into the editor. Any other Id resets the fields
    ''' to a blank entry with zero hours and minutes. Both paths end with Save disabled, because the
    ''' fields then match the stored data.
    ''' </summary>
    Private Sub LoadHeader(ByVal Id As Integer)
        Try
            If Id > 0 Then
                objdb.SQLString = "select timeslips.TimeSlipID,timeslips.Hours,timeslips.Mins,timeslips.Date," & _
                                    "timeslips.Description,timeslips.Category,timeslips.Done,TimeCategory.Name " & _
                                    "as TimeCategory,Timeslips.Category from timeslips Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category Where " & _
                                    "TimeSlipID=" & Id & " LIMIT 1"
                Dim mstatus As Color = Color.WhiteSmoke

                Dim dt As DataSet = objdb.ExecuteDataTable(objdb.SQLString)
                If dt IsNot Nothing AndAlso dt.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Tables(0).Rows
                        txtTimeDesc.Tag = dr("TimeSlipID").ToString
                        txtTimeHours.Text = dr("Hours").ToString
                        txtTimeMins.Text = dr("Mins").ToString
                        txtTimeDesc.Text = dr("Description").ToString
                        txtTimeDate.Value = dr("Date")
                        ' Selects the status combo entry that matches the slip's Category id.
                        cbxTimeStatus.SelectedIndex = FindInCombo(cbxTimeStatus, CInt(dr("Category")), 0)
                    Next

                End If
                If dt IsNot Nothing Then dt.Dispose()
                dt = Nothing
                ' The description turns blue when SpellingErrors returns False. It stays black
                ' when that returns True or when there is no spell checker.
                txtTimeDesc.ForeColor = Color.Black
                If Not g_SpellCheck Is Nothing Then
                    If Not g_SpellCheck.SpellingErrors(txtTimeDesc.Text) Then
                        txtTimeDesc.ForeColor = Color.Blue
                    End If
                End If
            Else
                txtTimeDesc.Tag = ""
                txtTimeHours.Text = "0"
                txtTimeMins.Text = "0"
                txtTimeDesc.Text = ""
                txtTimeDate.Value = Now
            End If
            tsbSave.Enabled = False
        Catch ex As Exception
            LogEvent(String.Format("Error loading time slip. Ex: {0}", ex.Message))
            MsgBox("Time entry could not be loaded: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates an existing slip: nothing is written unless txtTimeDesc.Tag converts to an id
    ''' above 0. After the update, the editor is cleared, the list is refilled and LoadHeader(0)
    ''' disables Save.
    ''' </summary>
    Private Sub btnSaveTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If CInt(txtTimeDesc.Tag) > 0 Then
                Dim sSQL As String = "Update TimeSlips Set "
                ' Val reads digits with "." as the decimal point, and the invariant culture writes
                ' it back the same way. For example, "2.5h" becomes 2.5 in the SQL, never "2,5".
                sSQL = sSQL & "Hours=" & Val(txtTimeHours.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                sSQL = sSQL & "TicketID=" & mTicketID & ","
                sSQL = sSQL & "Mins=" & Val(txtTimeMins.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                sSQL = sSQL & "Category=" & GetIDFromCombo(cbxTimeStatus) & ","
                ' The date is written in the year-month-day 24-hour layout MySQL expects for
                ' datetime literals.
                sSQL = sSQL & "Date='" & txtTimeDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                sSQL = sSQL & "Description=" & CheckString(txtTimeDesc.Text, " ", True)
                sSQL = sSQL & " Where TimeSlipID=" & CStr(txtTimeDesc.Tag) & ";"

                objdb.Execute(sSQL)
                txtTimeDesc.Tag = ""
                txtTimeHours.Text = "0"
                txtTimeMins.Text = "0"
                txtTimeDesc.Text = ""
                txtTimeDate.Value = Now
                FillWorkTime()
                LoadHeader(0)
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error saving time slip. Ex: {0}", ex.Message))
            MsgBox("Time entry could not be saved: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub


    Private Sub pieTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' When the due-date hider is showing, the ticket has no due date, so the task uses the subject
    ''' and an empty DateTime. Otherwise it uses the ticket number and the due date. The task body
    ''' is the ticket's reading view in both cases.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        If txtDueDateHidder.Visible Then
            CreateCustomTaskItem("Ticket: " & txtSubject.Text, New DateTime, ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
        Else
            CreateCustomTaskItem("Ticket: " & CStr(mTicketID), txtDueDate.Value, ReadingView(mTicketID, objdb.Conn, False, Nothing, False))
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub tsbNew_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNew.ButtonClick
    End Sub


    ''' <summary>
    ''' Refresh goes through the same DoTicketItem path as F5.
    ''' </summary>
    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        DoTicketItem(tsbRefresh.Text)
    End Sub

    ''' <summary>
    ''' Save goes through SaveOrClose, the same routine the tab-change prompt uses.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        SaveOrClose(tsbSave.Text)

    End Sub


    ''' <summary>
    ''' The timer requires EditSentTickets; other users see a denial box.
    ''' </summary>
    Private Sub tsbTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTimer.Click
        If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
            System.Windows.Forms.MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            DoTicketItem(tsbTimer.Text)
        End If
    End Sub

    ''' <summary>
    ''' A linked computer takes precedence over a network device. A ticket with neither opens
    ''' nothing.
    ''' </summary>
    Private Sub tsbChat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChat.Click
        If m_ComputerID > 0 Then
            objFrmMain.OpenWindow_Computer(mTicketID, Nothing, m_ComputerID)
        ElseIf m_DeviceID > 0 Then
            objFrmMain.OpenWindow_NetDevice(sender, New EvvaLinCommandArgs With {.NetDeviceID = m_DeviceID})
        End If

    End Sub

    ''' <summary>
    ''' One reply window per ticket, keyed by caption plus ticket id; a second click brings the
    ''' existing window forward.
    ''' </summary>
    Private Sub tsbRespond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRespond.Click
        If (g_OpenWindows.List.ContainsKey(tsbRespond.Text & mTicketID)) Then
            BringFormToFront(g_OpenWindows.List.Item(tsbRespond.Text & mTicketID))
        Else
            ' Quotes the newest TicketData entry of type 1 or 2, cut just before any "<-Message"
            ' marker. Each line is prefixed with "->". For example, "Hi" CRLF "Thanks" becomes two
            ' blank lines, "->Hi", "->Thanks" and a closing CRLF. The requestor email is queried
            ' twice: once for the title and once as the recipient.
            Dim i As New frmTicketData(vbCrLf & vbCrLf & "->" & objdb.GetSQL("Select if(instr(data,'<-Message')>0,SUBSTRING(data,1,instr(data,'<-Message')-1),data) from TicketData where (DataType=1 or DataType=2) and TicketID=" & mTicketID & " ORDER BY TicketDataDate DESC Limit 1;", "-9999").Replace(vbCrLf, vbCrLf & "->") & vbCrLf, "Ticket #" & mTicketID & " - Reply to " & objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 2, m_userid, True, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
            ' The window is registered before Show, so any click after this point finds it in the
            ' list.
            g_OpenWindows.List.Add(tsbRespond.Text & mTicketID, i)
            i.Show()
            SetupWindow(i, tsbRespond.Text & mTicketID, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' The output depends on the selected tab: Reading View prints the browser content, and the
    ''' other tabs run a report filtered to this ticket. Information Base and any unlisted tab fall
    ''' back to the TicketNoSign report.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        Dim cTab As String = TabControl1.SelectedTab.Text


        Select Case cTab
            Case "Reading View"
                wbReadingView.Print()
            Case "Ticket Data"
                RunReport("\Reports\TicketNoSign.rpt", "{tickets.ticketid}=" & mTicketID, "", Me, "", False, False)
            Case "Ticket Items"
                RunReport("\Reports\Ticket.rpt", "{tickets.ticketid}=" & mTicketID, "", Me, "", False, False)
            Case "Work Time"
                RunReport("\Reports\TimeEntry_Ticket.rpt", "{tickets.ticketid}=" & mTicketID, "", Me, "", False, False)
            Case Else
                RunReport("\Reports\TicketNoSign.rpt", "{tickets.ticketid}=" & mTicketID, "", Me, "", False, False)

        End Select

    End Sub

    ''' <summary>
    ''' One comment window per ticket, keyed by caption plus ticket id. The title includes the
    ''' ticket's subject.
    ''' </summary>
    Private Sub tsbComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbComment.Click
        If (g_OpenWindows.List.ContainsKey(tsbComment.Text & mTicketID)) Then
            BringFormToFront(g_OpenWindows.List.Item(tsbComment.Text & mTicketID))
        Else
            Dim i As New frmTicketData("", "Add Comment For #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 3, m_userid, True, "", "", False, Nothing)
            g_OpenWindows.List.Add(tsbComment.Text & mTicketID, i)
            i.Show()
            SetupWindow(i, tsbComment.Text & mTicketID, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Taking a ticket requires EditSentTickets; other users see a denial box.
    ''' </summary>
    Private Sub tsbTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTake.Click
        If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditSentTickets) Then
            System.Windows.Forms.MessageBox.Show("Permission Denied", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            DoTicketItem(tsbTake.Text)
        End If

    End Sub

    ''' <summary>
    ''' This handler makes no permission check before DoTicketItem.
    ''' </summary>
    Private Sub tsbStall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStall.Click
        DoTicketItem(tsbStall.Text)

    End Sub

    ''' <summary>
    ''' One completion window per ticket, prefilled with the requestor email as recipient.
    ''' </summary>
    Private Sub tsbFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFinish.Click
        If (g_OpenWindows.List.ContainsKey(tsbFinish.Text & mTicketID)) Then
            BringFormToFront(g_OpenWindows.List.Item(tsbFinish.Text & mTicketID))
        Else
            Dim i As New frmTicketData("", "Complete Ticket #" & mTicketID & " - " & objdb.GetSQL("Select Subject from Tickets where TicketID=" & mTicketID, "-9999"), mTicketID, 6, m_userid, True, objdb.GetSQL("Select RequestorEmail from Tickets where TicketID=" & mTicketID, "-9999"), "", False, Nothing)
            g_OpenWindows.List.Add(tsbFinish.Text & mTicketID, i)
            i.Show()
            SetupWindow(i, tsbFinish.Text & mTicketID, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Close goes through SaveOrClose with the Close caption.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        SaveOrClose(tsbClose.Text)

    End Sub

End Class
