' Handles the ticket form's timer caption, edit tracking, attachment actions, e-mail and
' assignment menus, ticket combining and keyboard shortcuts. Attachment actions read the
' attachment bytes from TicketData into a file and hand that file to the shell. Edited temp copies
' are watched so that later writes go back through UpdateAttachment. Assign and level changes
' write to the database and then call DisplayData to reload the form. Keyboard shortcuts pass
' toolbar button captions to DoTicketItem, so changing a caption, as FindTimer and cbxUsers do,
' changes which command a key runs.
Imports System.IO
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.EventArgs
Imports System.ComponentModel
Imports System.Object
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports XPTable.Models
Imports XPTable.Editors
Imports XPTable.Events
Imports ADODB
Imports EvvaLin.Data
Imports EvvaLin.Data.Objects
Imports EvvaLinTickets
Imports EvvaLinDepartments
Imports EvvaLinClients
Imports EvvaLinServiceContract
Imports EvvaLinProfiles
Imports ProspectT = EvvaLinProspecting.Prospect
Imports ProspectAT = EvvaLinProspecting.Prospect_Attribute
Imports EvvaLinProspecting
Imports ITConnect
Imports DevExpress.Xpo
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmTicket
    Inherits Form

    ''' <summary>
    ''' Looks up the current user's timer row for this ticket and sets the timer button caption,
    ''' which Ctrl+Shift+T later passes to DoTicketItem as the command name.
    ''' </summary>
    Private Sub FindTimer()
        Try
            'FIND OUT IF TICKET HAS TIMER.
            mTimerID = objdb.GetValue("Select TimerID from Timers Where TicketID=" & mTicketID & " AND Userid=" & g_Permissions.User.UserID, "0")

            ' GetValue falls back to "0" when the user has no timer row, so mTimerID stays 0 and
            ' the caption becomes "Start Timer".
            If mTimerID > 0 Then
                ' The "-9999" fallback is not "0", so a timer row whose Running value can't be
                ' read shows "Finish Timer".
                If objdb.GetValue("Select Running from Timers Where TimerID=" & mTimerID, "-9999") = "0" Then
                    tbbTimer.Text = "Start Timer"
                Else
                    tbbTimer.Text = "Finish Timer"
                End If
            Else
                tbbTimer.Text = "Start Timer"
            End If
        Catch
            ' Any query or conversion failure is treated as having no timer.
            mTimerID = 0
        End Try
    End Sub


    ''' <summary>
    ''' Hides the mail header block or shows it again, keeping the hidden part in txtData.Tag. Alt+H
    ''' calls this with Nothing arguments.
    ''' </summary>
    Private Sub txtData_DoubleClick(sender As Object, e As EventArgs)
        Try
            'TOGGLING SHOW HISTORY.
            Dim SaveAble As Boolean = tbbSave.Enabled
            ' A Tag longer than one character means the headers are hidden right now, so they are
            ' appended back and the Tag is cleared.
            If txtData.Tag IsNot Nothing AndAlso CStr(txtData.Tag).Length > 1 Then
                txtData.Text = txtData.Text & CStr(txtData.Tag)
                txtData.Tag = ""
            ElseIf txtData.Text.IndexOf("<-Message Headers->") > -1 Then
                ' Moves everything from the marker to the end into Tag. For example, "Hi" plus the
                ' 19-character marker plus "X" is 22 characters. Tag gets the last 20 and Text
                ' keeps "Hi".
                txtData.Tag = txtData.Text.Substring(txtData.Text.IndexOf("<-Message Headers->"))
                txtData.Text = txtData.Text.Substring(0, txtData.Text.Length - CStr(txtData.Tag).Length)
            End If
            ' Changing Text fires txtData_TextChanged, which can enable Save. Restoring the
            ' earlier state keeps a show/hide toggle from counting as an edit.
            If SaveAble = False Then tbbSave.Enabled = False
        Catch
        End Try
    End Sub


    Private Sub txtDueDate_ValueChanged(sender As Object, e As EventArgs) Handles txtDueDate.ValueChanged
        Try
            ' Only when m_Status is 1 to 4 does a due date change mark the ticket unsaved, and the
            ' timer stays disabled until the ticket is saved.
            If m_Status > 0 And m_Status < 5 Then
                tbbSave.Enabled = True
                tbbTimer.Enabled = False
            End If
            ' The hider control covers the date unless it is strictly later than m_StartDate. A
            ' due date equal to the start date stays hidden.
            If txtDueDate.Value > m_StartDate Then
                txtDueDateHidder.Visible = False
            Else
                txtDueDateHidder.Visible = True
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every client-side and ticket-detail field, using the same status 1 to 4
    ''' range as txtDueDate_ValueChanged.
    ''' </summary>
    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged, txtCCEmail.TextChanged, cbxClients.TextChanged,
        txtSubject.TextChanged, cbxProjects.TextChanged, cbxAsset.TextChanged, cbxPriority.SelectedIndexChanged
        Try

            'GRAY OUT TIMER IF USER PUTS IN STUFF THAT COULD BE ON THE CLIENT SIDE ALSO TICKET DATA PANEL.
            If m_Status > 0 And m_Status < 5 Then
                tbbSave.Enabled = True
                tbbTimer.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtData_TextChanged(sender As Object, e As EventArgs) Handles txtData.TextChanged
        Try

            'SAVE AND REPLY BUTTONS REMAIN GRAYED OUT UNLESS THERE IS TEXT IN THE TYPING PANEL.
            If g_Permissions.User.Manager Or m_OwnerID = g_Permissions.User.UserID And (m_Type = 1 Or m_Type = 3) Then
                ' And binds tighter than Or, so any manager reaches this line. A non-manager
                ' reaches it only as the owner with m_Type 1 or 3.
                tbbSave.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Serves every attachment context-menu item, using the menu caption to pick the target path
    ''' and the shell verb.
    ''' </summary>
    Private Sub AttachMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem3.Click, MenuItem4.Click, MenuItem5.Click, MenuItem6.Click
        'Summary: SAVES FILE TO DB, OR ADD FILE TRACKING TO THE TICKET DATA TABLE
        Dim FileLabel As Label
        Try


            Dim tItem As MenuItem = sender
            ' The label that opened the menu carries the TicketDataID of its attachment in its
            ' Tag.
            FileLabel = CType(tItem.GetContextMenu.SourceControl, Label)
            ' When no control opened the menu, as when lblAttach_Click invokes the first item
            ' directly, lblAttach is used.
            If FileLabel Is Nothing Then FileLabel = lblAttach
            Dim filename As String = FileLabel.Text

            Select Case tItem.Text
                Case "Save as"
                    SFD.FileName = filename
                    Dim lvResult As DialogResult = SFD.ShowDialog(Me)
                    If lvResult = DialogResult.OK Then
                        filename = SFD.FileName
                    Else
                        Exit Sub
                    End If
                Case "Edit"
                    ' The TicketDataID prefix lets SaveFile recover the row from the file name.
                    ' For example, Tag 42 and "report.docx" give %Temp%\42_report.docx.
                    filename = System.Environment.ExpandEnvironmentVariables("%Temp%\" & FileLabel.Tag & "_" & Path.GetFileName(filename))
                Case Else
                    ' Other verbs use the bare file name in %Temp%, so two attachments with the
                    ' same name overwrite each other's copy.
                    filename = System.Environment.ExpandEnvironmentVariables("%Temp%\" & Path.GetFileName(filename))
            End Select

            'GRAB THE FILE FROM THE DB
            modDBaseHelper.SaveFileFromSql(filename, "Select Attachment,LENGTH(Attachment) from TicketData where TicketDataID=" & FileLabel.Tag, Nothing)
            ' If the extraction produced no file, no shell action is attempted.
            If Not File.Exists(filename) Then Exit Sub

            Dim SEI As SHELLEXECUTEINFO = New SHELLEXECUTEINFO()
            ' The native call requires cbSize to hold the structure's marshalled size.
            SEI.cbSize = Marshal.SizeOf(SEI)
            ' Now selecting the actions,which one you want to perform//
            SEI.nShow = 5
            SEI.lpFile = filename

            Select Case tItem.Text
                Case "Properties"
                    SEI.lpVerb = "properties"
                    SEI.fMask = &HC
                Case "Printto"
                    SEI.lpVerb = "print"
                    SEI.fMask = &HC
                Case "Open"
                    SEI.lpVerb = "open"
                Case "Open with"
                    SEI.lpVerb = "openas"
                    SEI.nShow = 1
                ' For Save as, the file has already been written to the chosen path, so nothing is
                ' launched.
                Case "Save as"
                    Exit Sub
                Case "Edit"
                    Dim FileWatcher As FileSystemWatcher = Nothing
                    ' A watcher whose Filter equals this temp file name is reused, so editing the
                    ' same attachment twice does not add a second handler.
                    For Each tWatcher As FileSystemWatcher In mFilewatchers
                        If tWatcher.Filter = filename.Substring(filename.LastIndexOf("\") + 1) Then FileWatcher = tWatcher
                    Next
                    If FileWatcher Is Nothing Then
                        ' Watches only the temp folder itself. Size or write changes call SaveFile
                        ' and deletion calls DeleteFile.
                        FileWatcher = New FileSystemWatcher(System.Environment.ExpandEnvironmentVariables("%temp%"))
                        AddHandler FileWatcher.Changed, AddressOf SaveFile
                        AddHandler FileWatcher.Deleted, AddressOf DeleteFile
                        FileWatcher.NotifyFilter = NotifyFilters.Size Or NotifyFilters.LastWrite
                        FileWatcher.IncludeSubdirectories = False
                        FileWatcher.Filter = filename.Substring(filename.LastIndexOf("\") + 1)
                        ' Editing the same attachment again reuses this watcher.
                        mFilewatchers.Add(FileWatcher)
                    End If
                    ' Set on every Edit, because DeleteFile may have switched this watcher off.
                    FileWatcher.EnableRaisingEvents = True
                    SEI.lpVerb = "edit"
                    SEI.fMask = &HD
                Case "Reply"
                    ' Reply acts only when m_Status is 2 or 3. In every other status it just
                    ' exits.
                    If m_Status > 1 And m_Status < 4 Then
                        Dim MessageData As String = objdb.GetSQL("Select data from TicketData where TicketDataID=" & FileLabel.Tag, "-9999")
                        ' Keeps the text before the header marker, minus the character just before
                        ' it. If the marker is absent, Substring throws and the empty Catch ends
                        ' the click.
                        Dim MessageHeaders As String = MessageData.Substring(0, MessageData.IndexOf("<-Message Headers->") - 1)
                        ' Unless full headers were requested, the text is cut at the first "->",
                        ' which drops earlier quoted lines.
                        If Not mFullHeaders Then
                            If InStr(MessageHeaders, "->") > 0 Then
                                MessageData = MessageHeaders.Substring(0, MessageHeaders.IndexOf("->"))
                            Else
                                MessageData = MessageHeaders
                            End If
                        End If

                        ' Each line of the message is prefixed with "->" to quote it. For example,
                        ' "a" & vbNewLine & "b" becomes "->a" & vbNewLine & "->b". The extracted
                        ' file is passed along to the reply form.
                        Dim frmNew As New frmTicketData(vbNewLine & vbNewLine & "->" & MessageData.Replace(vbNewLine, vbNewLine & "->") & vbNewLine, _
                                                        "Ticket #" & mTicketID & " - Reply to " & objdb.GetSQL("Select Address from TicketData where TicketDataID=" & FileLabel.Tag, "-9999"), mTicketID, ActionType.Reply, _
                                                        g_Permissions.User.UserID, False, objdb.GetSQL("Select Address from TicketData where TicketDataID=" & FileLabel.Tag, "-9999"), filename, False, Nothing)
                        frmNew.ShowDialog(Me)
                        ' The extracted copy is recorded in mTempFiles.
                        mTempFiles.Add(filename)
                    End If

                    Exit Sub
            End Select

            ' The shell call's return value is not acted on.
            If LibWrap.ShellExecuteEX(SEI) <> 0 Then
            End If

            ' The temp copy is recorded in mTempFiles.
            mTempFiles.Add(filename)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Runs when a watched temp copy changes and writes the file back to its TicketData row over
    ''' objdbTik's connection.
    ''' </summary>
    Private Sub SaveFile(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim FileName As String = e.FullPath
        ' Reads the ID from the name prefix that the Edit branch adds. For example,
        ' "42_report.docx" gives 42. A name without "_" throws here.
        Dim TicketDataID As Integer = e.Name.Substring(0, e.Name.IndexOf("_"))
        UpdateAttachment(FileName, TicketDataID, objdbTik.Conn)
    End Sub

    ''' <summary>
    ''' Turns off events for the watcher whose file was deleted. The watcher stays in mFilewatchers,
    ''' so a later Edit re-enables it.
    ''' </summary>
    Private Sub DeleteFile(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        Dim Watcher As FileSystemWatcher = sender
        Watcher.EnableRaisingEvents = False
    End Sub

    Private Sub cbxUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxUsers.SelectedIndexChanged
        Try
            ' For a saved ticket, the caption "Assign" becomes the command that the take button
            ' and Ctrl+Shift+O send to DoTicketItem.
            If mTicketID > 0 Then
                tbbTake.Text = "Assign"
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub lstTicketData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTicketData.SelectedIndexChanged
        Try
            ' The selected item's Tag holds the TicketDataID that LoadData loads.
            If lstTicketData.SelectedItems.Count > 0 Then
                If tbbSave.Enabled Then
                    ' Yes saves the pending edit instead of loading the newly selected item.
                    If MsgBox("Save Ticket Data?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        DoTicketItem("Save")
                    Else
                        LoadData(CInt(lstTicketData.SelectedItems(0).Tag))
                    End If
                Else
                    LoadData(CInt(lstTicketData.SelectedItems(0).Tag))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' lstTicketData and lstTimeSheet share one sorter routine.
    ''' </summary>
    Private Sub lstTicketData_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstTicketData.ColumnClick, lstTimeSheet.ColumnClick
        Try
            Call modUtil.SetListViewSorter(sender, e)
        Catch
        End Try

    End Sub

    Private Sub btnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttach.Click
        Try
            Dim tFile As String
            tFile = getFile("")
            ' An empty path means no file was chosen, and the current attachment is kept.
            If tFile = "" Then Exit Sub

            m_FileName = tFile
            lblAttach.Text = m_FileName
            ' A new local file is not in the database yet, so its menu is removed and
            ' lblAttach_Click then does nothing.
            lblAttach.ContextMenu = Nothing

        Catch

        End Try
    End Sub

    Private Sub MenuItemUsersName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mItem As MenuItem = sender
            Dim mEmail As String
            Dim mUserID As Integer
            ' The menu caption carries the user ID after a Chr(0) separator. For example, "Name" &
            ' Chr(0) & "17" gives 17.
            mUserID = mItem.Text.Substring(mItem.Text.IndexOf(Chr(0)) + 1)
            mEmail = objdb.GetValue("Select Email From users where userid=" & mUserID, "-9999")
            ' The CC box gets the address appended. Any other source control replaces the To
            ' address.
            If mItem.GetContextMenu.SourceControl.Name = "txtCCEmail" Then
                ' The check is a substring test, so an address already contained in a longer one
                ' is skipped.
                If txtCCEmail.Text.IndexOf(mEmail) = -1 Then
                    If txtCCEmail.Text.Length > 0 Then txtCCEmail.Text &= ";"
                    txtCCEmail.Text &= mEmail
                End If
            Else
                txtEmail.Text = mEmail
            End If
        Catch
        End Try
    End Sub

    Private Sub MenuItemLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mItem As MenuItem = sender
            If MsgBox("Change the Level of this Ticket", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Takes the caption from its first space onward. For example, "Level 3" gives "
                ' 3", which goes straight into the update.
                Dim nLevel As String = mItem.Text.Substring(mItem.Text.IndexOf(" "))
                objdb.Execute("Update Tickets set Level=" & nLevel & " Where TicketID=" & mTicketID)
            End If

            'YES LETS RELOAD EVERYTHING AFTER CHANGING ONE OF OUR LEVELS.
            DisplayData()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Works like MenuItemUsersName_Click but reads the address from Contacts by ContactID.
    ''' </summary>
    Private Sub MenuItemContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mItem As MenuItem = sender
            Dim mEmail As String
            Dim mContactID As Integer
            mContactID = mItem.Text.Substring(mItem.Text.IndexOf(Chr(0)) + 1)
            mEmail = objdb.GetValue("Select Email From Contacts where ContactID=" & mContactID, "-9999")
            If mItem.GetContextMenu.SourceControl.Name = "txtCCEmail" Then
                If txtCCEmail.Text.IndexOf(mEmail) = -1 Then
                    If txtCCEmail.Text.Length > 0 Then txtCCEmail.Text &= ";"
                    txtCCEmail.Text &= mEmail
                End If
            Else
                txtEmail.Text = mEmail
            End If
        Catch

        End Try
    End Sub

    Private Sub MenuItemUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim mMenuItem As MenuItem = sender
            If MsgBox("Assign Ticket #" & mTicketID & "?", MsgBoxStyle.YesNo, "Assign Ticket?") = MsgBoxResult.Yes Then
                ' The assignee ID comes from the caption after Chr(0), the same way as in
                ' MenuItemUsersName_Click.
                Dim mUserID As Integer = mMenuItem.Text.Substring(mMenuItem.Text.IndexOf(Chr(0)) + 1)
                ' Writes a type 4 ticket item that names the new owner, the assigning user and the
                ' previous owner. The returned ID is then passed to the audit entry.
                Dim mResults As Integer = CreateTicketItem(mTicketID, 4, getUserName(mUserID) & " by " & objConfig.Username & " previous owner " & getUserName(m_OwnerID), "", mUserID, m_ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)

                g_Audit.AuditAction(mTicketID.ToString, AuditAction.TicketAssigned, mResults, objdb, "")

                ' Reloads the form so that it shows the new owner.
                DisplayData()

            End If

        Catch

        End Try
    End Sub

    Private Sub Label4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.DoubleClick
        Try
            ' Opens the clients window for the client selected in cbxClients.
            objFrmMain.OpenWindow_Clients(sender, e, GetIDFromCombo(cbxClients))
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("frmTicket: Error Opening Computer Window ({0}), Exception: {1}", GetIDFromCombo(cbxClients), ex.ToString), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        Try
            ' Opens the computer window for the asset selected in cbxAsset.
            objFrmMain.OpenWindow_Computer(sender, e, GetIDFromCombo(cbxAsset))
        Catch
        End Try
    End Sub

    Private Sub lblAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAttach.Click
        Try
            ' Runs the first context-menu item, whatever its caption, through AttachMenu_Click.
            If Not lblAttach.ContextMenu Is Nothing Then AttachMenu_Click(lblAttach.ContextMenu.MenuItems(0), e)
        Catch
        End Try
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        'Summary: COMBINES TICKETS INTO ONE TICKET.
        Try

            Dim mTicket As String = modMainHelper.InputBox("Ticket # to combine this ticket with?", "Ticket #", "", " "c, Nothing)
            ' Both checks are always evaluated, because And does not short-circuit.
            If IsNumeric(mTicket) And mTicket.Length > 0 Then
                'MAKE SURE TICKET EXISTS TO TICKET PASSED
                If objdb.GetValue("Select TicketID from Tickets where TicketID=" & mTicket, "-9999") = mTicket Then
                    ' The existence check compares the returned ID text with the input. So "007"
                    ' does not match ticket 7 and is reported as missing.
                    If MsgBox("Combine Tickets " & mTicketID & " into Ticket #" & mTicket & "?", MsgBoxStyle.YesNo, "Combine") = MsgBoxResult.Yes Then
                        'MOVE TICKETDATA TO THE NEW MAIN TICKET
                        If objdb.Execute("Update TicketData Set TicketID=" & mTicket & " Where TicketID =" & mTicketID & ";") < 0 Then Throw New Exception("The ticket items could not be moved.")
                        'MOVE PROJECT
                        If objdb.Execute("Update Projects Set TicketID=" & mTicket & " Where TicketID =" & mTicketID & ";") < 0 Then Throw New Exception("The project could not be moved.")

                        'MOVE NOTES ALL OF
                        If objdb.Execute("Update Timeslips Set TicketID=" & mTicket & " Where TicketID =" & mTicketID & ";") < 0 Then Throw New Exception("The time slips could not be moved.")
                        ' The "ticketid<>" guard means combining a ticket with itself leaves it
                        ' unchanged. Each statement is checked in turn, and a failure stops the
                        ' remaining ones.
                        If objdb.Execute("Update Tickets Set Status=6,Subject='Combined into Ticket #" & mTicket & "' where TicketID =" & mTicketID & " and ticketid<>" & mTicket & ";") < 0 Then Throw New Exception("The ticket could not be closed as combined.")
                        ' The audit entry is recorded against the target ticket and carries this
                        ' ticket's ID.
                        g_Audit.AuditAction(mTicket, AuditAction.TicketComment, mTicketID, objdb, "")
                    End If
                Else
                    MsgBox("Ticket #" & mTicket & " does not exist.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            modUtil.LogEvent("Exception combining tickets: " & ex.Message)
            MsgBox("Error combining tickets: " & ex.Message, MsgBoxStyle.Critical, "Combine")
            ' Exiting here skips Me.Close, so the form stays open after an error.
            Exit Sub
        End Try
        ' The window closes on every path but an error, including a cancelled prompt and a
        ' non-numeric entry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Control characters such as Backspace still get through. Every other non-digit key is
    ''' swallowed.
    ''' </summary>
    Private Sub KeepNumeric(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtHours.KeyPress, txtMins.KeyPress
        'MAKE SURE YOU CAN ONLY TYPE NUMBERIC VALUES IN THE KEYBOARD

        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub MenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Try
            ' Opens the calendar of the ticket owner's e-mail address.
            Dim mEmail As String = objdbCMD.GetValue("Select Email From Users Where UserID=" & m_OwnerID, "-9999")
            OpenCalendar(mEmail)
        Catch

        End Try
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Try
            ' Only runs when the ticket has an owner. Only a free result is reported, and a busy
            ' user gets no message.
            If m_OwnerID > 0 Then
                Dim mResults As Boolean = IsUserFree(objdb.GetSQL("Select Email From Users Where Userid=" & m_OwnerID, "-9999"), Me.dtApointment.Value.Date, Me.cbxAptTime.Text)
                If mResults Then MsgBox("User is Free", MsgBoxStyle.Information)
            End If
        Catch

        End Try
    End Sub

    Private Sub frmTicket_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    ' The F-keys pass button captions, so DoTicketItem dispatches on whatever text
                    ' each button currently shows.
                    DoTicketItem(tbbClose.Text)
                Case Keys.F6
                    DoTicketItem(tbbSave.Text)
                Case Keys.F5
                    DoTicketItem(tbbRefresh.Text)
                Case Keys.F11
                    ' Index 0 counts as no selection. An asset takes priority over a client.
                    If cbxAsset.SelectedIndex > 0 Then
                        FindInTree(GetIDFromCombo(cbxAsset), "frmOutput")
                    ElseIf cbxClients.SelectedIndex > 0 Then
                        FindInTree(GetIDFromCombo(cbxClients), "frmClients")
                    End If
                Case Keys.F12
                    modUtil.Search(Me)
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Else
                    If e.Control = True And e.Shift = True Then
                        Select Case e.KeyCode
                            Case Keys.S
                                DoTicketItem(tbbSave.Text)
                                Exit Select
                            Case Keys.C
                                DoTicketItem(tbbComment.Text)
                                Exit Select
                            Case Keys.R
                                DoTicketItem(tbbReply.Text)
                                Exit Select
                            Case Keys.T
                                DoTicketItem(tbbTimer.Text)
                                Exit Select
                            Case Keys.F
                                DoTicketItem(tbbFinish.Text)
                                Exit Select
                            Case Keys.O
                                ' VB Select blocks do not fall through, so leaving out Exit Select
                                ' here changes nothing.
                                DoTicketItem(tbbTake.Text)
                            Case Keys.P
                                DoTicketItem(tbbPrint.Text)
                                Exit Select
                            Case Keys.Q
                                DoTicketItem(tbbClose.Text)
                                Exit Select
                            Case Keys.N
                                DoTicketItem(tbbNew.Text)
                                Exit Select
                            ' These keys are claimed and deliberately do nothing.
                            Case Keys.D, Keys.I, Keys.G, Keys.H, Keys.J, Keys.K, Keys.L, Keys.E, Keys.M
                        End Select
                    ElseIf e.Alt = True Then
                        Select Case e.KeyCode
                            Case Keys.H
                                ' Alt+H toggles the header block the same way a double-click does.
                                txtData_DoubleClick(Nothing, Nothing)
                        End Select
                    End If

            End Select
        Catch
        End Try
    End Sub

    Private Sub lstTimeSheet_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTimeSheet.DoubleClick
        Try
            If lstTimeSheet.SelectedItems.Count > 0 Then
                ' The selected item's Tag identifies the note to open.
                objFrmMain.OpenWindow_TimeSheet(Nothing, Nothing, TimeSheet_Type.Notes, lstTimeSheet.SelectedItems(0).Tag)
            End If
        Catch

        End Try
    End Sub
    Private Sub btnSaveInfo_Click(sender As Object, e As EventArgs) Handles btnSaveInfo.Click
        Try
            Dim mSQL As String = "Update informationbase set "
            ' The ID fields below add their own comma. These text fields pass "," to CheckString
            ' instead.
            mSQL &= "Title=" & CheckString(txtInfoTitle.Text, ",", True)
            mSQL &= "Author=" & CheckString(txtInfoAuthor.Text, ",", True)
            mSQL &= "Data=" & CheckString(txtInfoData.Text, ",", True)
            mSQL &= "Keywords=" & CheckString(txtInfoKeywords.Text, ",", True)
            mSQL &= "Category=" & GetIDFromCombo(cbxInfoCat) & ","
            mSQL &= "SubCategory=" & GetIDFromCombo(cbxInfoSCat) & ","
            mSQL &= "Importance=" & GetIDFromCombo(cbxInfoImportance) & ","
            If chkInfoArticle.Checked Then
                mSQL &= "Article=1,"
            Else
                mSQL &= "Article=0,"
            End If
            If chkInfoPublic.Checked Then
                mSQL &= "ClientLimited=0"
            Else
                ' Unchecking Public limits the article to the current client.
                mSQL &= "ClientLimited=" & m_ClientID
            End If
            ' The informationbase row is keyed by mTicketID.
            mSQL &= ",DateUpdated=NOW() Where ID=" & mTicketID
            objdb.Execute(mSQL)
            ' Stays disabled until txtInfoTitle_TextChanged sees the next edit.
            btnSaveInfo.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub txtInfoData_DoubleClick(sender As Object, e As EventArgs) Handles txtInfoData.DoubleClick
        Try
            Dim frmNew As New frmTextEdit("", Me.txtInfoData.Text, 0, Nothing, False)

            frmNew.ShowDialog(Me)
            ' The editor's text is copied back however the dialog was closed.
            Me.txtInfoData.Text = frmNew.Editor.Text
            frmNew.Dispose()
            frmNew = Nothing
        Catch
        End Try
    End Sub

    Private Sub txtInfoTitle_TextChanged(sender As Object, e As EventArgs) Handles txtInfoData.TextChanged, chkInfoArticle.CheckedChanged, chkInfoPublic.CheckedChanged, txtInfoTitle.TextChanged, txtInfoAuthor.TextChanged, txtInfoKeywords.TextChanged, cbxInfoCat.SelectedIndexChanged, cbxInfoImportance.SelectedIndexChanged, cbxInfoSCat.SelectedIndexChanged
        ' Any change in the information fields makes the article saveable again.
        btnSaveInfo.Enabled = True
    End Sub
    Private Sub chkPublish_Click(sender As Object, e As EventArgs) Handles chkPublish.Click
    End Sub

End Class
