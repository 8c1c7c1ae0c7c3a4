' Lets the user view or edit a timer, choosing the ticket and time category it applies to. The
' constructor fills the ticket list from the database and loads the category tooltips. For an
' existing timer, it reads that timer's row to set the times, minutes, notes and selected ticket.
' The buttons only validate input and set DialogResult: OK for the first button and Yes for Save,
' so the caller acts on the result. One handler keeps the minutes box in step with both time
' pickers, and closing the form disposes the tooltip and drops the tooltip list.
Imports System.Threading.Thread

Public Class frmTimerDialog

    Dim m_TimerID As Integer
    Dim mtip As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' One tooltip text per time category, looked up by the category combo's selected index, so its
    ''' order and count must match that combo's items.
    ''' </summary>
    Private TimeTips As ArrayList

    Public Sub New(TimerID As Integer)

        MyBase.New()

        m_TimerID = TimerID

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim objdb As db = objdbfrm

        ' A new timer gets a placeholder at index 0, and the OK and Save checks reject index 0
        ' only while m_TimerID is 0.
        If TimerID = 0 Then
            cbxTicket.Items.Add("Select Ticket")
        End If

        ' GetAsyncKeyState is negative while the key is down. Holding Shift as the dialog opens
        ' lists every Status 2 ticket instead of only the user's own tickets and those in projects
        ' matched by ClientWhere.
        If GetAsyncKeyState(Keys.ShiftKey) < 0 Then
            ' Each item is "Client - #id subject", then a null character, then the id again. The
            ' lookup further down rebuilds this exact string, null and trailing id included, to
            ' find an item.
            cbxTicket.Items.AddRange(objdb.GetValues("Select Convert(CONCAT(Clients.Name ,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID Where (Tickets.Status=2) and not Tickets.Subject Like 'Combined%' and Tickets.ClientID>0 and tickets.Subject<>'' ORDER by Clients.Name ,Tickets.TicketID").ToArray)
        Else
            cbxTicket.Items.AddRange(objdb.GetValues("Select Convert(CONCAT(Clients.Name ,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID Where (Tickets.Status=2) and not Tickets.Subject Like 'Combined%' and Tickets.ClientID>0 and tickets.Subject<>'' and (tickets.UserID=" & g_Permissions.User.UserID & " or Tickets.TicketID in (Select TicketID From Tickets Where ProjectID IN (Select ProjectID From Projects" & modDBaseHelper.ClientWhere("WHERE", False, "Projects", False) & " ))) ORDER by Clients.Name ,Tickets.TicketID").ToArray)
        End If



        TimeTips = objdb.GetValues("Select IFNULL(Extra1,Name) from TimeCategory where name not like '' order by Name")

        cbxTimeCategory.Items.AddRange(objCache.TimeCategorylist.ToArray)

        ' Setting index 0 throws when a list is empty; the empty Catch leaves that combo without a
        ' selection.
        Try
            cbxTicket.SelectedIndex = 0
            cbxTimeCategory.SelectedIndex = 0
        Catch
        End Try

        ' Both pickers start at the current time, so the ValueChanged handler shows 0 minutes for
        ' a new timer.
        dtpStartTime.Value = Now
        dtpEndTime.Value = Now

        If TimerID > 0 Then
            Text = "Timer #" & m_TimerID

            ' Later code reads this row by position: 0 Minutes, 1 TicketID, 2 Subject, 3 Notes, 4
            ' StartTime, 5 Running, 7 ClientID.
            Dim data As DataSet = objdb.ExecuteDataTable("Select Minutes,timers.TicketID,tickets.Subject,Notes,StartTime,Running,TimerStart,Tickets.ClientID from Timers,Tickets where Timers.TicketID=Tickets.TicketID and  TimerID=" & TimerID)

            If data IsNot Nothing = True AndAlso data.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In data.Tables(0).Rows
                    If row.IsNull(4) = False Then
                        dtpStartTime.Value = row.Item(4)
                        dtpWorkDate.Value = row.Item(4)
                    End If

                    ' A running timer hides OK and locks the minutes and pickers. Its minutes are
                    ' computed live as stored Minutes plus elapsed seconds since TimerStart
                    ' divided by 60; for example, 30 stored and 900 seconds elapsed give 45. The
                    ' query falls back to "-9999" when it returns nothing.
                    If CInt(row.Item(5)) = 1 Then
                        btnOK.Visible = False
                        Text = Text & " - Running"
                        txtMinutes.ReadOnly = True
                        dtpStartTime.Enabled = False
                        dtpEndTime.Enabled = False

                        txtMinutes.Text = objdb.GetValue("Select `Minutes` + (TIME_TO_SEC(TIMEDIFF(NOW(), `TimerStart`)) / 60) from Timers  WHERE `Running` = 1 AND `TimerID` = " & TimerID, "-9999")
                        ' Setting the end picker fires the shared ValueChanged handler, which
                        ' recomputes minutes from the two pickers.
                        dtpEndTime.Value = dtpStartTime.Value.AddMinutes(CInt(txtMinutes.Text))
                    Else
                        ' A stopped timer ends at start plus stored minutes; for example, a 09:00
                        ' start with 90 minutes gives 10:30.
                        dtpEndTime.Value = CDate(row.Item(4)).AddMinutes(CInt(row.Item(0)))
                        txtMinutes.Text = row.Item(0).ToString
                    End If

                    Try
                        ' If the timer's ticket is missing from the filtered list, such as another
                        ' user's ticket or one not at Status 2, that single ticket is fetched and
                        ' appended, then selected. If it still can't be found, index 0 is used.
                        If cbxTicket.Items.Contains(getClientName(row.Item(7), "Not Selected") & " - #" & row.Item(1).ToString & " " & row.Item(2).ToString & vbNullChar & row.Item(1).ToString) Then
                            cbxTicket.SelectedIndex = cbxTicket.Items.IndexOf(getClientName(row.Item(7), "Not Selected") & " - #" & row.Item(1).ToString & " " & row.Item(2).ToString & vbNullChar & row.Item(1).ToString)
                        Else
                            cbxTicket.Items.AddRange(objdb.GetValues("Select Convert(CONCAT(Clients.Name ,' - #',Tickets.TicketID,' ',Tickets.Subject,CHAR(0),Tickets.TicketID) using utf8) From Tickets Join Clients on Clients.ClientID=Tickets.ClientID Where Tickets.TicketID=" & row.Item(1).ToString).ToArray)

                            If cbxTicket.Items.Contains(getClientName(row.Item(7), "Not Selected") & " - #" & row.Item(1).ToString & " " & row.Item(2).ToString & vbNullChar & row.Item(1).ToString) Then
                                cbxTicket.SelectedIndex = cbxTicket.Items.IndexOf(getClientName(row.Item(7), "Not Selected") & " - #" & row.Item(1).ToString & " " & row.Item(2).ToString & vbNullChar & row.Item(1).ToString)
                            Else
                                cbxTicket.SelectedIndex = 0
                            End If
                        End If
                    Catch ex As Exception
                        cbxTimeCategory.SelectedIndex = 0
                    End Try

                    If row.IsNull(3) Then
                        txtNotes.Text = ""
                    Else
                        txtNotes.Text = row.Item(3).ToString
                    End If
                Next
            End If
        End If

        mtip.RemoveAll()

        mtip.SetToolTip(cbxTicket, "Select Ticket to apply this timer to.")
        mtip.SetToolTip(txtMinutes, "Manually add or remove minutes from this slip.")
        mtip.SetToolTip(txtNotes, "Record the information that will be used to enter a timeslip and ticket item.")
        mtip.SetToolTip(chkLocation, "If starting or saving timer, sets tech's location to 'OUT At Client'. If finishing timer, sets location 'IN'")

        modUtil.ModCombos(Me)
        objdb = Nothing

    End Sub

    Private Sub frmTimerDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        m_TimerID = 0
        mtip.Dispose()
        mtip = Nothing
        TimeTips.Clear()
        TimeTips = Nothing
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Try
            ' Non-numeric minutes are replaced with "0" before validation.
            If Not IsNumeric(txtMinutes.Text) Then txtMinutes.Text = "0"

            ' This rejects having no selection, or the placeholder on a new timer; for an existing
            ' timer, index 0 is a real ticket. Exit Sub skips Close, so the dialog stays open.
            If cbxTicket.SelectedIndex = -1 Or (cbxTicket.SelectedIndex = 0 And m_TimerID = 0) Then
                MsgBox("Please select a Ticket to associate with this Timer.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' OK comes from this button, while Save returns Yes, which lets the caller tell the
            ' two apart.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch
        End Try
        ' Close runs even after an exception, leaving DialogResult at whatever it held.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If Not IsNumeric(txtMinutes.Text) Then txtMinutes.Text = "0"

            If cbxTicket.SelectedIndex = -1 Or (cbxTicket.SelectedIndex = 0 And m_TimerID = 0) Then
                MsgBox("Please select a Ticket to associate with this Timer.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Save additionally requires non-empty notes.
            If txtNotes.Text.Length < 1 Then
                MsgBox("Timeslip Notes cannot be empty.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.Yes

        Catch
        End Try
        Me.Close()
    End Sub

    Private Sub txtNotes_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNotes.KeyUp
        Try
            If e.KeyCode = Keys.F7 AndAlso g_SpellCheck IsNot Nothing Then
                txtNotes.Text = g_SpellCheck.CheckSpelling(txtNotes.Text, True)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both pickers. CInt rounds the total minutes to the nearest whole number,
    ''' and an end before the start yields negative minutes.
    ''' </summary>
    Private Sub dtpStartTime_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpEndTime.ValueChanged, dtpStartTime.ValueChanged
        Try
            txtMinutes.Text = CInt(Me.dtpEndTime.Value.Subtract(Me.dtpStartTime.Value).TotalMinutes).ToString
        Catch
        End Try
    End Sub

    Private Sub frmTimerDialog_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F7 spell-checks the whole form, F8 cancels and F6 saves. With Ctrl held, R triggers
            ' OK, S saves and Q cancels.
            Select Case e.KeyCode
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnSave.PerformClick()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F12
                    Search(Me)
                Case Else
                    If e.Control = True Then
                        Select Case e.KeyCode
                            Case Keys.R
                                btnOK.PerformClick()
                            Case Keys.S
                                btnSave.PerformClick()
                            Case Keys.Q
                                btnCancel.PerformClick()
                        End Select
                    End If
            End Select
        Catch
        End Try
    End Sub

    Private Sub KeepNumeric(sender As Object, e As KeyPressEventArgs) Handles txtMinutes.KeyPress
        Try
            ' Only digits and control keys such as Backspace get through. Pasting can still put
            ' other text in, and the buttons reset non-numeric text to 0.
            If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then e.Handled = True
        Catch
        End Try
    End Sub

    Private Sub cbxTimeCategory_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxTimeCategory.SelectedIndexChanged
        Try
            ' The category's tooltip is taken from TimeTips at the same index; an out-of-range
            ' index is swallowed by the Catch.
            If cbxTimeCategory.SelectedIndex > -1 Then
                mtip.SetToolTip(cbxTimeCategory, TimeTips.Item(cbxTimeCategory.SelectedIndex).ToString)
            End If
        Catch
        End Try
    End Sub
End Class
