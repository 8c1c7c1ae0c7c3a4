' Handles the ticket form's Save and Close buttons, its item menu entries, ticket combining, task
' export and the asset type switch. SaveOrClose first checks permission and handles Close, then
' sends new or unassigned tickets to DoTicketItem. Otherwise it writes the active tab's edits to
' the database with SQL built by concatenation, then raises TicketSaved. State is shared through
' mTicketID, TabControl1.Tag as the active TabPage, and tsbSave.Enabled, which marks unsaved
' edits. The menu handlers pass their own caption text to DoTicketItem as the action name.
Imports MySql.Data.MySqlClient
Imports EvvaLinCommon

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form


#Region "Saving or closing the ticket"

    ''' <summary>
    ''' buttonText is matched against "Save" and "Close" in this method; any other value reaches
    ''' DoTicketItem only through the final Else branch.
    ''' </summary>
    Private Sub SaveOrClose(ByVal buttonText As String)
        ' Deny or restrict access
        If Not modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketsAccessTakeTickets) AndAlso Me.mTicketID > 0 AndAlso buttonText = "Save" Then
            ' Only saving an existing ticket is blocked here; Close and the first save of a new
            ' ticket (mTicketID 0) still pass.
            MessageBox.Show("Permission Denied.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' With unsaved edits, SaveWarning on and the answer Yes, execution falls through to the
        ' save branches below with buttonText still "Close"; with SaveWarning off it falls through
        ' the same way without asking.
        If Me.tsbSave.Enabled AndAlso buttonText = "Close" Then
            If modMain.objConfig.Windows("SaveWarning") Then
                If MsgBox("Save Ticket Data?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Me.Close()
                    Exit Sub
                End If
            End If
        ElseIf buttonText = "Close" Then
            ' Nothing is pending, so the form closes without touching the database.
            Me.Close()
            Exit Sub
        End If


        ' mTicketID 0 means the ticket is not stored yet; without this permission a new ticket
        ' skips this path, and the Ticket Data branch below then does nothing because of its
        ' mTicketID > 0 guard.
        If Me.mTicketID = 0 AndAlso modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketsAccessToolbarTakeTicket) Then
            Me.DoTicketItem("Save")
            Me.DisplayData()
            Exit Sub
        End If

        ' Both conditions are always evaluated because And does not short-circuit; the Assign
        ' caption on the Take button together with no owner routes the save into an assignment.
        If Me.m_OwnerID = 0 And Me.tsbTake.Text = "Assign" Then
            Me.DoTicketItem("Assign")
            Me.DisplayData()
            Exit Sub
        End If

        'Save any changes here
        If CType(Me.TabControl1.Tag, TabPage).Text = "Ticket Data" Then
            ' TabControl1.Tag must hold a TabPage here, since its Text chooses which record gets
            ' saved.
            If Me.mTicketID > 0 Then
                Dim sSQL As String, sClientID As String
                ' Every column fragment ends in a comma except CCEmail, which is last before the
                ' WHERE clause.
                sSQL = "Update Tickets set "
                ' Priority is stored as the combo's SelectedIndex, so the order of the list items
                ' is the stored value.
                sSQL = sSQL & "Priority=" & Me.cbxPriority.SelectedIndex & ","
                sClientID = CStr(modUtil.GetIDFromCombo(Me.cbxClients))
                sSQL = sSQL & "ClientID=" & sClientID & ","
                ' cbxClients.Tag holds the client ID loaded with the ticket; when the client
                ' changes, only unbilled time slips follow it, and billed ones keep the old
                ' client.
                If sClientID <> CStr(Me.cbxClients.Tag) And sClientID <> "" Then
                    'Update the timeslips
                    Me.objdb.Execute("Update TimeSlips Set ClientID=" & sClientID & " Where billed=0 and TicketID=" & Me.mTicketID)
                End If
                ' Negative combo IDs denote network devices, so -42 writes DeviceID=42; otherwise
                ' ComputerID is written and the other column keeps its old value.
                If modUtil.GetIDFromCombo(Me.cbxAsset) < 0 Then
                    sSQL = sSQL & "DeviceID=" & (-1 * modUtil.GetIDFromCombo(Me.cbxAsset)) & ","
                Else
                    sSQL = sSQL & "ComputerID=" & modUtil.GetIDFromCombo(Me.cbxAsset) & ","
                End If
                sSQL = sSQL & "Category=" & modUtil.GetIDFromCombo(Me.cbxTCategory) & ","
                sSQL = sSQL & "ProjectID=" & modUtil.GetIDFromCombo(Me.cbxProjects) & ","
                sSQL = sSQL & "DueDate='" & Me.txtDueDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                sSQL = sSQL & "Subject='" & modDBaseHelper.CheckString(Me.txtSubject.Text, "", True) & "',"
                sSQL = sSQL & "RequestorEmail='" & modDBaseHelper.CheckString(Me.txtEmail.Text, "", True) & "',"
                sSQL = sSQL & "CCEmail='" & modDBaseHelper.CheckString(Me.txtCCEmail.Text, "", True) & "' "

                sSQL = sSQL & " where TicketID=" & Me.mTicketID
                Me.objdb.Execute(sSQL)
                'Update the ticket request
                modTicket.UpdateTicketRequestData(Me.mTicketID, Me.objdb.Conn, Me.txtRequest.Text & Me.txtRequest.Tag.ToString)

                'Plug-ins
                Try
                    ' One Try surrounds the whole loop, so an exception from one plugin skips the
                    ' remaining plugins; the ticket update above is already committed and the
                    ' error is only logged.
                    For Each oPlugIn As EvvaLin.Interfaces.ITicket In modMain.objPlugin.TicketPlugin
                        Me.Cursor = Cursors.WaitCursor
                        oPlugIn.UpdateTicket(modMain.objPlugin.GetTicketInfo(Me.mTicketID), 0, "", "", 0)
                        Me.Cursor = Cursors.Default
                    Next
                Catch ex As Exception
                    modUtil.LogEvent("Exception doing plugin update ticket: " & ex.Message)
                End Try

                ' Clearing the Save button marks the edits as saved, so a later Close takes the
                ' direct close path without a prompt.
                Me.tsbSave.Enabled = False
                'Displaydata
                Me.DisplayData()
            End If
        ElseIf CType(Me.TabControl1.Tag, TabPage).Text = "Information Base" Then
            Dim sSQL As String
            sSQL = "Update informationbase set "
            ' No comma is added by the concatenation in these four lines, so the separator before
            ' the next column comes from CheckString's second argument.
            sSQL = sSQL & "Title=" & modDBaseHelper.CheckString(Me.txtInfoTitle.Text, ",", True)
            sSQL = sSQL & "Author=" & modDBaseHelper.CheckString(Me.txtInfoAuthor.Text, ",", True)
            sSQL = sSQL & "Data=" & modDBaseHelper.CheckString(Me.txtInfoData.Text, ",", True)
            sSQL = sSQL & "Keywords=" & modDBaseHelper.CheckString(Me.txtInfoKeywords.Text, ",", True)

            sSQL = sSQL & "Category=" & modUtil.GetIDFromCombo(Me.cbxInfoCat) & ","
            sSQL = sSQL & "SubCategory=" & modUtil.GetIDFromCombo(Me.cbxInfoSCat) & ","
            ' Importance is one-based: the first list entry stores 1.
            sSQL = sSQL & "Importance=" & (Me.cbxInfoImportance.SelectedIndex + 1) & ","
            If Me.chkInfoArticle.Checked Then
                sSQL = sSQL & "Article=1,"
            Else
                sSQL = sSQL & "Article=0,"
            End If
            ' A public article stores ClientLimited=0; otherwise the article is limited to the
            ' ticket's client.
            If Me.chkInfoPublic.Checked Then
                sSQL = sSQL & "ClientLimited=0"
            Else
                sSQL = sSQL & "ClientLimited=" & Me.m_ClientID
            End If
            ' On this tab mTicketID is used as the informationbase row ID.
            sSQL = sSQL & ",DateUpdated=NOW() Where ID=" & Me.mTicketID
            Me.objdb.Execute(sSQL)

            Me.tsbSave.Enabled = False

            Me.DisplayData()

        ElseIf CType(Me.TabControl1.Tag, TabPage).Text = "Work Time" Then
            ' txtTimeDesc.Tag holds the TimeSlipID being edited; a value above 0 updates that
            ' slip, otherwise a new slip is created with total minutes, so hours "2" and mins "15"
            ' give 2*60+15 = 135.
            If CInt(Me.txtTimeDesc.Tag) > 0 Then
                'We are updating
                Dim sSQL As String
                sSQL = "Update TimeSlips Set "
                ' Empty or non-numeric text counts as 0; numeric text is rounded by CInt, so "1.5"
                ' becomes 2.
                sSQL = sSQL & "Hours=" & CInt(IIf(Me.txtTimeHours.Text.Length = 0, 0, IIf(IsNumeric(Me.txtTimeHours.Text), Me.txtTimeHours.Text, 0))) & ","
                sSQL = sSQL & "TicketID=" & Me.mTicketID & ","
                sSQL = sSQL & "Mins=" & CInt(IIf(Me.txtTimeMins.Text.Length = 0, 0, IIf(IsNumeric(Me.txtTimeMins.Text), Me.txtTimeMins.Text, 0))) & ","
                sSQL = sSQL & "Category=" & modUtil.GetIDFromCombo(Me.cbxTimeStatus) & ","
                sSQL = sSQL & "Date='" & Me.txtTimeDate.Value.ToString("yyyy-MM-dd HH:mm:ss") & "',"
                sSQL = sSQL & "Description=" & modDBaseHelper.CheckString(Me.txtTimeDesc.Text, " ", True)
                sSQL = sSQL & " Where TimeSlipID=" & CStr(Me.txtTimeDesc.Tag) & ";"
                Me.objdb.Execute(sSQL)
            Else
                'We are adding a new entry
                modTicket.CreateTicketItem(Me.mTicketID, 9, Me.txtTimeDesc.Text, "", modMain.g_Permissions.User.UserID, m_ClientID, CInt(IIf(Me.txtTimeHours.Text.Length = 0, 0, IIf(IsNumeric(Me.txtTimeHours.Text), Me.txtTimeHours.Text, 0))) * 60 + CInt(IIf(Me.txtTimeMins.Text.Length = 0, 0, IIf(IsNumeric(Me.txtTimeMins.Text), Me.txtTimeMins.Text, 0))), Me.objdb.Conn, Nothing, "", "", modUtil.GetIDFromCombo(Me.cbxTimeStatus), modDBaseHelper.CheckString(Me.txtTimeDate.Value.ToString("yyyy-MM-dd HH:mm:ss"), " ", True), True, modUtil.GetIDFromCombo(Me.cbxProjects))
            End If

            ' The entry fields are cleared and the list reloaded so the next save starts a new
            ' slip.
            Me.ClearWorkTime()
            Me.FillWorkTime()
        Else
            ' Tabs other than the three above leave the action to DoTicketItem, using the button
            ' text as the action name.
            Me.DoTicketItem(buttonText)
        End If

        ' Fire an event when the ticket is saved/closed
        ' An autorefresh on the ticket utility can be initiated using this instead of a static refresh period
        RaiseEvent TicketSaved(Me.mTicketID, Nothing)
    End Sub
#End Region




    'Toolstrip Functions
    Private Sub WorkItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkItemToolStripMenuItem.Click
        ' Each menu handler passes its caption as the action name, so changing a caption changes
        ' what DoTicketItem receives.
        Me.DoTicketItem(WorkItemToolStripMenuItem.Text)
    End Sub

    Private Sub EquipmentTakenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EquipmentTakenToolStripMenuItem.Click
        Me.DoTicketItem(EquipmentTakenToolStripMenuItem.Text)
    End Sub

    Private Sub AppointmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AppointmentToolStripMenuItem.Click
        Me.DoTicketItem(AppointmentToolStripMenuItem.Text)
    End Sub

    Private Sub EquipmentReturnedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EquipmentReturnedToolStripMenuItem.Click
        Me.DoTicketItem(EquipmentReturnedToolStripMenuItem.Text)
    End Sub

    Private Sub PartsOrderRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartsOrderRequestToolStripMenuItem.Click
        Me.DoTicketItem(PartsOrderRequestToolStripMenuItem.Text)
    End Sub

    Private Sub QuoteRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuoteRequestToolStripMenuItem.Click
        Me.DoTicketItem(QuoteRequestToolStripMenuItem.Text)
    End Sub

    Private Sub CombineTicketToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CombineTicketToolStripMenuItem.Click
        'Move all items from this ticket to the other ticket.
        Try
            Dim sTicketID As String = modMainHelper.InputBox("Ticket # to combine this ticket with?", "Ticket #", "", " "c, Nothing)
            ' Blank or non-numeric input ends the combine silently.
            If IsNumeric(sTicketID) And sTicketID.Length > 0 Then
                'Validate this tickeT#
                If Me.objdb.GetValue("Select TicketID from Tickets where TicketID=" & sTicketID, CStr(-9999)) = sTicketID Then
                    'This is OK
                    If MsgBox("Combine Ticket #" & Me.mTicketID & " into Ticket #" & sTicketID & "?", MsgBoxStyle.YesNo, "Combine") = MsgBoxResult.Yes Then
                        'Lets move the Information base items
                        Me.objdb.Execute("Update TicketData Set TicketID=" & sTicketID & " Where TicketID =" & Me.mTicketID & ";")
                        ' Each statement runs on its own, so a failure partway leaves earlier
                        ' moves in place. The Catch then ends the combine and reports the error.
                        Me.objdb.Execute("Update Projects Set TicketID=" & sTicketID & " Where TicketID =" & Me.mTicketID & ";")
                        ' Time slips move with the ticket whether billed or not, unlike the client
                        ' change in SaveOrClose.
                        Me.objdb.Execute("Update Timeslips Set TicketID=" & sTicketID & " Where TicketID =" & Me.mTicketID & ";")
                        ' The ticketid<> guard keeps a ticket combined into itself from being
                        ' marked; the earlier moves are no-ops in that case.
                        Me.objdb.Execute("Update Tickets Set Status=6,Subject='Combined into Ticket #" & sTicketID & "' where TicketID =" & Me.mTicketID & " and ticketid<>" & sTicketID & ";")
                        ' The audit entry is filed under the target ticket, with this ticket's ID
                        ' passed as the third argument.
                        modMain.g_Audit.AuditAction(sTicketID, AuditItems.ActionTypes.TICKET_COMBINE, Me.mTicketID, Me.objdb, "")
                        ' The form closes because this ticket's items now belong to the other
                        ' ticket.
                        Me.Close()
                    End If

                Else
                    ' Reached when the lookup returns its -9999 default or an ID whose text
                    ' differs from the typed text.
                    MsgBox("Ticket #" & sTicketID & " does not exist.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            modUtil.LogEvent("Exception combining tickets: " & ex.Message)
            MsgBox("Error combining tickets: " & ex.Message, MsgBoxStyle.Critical, "Combine")
        End Try
    End Sub

    Private Sub OutlookTaskToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutlookTaskToolStripMenuItem.Click
        'Lets create an outlook task for this ticket.
        If Me.txtDueDateHidder.Visible Then
            ' A visible due-date hider means no due date, so the task gets DateTime(1,1,1) and the
            ' subject text; otherwise it gets the ticket number and the due date.
            modOutlook.CreateCustomTaskItem("Ticket: " & Me.txtSubject.Text, New DateTime(1, 1, 1), modTicket.ReadingView(Me.mTicketID, Me.objdb.Conn, False, Nothing, False))
        Else
            modOutlook.CreateCustomTaskItem("Ticket: " & Me.mTicketID, Me.txtDueDate.Value, modTicket.ReadingView(Me.mTicketID, Me.objdb.Conn, False, Nothing, False))
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of computerRadioButton, including when it is cleared, so both asset
    ''' lists are loaded from this one handler.
    ''' </summary>
    Private Sub computerRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles computerRadioButton.CheckedChanged
        cbxAsset.Items.Clear()
        If computerRadioButton.Checked Then
            cbxAsset.Items.AddRange(assetListComputers.ToArray())
        ElseIf netDeviceRadioButton.Checked Then
            cbxAsset.Items.AddRange(assetListNetworkDevices.ToArray())
        End If

        ' Selecting the first item gives GetIDFromCombo a value to read; an empty list leaves no
        ' selection.
        If cbxAsset.Items.Count > 0 Then
            cbxAsset.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Matches the two arguments SaveOrClose passes when raising TicketSaved: the ticket ID as
    ''' sender and Nothing as e.
    ''' </summary>
    Public Delegate Sub TicketSavedEventHandler(sender As Object, e As EventArgs)

End Class
