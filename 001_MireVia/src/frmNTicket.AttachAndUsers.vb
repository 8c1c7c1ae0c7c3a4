' Partial form code for the ticket window. It covers attachment actions, the timer button label,
' save-button enabling, and the user, contact, level, assignment and combine menus. For an
' attachment, SaveFileFromSql writes the stored blob to disk and LibWrap.ShellExecuteEX hands it
' to the shell. The "Edit" action also keeps a FileSystemWatcher per temp file, and SaveFile
' writes changes back using the ID prefix of the temp file name. Most input handlers share one
' gate: tsbSave is enabled only when m_Status is 1 to 4 and the user has manageTickets. Temp paths
' gather in mTempFiles and watchers in mFilewatchers.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports LibWrap
Imports EvvaLinCommon.PermissionsManager
Imports System.IO
#End Region

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets mTimerID to the current user's timer on this ticket and labels tsbTimer from it. A
    ''' missing row returns the "0" default, so the label shows "Start Timer". An exception zeroes
    ''' mTimerID and leaves the label as it was.
    ''' </summary>
    Private Sub FindTimer()

        Try
            'check if the ticket has a running timer and if so, change the option
            mTimerID = objdb.GetValue("Select TimerID from Timers Where TicketID=" & mTicketID & " AND Userid=" & g_Permissions.User.UserID, "0")
            If mTimerID > 0 Then
                ' A Running value of "0" means stopped. Any other value, including the "-9999"
                ' default when the timer row is gone, shows "Finish Timer".
                If objdb.GetValue("Select Running from Timers Where TimerID=" & mTimerID, "-9999") = "0" Then
                    tsbTimer.Text = "Start Timer"
                Else
                    tsbTimer.Text = "Finish Timer"
                End If
            Else
                tsbTimer.Text = "Start Timer"
            End If
        Catch
            mTimerID = 0
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the header block by moving it between Text and Tag. For example, "Body&lt;-Message
    ''' Headers-&gt;From: x" leaves Text "Body" and Tag "&lt;-Message Headers-&gt;From: x", and the
    ''' next double-click appends Tag back.
    ''' </summary>
    Private Sub txtData_DoubleClick(sender As System.Object, e As System.EventArgs)

        Try
            ' Changing Text raises txtData_TextChanged, which may enable save, so the earlier
            ' state is captured and a disabled button is disabled again afterwards.
            Dim saveStatus As Boolean = tsbSave.Enabled
            If (txtData.Tag IsNot Nothing) AndAlso CType(txtData.Tag, String).Length > 1 Then 'show the message headers again
                txtData.Text += CStr(txtData.Tag)
                ' Clearing Tag makes the Length > 1 test fail next time, so the following
                ' double-click hides the headers again.
                txtData.Tag = ""
            ElseIf txtData.Text.IndexOf("<-Message Headers->") > -1 Then 'hide the message headers
                txtData.Tag = txtData.Text.Substring(txtData.Text.IndexOf("<-Message Headers->"))
                txtData.Text = txtData.Text.Substring(0, txtData.Text.Length - CStr(txtData.Tag).Length)
            End If

            If saveStatus = False Then tsbSave.Enabled = False
        Catch
        End Try

    End Sub

    Private Sub txtDueDate_DropDown(sender As System.Object, e As System.EventArgs) Handles txtDueDate.DropDown
        ' Opening the calendar on a value earlier than m_StartDate jumps it to today instead.
        If txtDueDate.Value < m_StartDate Then txtDueDate.Value = Date.Now.Date
    End Sub

    Private Sub txtDueDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtDueDate.ValueChanged
        Try

            ' Same gate as the shared text handler: status strictly between 0 and 5 plus
            ' manageTickets permission.
            If m_Status > 0 And m_Status < 5 Then If g_Permissions.SystemAccess(UserPermissions.manageTickets) Then tsbSave.Enabled = True

            ' Dates before the start date are pinned to the day before it, and txtDueDateHidder is
            ' shown to cover the field.
            If txtDueDate.Value.Date >= m_StartDate.Date Then

                txtDueDateHidder.Visible = False

            Else

                txtDueDateHidder.Visible = True

                ' Setting Value raises ValueChanged again. This guard ends that loop. For example,
                ' with start on the 10th and the 5th picked, the value becomes the 9th, the
                ' handler reruns, and no further set happens.
                If txtDueDate.Value <> m_StartDate.AddDays(-1) Then txtDueDate.Value = m_StartDate.AddDays(-1)
            End If

        Catch ex As Exception
            LogEvent(String.Format("Error at txtDueDate_ValueChanged. Ex: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' One handler for most editable fields. Any change marks the ticket dirty under the status and
    ''' permission gate.
    ''' </summary>
    Private Sub txtEmail_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtInfoData.TextChanged, cbxInfoSCat.SelectedIndexChanged, cbxInfoCat.SelectedIndexChanged, txtInfoAuthor.TextChanged, txtInfoKeywords.TextChanged, txtInfoTitle.TextChanged, cbxProjects.TextChanged, cbxAsset.TextChanged, txtCCEmail.TextChanged, chkInfoArticle.CheckedChanged, chkInfoPublic.CheckedChanged, cbxInfoImportance.SelectedIndexChanged, cbxTimeStatus.TextChanged, cbxTimeStatus.SelectedIndexChanged, txtTimeDate.ValueChanged, txtTimeDesc.TextChanged, txtTimeMins.TextChanged, txtTimeHours.TextChanged, txtRequest.TextChanged, cbxTCategory.SelectedIndexChanged, cbxPriority.SelectedIndexChanged, txtEmail.TextChanged, txtSubject.TextChanged, cbxClients.TextChanged

        Try
            If m_Status > 0 And m_Status < 5 Then
                If g_Permissions.SystemAccess(UserPermissions.manageTickets) Then tsbSave.Enabled = True
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error at txtEmail_TextChanged. Ex: {0}", ex.Message))
        End Try
    End Sub

    Private Sub txtData_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtData.TextChanged

        Try
            ' The body text uses a different rule: managers, or the owner when m_Type is 1 or 3,
            ' still with manageTickets. m_Status is not checked here.
            If g_Permissions.User.Manager OrElse (m_OwnerID = g_Permissions.User.UserID AndAlso (m_Type = 1 OrElse m_Type = 3)) Then
                If g_Permissions.SystemAccess(UserPermissions.manageTickets) Then tsbSave.Enabled = True
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error at txtData_TextChanged. Ex: {0}", ex.Message))
        End Try

    End Sub

    Private Sub AttachMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem3.Click, MenuItem4.Click, MenuItem5.Click, MenuItem6.Click
        Try

            ' The label that opened the menu supplies the file name in Text and the TicketDataID
            ' in Tag.
            Dim m As MenuItem = CType(sender, MenuItem)
            Dim txt As Label = CType(m.GetContextMenu.SourceControl, Label)
            ' When lblAttach_Click calls this directly, the menu was never shown, so SourceControl
            ' gives Nothing and lblAttach is used.
            If txt Is Nothing Then txt = lblAttach
            Dim File As String = txt.Text

            ' Picks the target path by verb. "Save as" uses the user's choice. "Edit" uses
            ' %Temp%\<TicketDataID>_<name>, for example Tag 42 and "C:\a\report.doc" give
            ' "%Temp%\42_report.doc". SaveFile later parses the 42 back out. Other verbs use a
            ' plain %Temp% path.
            If m.Text = "Save as" Then
                SFD.FileName = File
                Dim d As DialogResult = SFD.ShowDialog(Me)
                If d = Windows.Forms.DialogResult.OK Then
                    File = SFD.FileName
                Else
                    Exit Sub
                End If
            ElseIf m.Text = "Edit" Then
                File = Environment.ExpandEnvironmentVariables("%Temp%" & "\" & CStr(txt.Tag) & "_" & Path.GetFileName(File))
            Else

                File = Environment.ExpandEnvironmentVariables("%Temp%" & "\" & Path.GetFileName(File))

            End If

            SaveFileFromSql(File, "Select Attachment,LENGTH(Attachment) from TicketData where TicketDataID=" & CStr(txt.Tag), Nothing)
            ' Stops when the query wrote nothing, so the shell is never asked to open a missing
            ' file.
            If Not System.IO.File.Exists(File) Then Exit Sub


            Dim info As New SHELLEXECUTEINFO
            ' The structure's own size must be in cbSize before it is passed to the API.
            info.cbSize = Marshal.SizeOf(info)
            info.nShow = 5
            info.lpFile = File

            Select Case m.Text
                Case "Properties" : info.lpVerb = "properties" : info.fMask = 12
                Case "Printto" : info.lpVerb = "print" : info.fMask = 12

                Case "Open" : info.lpVerb = "open"
                Case "Open with" : info.lpVerb = "openas" : info.nShow = 1
                Case "Save as"
                    ' The file is already written to the chosen path. It is not added to
                    ' mTempFiles because it belongs to the user.
                    Exit Sub
                Case "Edit"

                    ' Editing the same attachment again reuses its watcher.
                    Dim FW As FileSystemWatcher = Nothing
                    For Each w As FileSystemWatcher In mFilewatchers
                        If w.Filter = File.Substring(File.LastIndexOf("\") + 1) Then FW = w
                    Next
                    If FW Is Nothing Then
                        ' Watches only the temp folder, filtered to this one file name. Size or
                        ' write changes go to SaveFile and a delete goes to DeleteFile.
                        FW = New FileSystemWatcher(Environment.ExpandEnvironmentVariables("%temp%"))

                        AddHandler FW.Changed, AddressOf SaveFile
                        AddHandler FW.Deleted, AddressOf DeleteFile
                        FW.NotifyFilter = IO.NotifyFilters.Size Or IO.NotifyFilters.LastWrite
                        FW.IncludeSubdirectories = False
                        FW.Filter = File.Substring(File.LastIndexOf("\") + 1)
                        mFilewatchers.Add(FW)
                    End If
                    ' Re-enabled on every Edit because DeleteFile switches a reused watcher off.
                    FW.EnableRaisingEvents = True
                    info.lpVerb = "edit" : info.fMask = 13
                Case "Reply"
                    Dim str As String
                    Dim str2 As String
                    Dim f As frmTicketData


                    ' Replying is offered only for status 2 or 3. Otherwise the temp file is
                    ' written but nothing else happens.
                    If m_Status > 1 And m_Status < 4 Then

                        str = objdb.GetSQL("Select data from TicketData where TicketDataID=" & CStr(txt.Tag), "-9999")
                        ' Keeps the text before the header marker minus one more character. If the
                        ' stored data has no marker, the negative length throws and the outer
                        ' Catch ends the reply silently.
                        str2 = str.Substring(0, str.IndexOf("<-Message Headers->") - 1)

                        ' When mFullHeaders is set, str keeps the whole stored text, headers
                        ' included. Otherwise it is cut down to the new part of the message.
                        If Not mFullHeaders Then
                            If InStr(str2, "->") > 0 Then
                                ' InStr is 1-based, so one less gives the length before the
                                ' marker; for example "Hi->old" becomes "Hi".
                                str = str2.Substring(0, InStr(str2, "->") - 1)
                            Else
                                str = str2
                            End If
                        End If

                        ' Quotes the text by prefixing each line with "->". For example, "Hi" &
                        ' vbNewLine & "Bye" becomes two blank lines, "->Hi", "->Bye" and a final
                        ' line break. The sender Address is read twice, once for the title and
                        ' once as the reply recipient, and the attachment path goes with it.
                        f = New frmTicketData(vbNewLine & vbNewLine & "->" & str.Replace(vbNewLine, vbNewLine & "->") & vbNewLine, "Ticket #" & mTicketID & " - Reply to " & objdb.GetSQL("Select Address from TicketData where TicketDataID=" & CStr(txt.Tag), "-9999"), mTicketID, 2, g_Permissions.User.UserID, False, objdb.GetSQL("Select Address from TicketData where TicketDataID=" & CStr(txt.Tag), "-9999"), File, False, Nothing)

                        f.ShowDialog(Me)
                        mTempFiles.Add(File)
                    End If
                    Exit Sub
            End Select

            ' The shell result is ignored. The path is recorded in mTempFiles either way.
            If LibWrap.ShellExecuteEX(info) <> 0 Then
            End If
            mTempFiles.Add(File)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Raised by the watcher on a worker thread, since no SynchronizingObject is set. The ID is the
    ''' text before the first "_", for example "42_report.doc" gives 42. A name with no "_" makes
    ''' Substring throw.
    ''' </summary>
    Private Sub SaveFile(sender As Object, e As FileSystemEventArgs)
        Dim File As String = e.FullPath
        Dim Ticketdataid As Integer = CInt(e.Name.Substring(0, e.Name.IndexOf("_")))

        With modMain.objdbTik
            ' Writes through objdbTik's connection, not objdb.
            UpdateAttachment(File, Ticketdataid, .Conn)
        End With

    End Sub
    Private Sub DeleteFile(sender As Object, e As FileSystemEventArgs)

        Dim FW As FileSystemWatcher = CType(sender, FileSystemWatcher)

        ' The watcher stays in mFilewatchers, so a later Edit of the same file finds it and turns
        ' events back on.
        FW.EnableRaisingEvents = False

    End Sub

    Private Sub cbxUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxUsers.SelectedIndexChanged
        Try ' When the assigned is changed then change what could be the take button on toolstrip

            ' Only for saved tickets with no owner. Selecting index 0 relabels tsbTake to "Open"
            ' and any other user to "Assign".
            If mTicketID > 0 And m_OwnerID = 0 Then

                If CType(sender, ComboBox).SelectedIndex > 0 Then
                    tsbTake.Text = "Assign"
                Else
                    tsbTake.Text = "Open"
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub lstTicketData_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstTicketData.DoubleClick

        Dim F As frmTicketData

        If lstTicketData.SelectedItems.Count > 0 Then

            ' Detail windows are keyed by TicketDataID, so a second double-click brings the
            ' existing one forward.
            If g_OpenWindows.List.ContainsKey(lstTicketData.SelectedItems(0).Tag.ToString) Then
                BringFormToFront(CType(g_OpenWindows.List.Item(lstTicketData.SelectedItems(0).Tag.ToString), frmTicketData))
            Else
                Dim data As String = objdb.GetSQL("Select data from TicketData where TicketDataID=" & lstTicketData.SelectedItems(0).Tag.ToString, "-9999").Trim
                Dim file As String
                file = ""

                ' "<-Attachment->" is 14 characters, so +16 also skips the two characters after
                ' it. For example, "x<-Attachment->" & vbNewLine & "f.txt" yields "f.txt". The
                ' length test requires text to remain past that point.
                If data.IndexOf("<-Attachment->") > -1 AndAlso data.IndexOf("<-Attachment->") + 16 < Len(data) Then

                    file = data.Substring(data.IndexOf("<-Attachment->") + 16)
                    ' The file name ends at the next line break or at the end of the text.
                    If file.IndexOf(vbNewLine) > -1 Then file = file.Substring(0, file.IndexOf(vbNewLine))

                End If
                If data.IndexOf("<-Message Headers->") > -1 Then

                    ' Headers are dropped before the text is shown in the detail window.
                    data = data.Substring(0, data.IndexOf("<-Message Headers->"))

                End If

                F = New frmTicketData(data, "Ticket #" & mTicketID & " - Item #" & CInt(lstTicketData.SelectedItems(0).Tag), mTicketID, 2, CInt(lstTicketData.SelectedItems(0).Tag), False, lstTicketData.SelectedItems(0).SubItems(0).Text, file, True, Nothing)
                ' Registered before Show so the window is known to g_OpenWindows from the start.
                g_OpenWindows.List.Add(lstTicketData.SelectedItems(0).Tag.ToString, F)
                F.Show()
                SetupWindow(F, lstTicketData.SelectedItems(0).Tag.ToString, False, False, False)
            End If
        End If

    End Sub

    Private Sub lstTicketData_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTicketData.SelectedIndexChanged

        Try
            If lstTicketData.SelectedItems.Count > 0 Then
                ' With unsaved changes and the SaveWarning setting on, answering Yes saves through
                ' DoTicketItem and does not load the newly selected item.
                If tsbSave.Enabled Then
                    If CBool(objConfig.Windows.Item("SaveWarning")) Then
                        If MsgBox("Save Ticket Data?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            DoTicketItem("Save")
                        Else
                            LoadData(lstTicketData.SelectedItems(0).Tag)
                        End If
                    Else
                        LoadData(lstTicketData.SelectedItems(0).Tag)
                    End If
                Else
                    LoadData(lstTicketData.SelectedItems(0).Tag)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub lstTicketData_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstTicketData.ColumnClick, lstTimeSheet.ColumnClick

        Try

            ' Both list views share one column sorter.
            SetListViewSorter(sender, e)

        Catch
        End Try

    End Sub


    Private Sub btnAttach_Click(sender As System.Object, e As System.EventArgs) Handles btnAttach.Click
        Try

            Dim F As String = getFile("")

            If Not F = "" Then
                m_FileName = F
                lblAttach.Text = m_FileName
                ' The label now shows a local file, not a stored attachment, so its attachment
                ' menu is removed and lblAttach_Click does nothing.
                lblAttach.ContextMenu = Nothing
            End If

        Catch
        End Try
    End Sub

    Private Sub MenuItemUsersName_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim m As MenuItem = CType(sender, MenuItem)
            Dim sEmail As String
            ' The menu text carries the user ID after a Chr(0) separator, for example "Ann" &
            ' Chr(0) & "17" gives 17.
            Dim iUserid As Integer = CInt(m.Text.Substring(m.Text.IndexOf(Chr(0)) + 1))

            sEmail = objdb.GetValue("Select Email From users where userid=" & iUserid, "-9999")

            If m.GetContextMenu.SourceControl.Name = "txtCCEmail" Then
                ' A substring test, so an address already contained in a longer one counts as
                ' present and is not added. Otherwise the address is appended, with "; " when the
                ' field has text.
                If txtCCEmail.Text.IndexOf(sEmail) = -1 Then
                    If txtCCEmail.Text.Length > 0 Then txtCCEmail.Text += "; "
                    txtCCEmail.Text += sEmail
                    Exit Sub
                End If
            Else
                ' For the main address field, the address replaces the contents instead of
                ' appending.
                txtEmail.Text = sEmail
            End If
        Catch

        End Try
    End Sub

    Private Sub MenuItemLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim m As MenuItem = CType(sender, MenuItem)
            Dim S As String
            If MsgBox("Change the Level of this Ticket", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The level is everything from the first space onward, for example "Level 3" gives
                ' " 3", which goes straight into the UPDATE.
                S = m.Text.Substring(m.Text.IndexOf(" "))
                objdb.Execute("Update Tickets set Level=" & S & " Where TicketID=" & mTicketID)

            End If

            ' Runs even when the user declines, so the form always refreshes.
            DisplayData()

        Catch

        End Try
    End Sub

    Private Sub MenuItemContact_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim m As MenuItem = CType(sender, MenuItem)
            Dim sEmail As String
            ' Same Chr(0) ID encoding as the users menu, but the ID is looked up in Contacts.
            Dim iContactID As Integer = CInt(m.Text.Substring(m.Text.IndexOf(Chr(0)) + 1))
            sEmail = objdb.GetValue("Select Email From Contacts where ContactID=" & iContactID, "-9999")

            If m.GetContextMenu.SourceControl.Name = "txtCCEmail" Then

                If txtCCEmail.Text.IndexOf(sEmail) = -1 Then
                    If txtCCEmail.Text.Length > 0 Then txtCCEmail.Text += "; "
                    txtCCEmail.Text += sEmail
                    Exit Sub
                End If

            Else

                txtEmail.Text = sEmail

            End If
        Catch

        End Try
    End Sub

    Private Sub MenuItemUsers_Click(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsbTake.DropDownItemClicked
        Try

            If MsgBox("Assign Ticket #" & mTicketID & "?", MsgBoxStyle.YesNo, "Assign Ticket?") = MsgBoxResult.Yes Then

                Dim id, newId As Integer

                ' Drop-down items use the same Chr(0) encoding for the new owner's user ID.
                newId = CInt(e.ClickedItem.Text.Substring(e.ClickedItem.Text.IndexOf(Chr(0)) + 1))

                ' Records the change as a ticket item whose text names the new owner, the
                ' configured user and the previous owner. The returned item ID is then passed to
                ' the audit entry.
                id = CreateTicketItem(mTicketID, 4, getUserName(newId) & " by " & objConfig.Username & " previous owner " & getUserName(m_OwnerID), "", newId, m_ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)

                g_Audit.AuditAction(mTicketID.ToString, 6, id, objdb, "")

                DisplayData()

            End If
        Catch

        End Try
    End Sub

    Private Sub Label4_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Label4.DoubleClick

        Try

            ' Opens the client window only when the combo yields an ID above 0.
            Dim i As Integer = GetIDFromCombo(cbxClients)

            If i > 0 Then
                objFrmMain.OpenWindow_Clients(sender, e, i)
            End If
        Catch
        End Try

    End Sub

    Private Sub Label5_Click(sender As System.Object, e As System.EventArgs) Handles Label5.DoubleClick

        Try

            ' Same pattern for the asset combo and the computer window.
            Dim i As Integer = GetIDFromCombo(cbxAsset)

            If i > 0 Then
                objFrmMain.OpenWindow_Computer(sender, e, i)
            End If

        Catch
        End Try

    End Sub

    Private Sub lblAttach_Click(sender As Object, e As EventArgs) Handles lblAttach.Click

        Try
            If lblAttach.ContextMenu IsNot Nothing Then
                ' A plain click acts as if the first context menu item was chosen.
                AttachMenu_Click(lblAttach.ContextMenu.MenuItems(0), e)
            End If
        Catch
        End Try

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Try
            Dim strID As String = InputBox("Ticket # to combine this ticket with?", "Ticket #", "", " "c, Nothing)

            ' The ticket exists only if the query returns the same text that was typed, since
            ' "-9999" is the no-row default.
            If IsNumeric(strID) And strID.Length > 0 Then
                If objdb.GetValue("Select TicketID from Tickets where TicketID=" & strID, "-9999") = strID Then
                    If MsgBox("Combine Ticket #" & mTicketID & " into Ticket #" & strID & "?", MsgBoxStyle.YesNo, "Combine") = MsgBoxResult.Yes Then
                        ' Moves data items, projects and timeslips to the target before closing
                        ' this ticket out.
                        objdb.Execute("Update TicketData Set TicketID=" & strID & " Where TicketID =" & mTicketID & ";")
                        objdb.Execute("Update Projects Set TicketID=" & strID & " Where TicketID =" & mTicketID & ";")
                        objdb.Execute("Update Timeslips Set TicketID=" & strID & " Where TicketID =" & mTicketID & ";")
                        ' Status 6 and a "Combined into" subject mark the ticket. The ticketid<>
                        ' clause keeps a ticket combined into itself from being marked.
                        objdb.Execute("Update Tickets Set Status=6,Subject='Combined into Ticket #" & strID & "' where TicketID =" & mTicketID & " and ticketid<>" & strID & ";")
                        g_Audit.AuditAction(strID, 10, mTicketID, objdb, "")

                        Me.Close()
                    End If
                Else
                    MsgBox("Ticket #" & strID & " does not exist.", MsgBoxStyle.Information)
                End If
            End If

        Catch

        End Try
    End Sub

    Private Sub KeepNumeric(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHours.KeyPress, txtMins.KeyPress
        Try
            ' Only digits and control keys such as Backspace get through. Any other keystroke is
            ' swallowed.
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
        Catch
        End Try
    End Sub

    Private Sub MenuItem14_Click_1(sender As Object, e As EventArgs) Handles MenuItem14.Click
        Try
            ' Opens the owner's calendar by e-mail, read through objdbCMD.
            OpenCalendar(objdbCMD.GetValue("Select Email From Users Where UserID=" & m_OwnerID, "-9999"))
        Catch

        End Try

    End Sub

    Private Sub MenuItem15_Click(sender As Object, e As EventArgs) Handles MenuItem15.Click
        Try
            If m_OwnerID > 0 Then
                ' Only a free slot is reported. When the owner is busy, or there is no owner, no
                ' message appears.
                If IsUserFree(objdb.GetSQL("Select Email From Users Where Userid=" & m_OwnerID, "-9999"), dtApointment.Value.Date, cbxAptTime.Text) Then
                    MsgBox("User is Free", MsgBoxStyle.Information)
                End If
            End If
        Catch

        End Try
    End Sub

End Class
