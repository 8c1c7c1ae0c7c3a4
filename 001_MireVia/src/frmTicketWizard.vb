''' <summary>
''' A three-page wizard that collects a client, contact, optional computer, subject, priority and
''' body, then creates a ticket with a first item. Choosing a client reloads contacts, and choosing
''' a contact reloads computers, through the combo change events. btnNext checks each page before
''' moving on, and on the last page FinishTicket saves. One objdb connection serves every query,
''' setting and audit call until the Closing handler closes it. SavedTicket decides whether closing
''' is audited, and the "open_ticket_onsave" setting is restored on load and saved on click and on
''' close.
''' </summary>
Public Class frmTicketWizard
    Private objdb As New db

    Private tTip As ToolTip
    Private SavedTicket As Boolean

    Sub New(Optional ByVal PhoneNumber As String = "")
        InitializeComponent()
        ' ModCombos gets the form only after InitializeComponent has created its controls.
        ModCombos(Me)
    End Sub

    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
        End With
    End Sub

    Private Sub frmTicketWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadClients()
        LoadContacts()
        ' The stored setting string is converted implicitly to a CheckState, so the default "1"
        ' leaves the box checked when nothing is stored yet.
        chkOpenAfter.CheckState = objConfig.Prop("open_ticket_onsave", "1")

        ' New contacts need both permissions, so missing either one disables the button.
        ' FinishTicket checks the same pair before it offers to edit a contact.
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewContacts) Or Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateUpdateContacts) Then
            btnNewContact.Enabled = False
        End If

    End Sub

    Private Sub frmTicketWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' A wizard closed after a successful FinishTicket is not audited.
        If SavedTicket = False Then
            g_Audit.AuditAction("Closed Ticket Wizard Without Save", 19, 0, objdb, "")
        End If
        ' The setting is saved again here and the audit is written above, both through objdb, so
        ' they must run before objdb.Close.
        objConfig.SaveProp("open_ticket_onsave", CInt(chkOpenAfter.CheckState).ToString, objdb)
        objdb.Close()
        g_OpenWindows.Close(sender, e)
        SavedTicket = False
    End Sub

    Private Sub chkOpenAfter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenAfter.Click
        objConfig.SaveProp("open_ticket_onsave", CInt(chkOpenAfter.CheckState).ToString, objdb)
    End Sub

    ''' <summary>
    ''' Captions follow the tab index rather than the button that was pressed, so they also update
    ''' when a tab header is clicked directly.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tabMain.SelectedIndexChanged
        Try
            Dim tc As TabControl = sender
            Select Case tc.SelectedIndex
                Case 0
                    btnCancel.Text = "Cancel"
                    btnNext.Text = "Next"
                Case 1
                    btnCancel.Text = "Back"
                    btnNext.Text = "Next"
                Case 2
                    btnCancel.Text = "Back"
                    btnNext.Text = "Finish"
            End Select

            tc = Nothing
        Catch
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' On the first page Back acts as Cancel and closes the form. On the later pages it
            ' steps back one tab.
            Select Case tabMain.SelectedTab.Name
                Case "tp1"
                    Me.Close()
                Case "tp2"
                    tabMain.SelectedTab = tp1
                Case "tp3"
                    tabMain.SelectedTab = tp2
            End Select
        Catch
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Select Case tabMain.SelectedTab.Name
                Case "tp1"
                    ' Index 0 is the "Select Contact" placeholder, so a real contact must be
                    ' chosen. LoadTicketData clears the subject each time this step passes, so
                    ' going back to tp1 and forward again drops the typed subject.
                    If cbxContacts.SelectedIndex > 0 Then
                        LoadTicketData()
                        LoadPriority()
                        tabMain.SelectedTab = tp2
                    Else
                        MsgBox("A Contact Must be Selected. Please Create one if None Exist.", MsgBoxStyle.Information, _
                               "Select a Contact")
                    End If
                Case "tp2"
                    If String.IsNullOrEmpty(txtTicketSubject.Text) Then
                        MessageBox.Show("Subject field is required.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        DisplayData()
                        tabMain.SelectedTab = tp3
                    End If

                Case "tp3"
                    FinishTicket()
            End Select
        Catch ex As Exception
            ' Any error, including one from LoadPriority or FinishTicket, is shown here and the
            ' wizard stays on its current page.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnNewContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewContact.Click
        Try
            ' After the dialog closes the contact list is rebuilt and its selection goes back to
            ' the placeholder, so the new contact still has to be picked.
            Dim frmContact As New frmContacts(-1)
            frmContact.ShowDialog()
            LoadContacts()
        Catch
        End Try
    End Sub

    Private Sub btnNewClient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewClient.Click
        Try
            Dim frmClient As New frmClients(0)
            ' LoadClients resets the client combo to the placeholder afterwards, which in turn
            ' reloads contacts.
            frmClient.Tag = frmClients.GetNewClientNodeKey
            frmClient.ShowDialog()
            LoadClients()
        Catch
        End Try
    End Sub

    Private Sub LoadPriority()
        cbxPriority.Items.Clear()
        cbxPriority.Items.AddRange(objdb.GetValues("Select Name from ticketpriority order by Priority").ToArray)
        ' Needs at least 11 rows in ticketpriority. With fewer, this throws, and btnNext_Click
        ' shows the error and keeps the wizard on the first page.
        cbxPriority.SelectedIndex = 10 'Set to default priority
    End Sub

    Private Sub LoadTicketData()
        txtTicketSubject.Text = ""
        txtTicketSubject.SelectAll()
    End Sub

    Private Sub LoadContacts()
        cbxContacts.Items.Clear()
        ' Every combo item is display text, Chr(0), then the ID. The placeholder carries ID 0, and
        ' GetIDFromCombo receives the combo for the selected entry.
        cbxContacts.Items.Add("Select Contact" & Chr(0) & 0)
        Dim query As String
        ' With no client chosen, only contacts stored with ClientID 0 are listed.
        If cbxClients.SelectedIndex = 0 Then
            query = "select ContactId, Firstname, Lastname from contacts " & "where ClientID=" & 0 & " order by Lastname"
        Else
            query = "select ContactId, Firstname, Lastname from contacts " & "where ClientID=" & GetIDFromCombo(cbxClients) _
                    & " order by Lastname"
        End If
        Dim ds As DataSet = objdb.ExecuteDataTable(query)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each r As DataRow In ds.Tables(0).Rows
                    cbxContacts.Items.Add(r("Firstname").ToString & " " & r("Lastname").ToString & Chr(0) & _
                                          r("ContactId").ToString)
                Next
            End If
        End If
        ' Items.Clear left the index at -1, so this assignment raises SelectedIndexChanged and
        ' reloads the computer list.
        cbxContacts.SelectedIndex = 0
    End Sub

    Private Sub LoadClients()
        cbxClients.Items.Clear()
        cbxClients.Items.Add("No Client Selected" & Chr(0) & 0)
        cbxClients.Items.AddRange(objCache.ClientList.ToArray)
        cbxClients.SelectedIndex = 0

    End Sub

    Private Sub LoadComputers()
        cbxComputers.Items.Clear()
        cbxComputers.Items.Add("No Computer Selected" & Chr(0) & 0)
        Dim query As String
        Dim ds As DataSet
        Dim ReLoadFlag As Boolean = False

        query = ""

        ' With a contact chosen and chkLimit checked, only that contact's computers are listed.
        ' Otherwise, if a client is chosen, all of that client's computers are listed. For
        ' example, a contact with chkLimit unchecked and the third client selected gives that
        ' client's computers.
        If cbxContacts.SelectedIndex > 0 _
            AndAlso chkLimit.Checked = True Then
            query = "select Name, ComputerID from computers " & "where contactID = " & GetIDFromCombo(cbxContacts) _
                  & " order by Name"
        Else
            If cbxClients.SelectedIndex > 0 Then
                query = "select Name, ComputerID from computers " & "where clientid = " & GetIDFromCombo(cbxClients) _
                  & " order by Name"
            End If
        End If

        If query = "" Then
            ' With neither a contact nor a client chosen, only the placeholder is added. Exiting
            ' here skips the final selection, so the combo has no selection, and FinishTicket
            ' treats that as computer 0.
            Exit Sub
        Else
            ds = objdb.ExecuteDataTable(query)
        End If
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each r As DataRow In ds.Tables(0).Rows
                    cbxComputers.Items.Add(r("Name").ToString & Chr(0) & r("ComputerID").ToString)
                Next
            End If
        End If
        cbxComputers.SelectedIndex = 0
    End Sub

    Private Sub cbxContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbxContacts.SelectedIndexChanged
        LoadComputers()
    End Sub

    Private Sub cbxClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbxClients.SelectedIndexChanged
        LoadContacts()
    End Sub

    Private Sub DisplayData()
        Dim Message, txt As String
        Dim ContactID As Integer = 0

        Message = ""
        ContactID = 0

        ' The preview uses contact ID 0 when the placeholder is selected, the same rule
        ' FinishTicket applies.
        If cbxContacts.SelectedIndex > 0 Then
            ContactID = GetIDFromCombo(cbxContacts)
        Else
            ContactID = 0
        End If

        txt =
            objdb.GetValue("select email from contacts " & "where contactID = " & ContactID, "-9999").ToString
        Message = Message & "New Ticket for " & cbxContacts.Text & " [" & txt & "] " & vbNewLine
        Message = Message & "Regarding " & cbxClients.Text & "'s computer named " & cbxComputers.Text & vbNewLine & vbNewLine

        Message = Message & "The Priority Level has been set to " & cbxPriority.Text & vbNewLine & vbNewLine

        Message = Message & "[ Ticket Name ]" & vbNewLine
        ' The dash rule is four characters longer than the subject. A 7-character subject such as
        ' "Printer" gets 11 dashes above and below.
        Message = Message & New String("-"c, txtTicketSubject.Text.Length + 4) & vbNewLine
        Message = Message & txtTicketSubject.Text & vbNewLine
        Message = Message & New String("-"c, txtTicketSubject.Text.Length + 4) & vbNewLine & vbNewLine
        Message = Message & txtTicketBody.Text

        txtFin_TicketData.Text = Message
        ' The preview is read-only, and the saved ticket is built from the input controls, not
        ' from this text.
        txtFin_TicketData.ReadOnly = True
    End Sub

    Private Sub FinishTicket()
        Dim clientID, computerID, ticketID, userID, contactID As Integer
        Dim txt As String

        ' Each selection becomes its ID, with 0 standing for a placeholder or no selection.
        If cbxContacts.SelectedIndex > 0 Then
            contactID = GetIDFromCombo(cbxContacts)
        Else
            contactID = 0
        End If

        If cbxClients.SelectedIndex > 0 Then
            clientID = GetIDFromCombo(cbxClients)
        Else
            clientID = 0
        End If

        If cbxComputers.SelectedIndex > 0 Then
            computerID = GetIDFromCombo(cbxComputers)
        Else
            computerID = 0
        End If

        userID = g_Permissions.User.UserID
        txt =
            objdb.GetValue("select email from contacts " & "where contactID = " & contactID, "-9999").ToString

        ' Only an empty email text stops the save. The wizard stays on the Finish page, so the
        ' user presses Finish again after editing the contact.
        If txt = "" Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewContacts) And g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateUpdateContacts) Then
                MsgBox(
                    "Contact does not have an Email Address associated with the Name." & _
                    " Please Add an Email Address to this Contact", MsgBoxStyle.Information)
                ' The contact editor opens on the current contact so an email can be added. Exit
                ' Sub still follows, so nothing is saved in this pass.
                Dim frmCont As New frmContacts(contactID)
                frmCont.ShowDialog()
            Else
                MsgBox(
                    "Contact does not have an Email Address associated with the Name." & _
                    "  Please select a Contact with a valid Email Address.", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If

        ' Priority is passed as the position in the list sorted by the Priority column, not as a
        ' stored value. The default from LoadPriority is position 10.
        ticketID = CreateTicket(clientID, computerID, 0, txt, "", txtTicketSubject.Text, cbxPriority.SelectedIndex, objdb.Conn, 0, 0, 0, 0, 0)

        ' Only a positive ticket ID counts as success. Only then is the body saved as the first
        ' item and SavedTicket set, so Closing skips the audit.
        If ticketID > 0 Then
            CreateTicketItem(ticketID, 1, txtTicketBody.Text, "", userID, clientID, 0, objdb.Conn, Nothing, "", "", 1, "NOW()", True, 0)
            SavedTicket = True
            If chkOpenAfter.Checked Then
                objFrmMain.OpenWindow_Ticket(Me, EventArgs.Empty, ticketID)
            End If
        Else
            MsgBox("Error Creating Ticket", MsgBoxStyle.Exclamation)
        End If
        ' The form closes on failure as well. In that case SavedTicket is still False, so the
        ' close is audited.
        Me.Close()
    End Sub

    Private Sub chkLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLimit.Click
        Try
            ' Toggling chkLimit switches the list between the contact's computers and the client's
            ' computers.
            LoadComputers()
        Catch
        End Try
    End Sub

    Private Sub MEKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            ' F7 spell-checks the form when a checker exists, F8 closes it, F1 opens help for this
            ' form's name, and F12 runs Search. Errors from these keys are ignored.
            Select Case e.KeyCode
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.Close()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F12
                    Search(Me)
            End Select
        Catch
        End Try

    End Sub

End Class
