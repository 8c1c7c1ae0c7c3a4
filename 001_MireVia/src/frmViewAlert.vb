''' <summary>
''' Displays one alert in a window and lets the user ignore it, delete it, turn it into a ticket, or
''' open its computer, location or client. Both constructors fill the shared m_AlertInfo before
''' ShowAlert draws it, and the Load handler enables buttons from the same record. Ignore, delete
''' and ticket all remove the alert's row from the alerts table and set m_AlertDeleted before
''' closing, so callers can read AlertDeleted afterwards to see whether the alert is gone.
''' </summary>
Public Class frmViewAlert
    ''' <summary>
    ''' Row key used by the Ignore action; the other database actions read the ID from m_AlertInfo
    ''' instead.
    ''' </summary>
    Private m_AlertID As Integer = 0
    Private m_AlertInfo As ltAlertItem.AlertType
    Private m_AlertDeleted As Boolean = False

    ''' <summary>
    ''' Loads the alert record by its ID through modAlerts.getAlert. InitializeComponent must run
    ''' first because ShowAlert writes into the form's labels and text box.
    ''' </summary>
    Sub New(alertID As Integer)
        InitializeComponent()
        Me.m_AlertID = alertID
        Me.m_AlertInfo = modAlerts.getAlert(alertID).AlertInfo()
        Me.ShowAlert()
    End Sub

    ''' <summary>
    ''' Takes an alert record that is already loaded and copies its ID, so both constructors leave
    ''' the ID and the record consistent.
    ''' </summary>
    Sub New(alert As ltAlertItem.AlertType)
        InitializeComponent()
        Me.m_AlertInfo = alert
        Me.m_AlertID = alert.ID
        Me.ShowAlert()
    End Sub

    ''' <summary>
    ''' Saves the window bounds, clears the alert state, and passes this form to g_OpenWindows.Close
    ''' so it is dropped from the open-window tracking.
    ''' </summary>
    Private Sub frmViewAlert_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Settings.setObjectBounds(Me)
        Me.m_AlertID = 0
        Me.m_AlertInfo = Nothing
        g_OpenWindows.Close(sender, Nothing)
    End Sub

    Private Sub frmViewAlert_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Settings.getObjectBounds(Me)

        ' An ID of zero or less means the alert has no such link, so that button stays disabled.
        ' Ticket creation also requires a computer.
        Me.btnAlert_OpenComputer.Enabled = (Me.m_AlertInfo.ComputerID > 0)
        Me.btnAlert_OpenLocation.Enabled = (Me.m_AlertInfo.LocationID > 0)
        Me.btnAlert_OpenClient.Enabled = (Me.m_AlertInfo.ClientID > 0)
        Me.btnAlert_CreateTicket.Enabled = (Me.m_AlertInfo.ComputerID > 0)
    End Sub

    Private Sub btnAlert_Ignore_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_Ignore.Click
        Try
            ' Alerts that are not tied to a computer (ID below 1) skip the acknowledge-permission
            ' check.
            If (g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Acknowledge, Me.m_AlertInfo.ComputerID) _
            Or (Me.m_AlertInfo.ComputerID < 1)) Then
                Dim AgentID As String = CStr(Me.m_AlertInfo.AgentID)
                Dim computerID As String = CStr(Me.m_AlertInfo.ComputerID)
                ' Records the agent, computer and field name in databasealertsignored. The field
                ' name goes through CheckString together with the closing ");" of the statement.
                objdbCMD.Execute("Insert Into databasealertsignored (AgentID,ComputerID,FieldName) Values(" & AgentID & "," & computerID & "," & modDBaseHelper.CheckString(Me.m_AlertInfo.FieldName, ");", True))

                ' The alert row is deleted only after the ignore record has been written, so a
                ' failed insert leaves the alert in place.
                objdbCMD.SQLString = "delete from alerts where AlertID = " & Me.m_AlertID
                objdbCMD.Execute(objdbCMD.SQLString)
                AgentID = Nothing
                computerID = Nothing
                Me.m_AlertDeleted = True
                Me.Close()
            Else
                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the alert row and logs the deletion to the console
    ''' window.
    ''' </summary>
    Private Sub btnAlert_Delete_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_Delete.Click
        Try
            If g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.Acknowledge, Me.m_AlertInfo.ComputerID) Then
                If MessageBox.Show("Delete " & Me.m_AlertInfo.Source & "?", "Delete this Alert?", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    objdbCMD.SQLString = "delete from alerts where AlertID = " & Me.m_AlertInfo.ID
                    objdbCMD.Execute(objdbCMD.SQLString)
                    objFrmConsole.AddLine(Me.m_AlertInfo.Source & " Deleted")
                    Me.m_AlertDeleted = True
                    Me.Close()
                End If
            Else

                MsgBox("Permission Denied.", MsgBoxStyle.Exclamation)

                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnAlert_CreateTicket_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_CreateTicket.Click
        Try
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateTickets) Then
                Dim newTicketID As Integer

                ' Chr(0) characters in Source are replaced with "-" for the ticket subject. The
                ' ticket is created on the ticket connection objdbTik rather than objdbCMD.
                newTicketID = modTicket.CreateTicket(Me.m_AlertInfo.ClientID, Me.m_AlertInfo.ComputerID, 0, g_Permissions.User.Email, "", Replace(m_AlertInfo.Source, Chr(0), "-"), 10, objdbTik.Conn, 0, g_Permissions.User.UserID, 0, 0, 0)

                ' A returned ID of zero or less counts as failure, so no item is added and the
                ' alert is kept.
                If newTicketID > 0 Then
                    modTicket.CreateTicketItem(newTicketID, 1, Me.m_AlertInfo.Message, "", g_Permissions.User.UserID, Me.m_AlertInfo.ClientID, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)

                If MsgBox("Open Ticket Now?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objFrmMain.OpenWindow_Ticket(Nothing, Nothing, newTicketID)
                    ' The form is only hidden here, so the alert can still be deleted and the form
                    ' then closed properly.
                    Me.Hide()
                End If
                objdbCMD.Execute("Delete From Alerts Where AlertID=" & Me.m_AlertInfo.ID)
                newTicketID = 0
                Me.m_AlertDeleted = True
                Me.Close()
                Else
                    MsgBox("Ticket could not be created.", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Permission to Create Tickets Denied", MsgBoxStyle.Exclamation)
            End If
        Catch

        End Try
    End Sub

    Private Sub btnAlert_OpenComputer_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_OpenComputer.Click
        If Me.m_AlertInfo.ComputerID > 0 Then
            ' Opens the evvalin: URI through the shell, which starts whatever handler is
            ' registered for that scheme, and then closes this window.
            System.Diagnostics.Process.Start("evvalin:open?computerid=" & Me.m_AlertInfo.ComputerID)
            Me.Close()
        End If
    End Sub

    Private Sub btnAlert_OpenLocation_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_OpenLocation.Click
        If Me.m_AlertInfo.LocationID > 0 Then
            System.Diagnostics.Process.Start("evvalin:open?locationid=" & Me.m_AlertInfo.LocationID)
            Me.Close()
        End If
    End Sub

    Private Sub btnAlert_OpenClient_Click(sender As System.Object, e As System.EventArgs) Handles btnAlert_OpenClient.Click
        If Me.m_AlertInfo.ClientID > 0 Then
            System.Diagnostics.Process.Start("evvalin:open?clientid=" & Me.m_AlertInfo.ClientID)
            Me.Close()
        End If
    End Sub

    Friend Sub ShowAlert()
        ' In QA mode the title keeps its designer text instead of showing the failure date.
        If CBool(objConfig.Prop("QAMode", "False")) = False Then
            Me.Text = "Alert failed on " & Me.m_AlertInfo.Date
        End If
        Me.lblAlert_Header.Text = "Alert for " & Me.m_AlertInfo.ComputerName & " at " & Me.m_AlertInfo.ClientName & "\" & Me.m_AlertInfo.LocationName
        ' Only the text before the first Chr(0) is shown. For example, a Source of "Disk" & Chr(0)
        ' & "C" appears as "Disk".
        If AlertInfo.Source.Contains(Chr(0)) Then
            Me.lblAlert_Source.Text = Me.m_AlertInfo.Source.Substring(0, Me.m_AlertInfo.Source.IndexOf(Chr(0)))
        Else
            Me.lblAlert_Source.Text = Me.m_AlertInfo.Source
        End If
        Me.txtAlert.Text = Me.m_AlertInfo.Message & vbCrLf
        ' Moves the caret to the end of the message.
        Me.txtAlert.Select(Me.txtAlert.Text.Length, 0)
    End Sub

    Friend Property AlertInfo() As ltAlertItem.AlertType
        Get
            Return Me.m_AlertInfo
        End Get
        Set(value As ltAlertItem.AlertType)
            ' Assigning a new record redraws the form straight away.
            Me.m_AlertInfo = value
            Me.ShowAlert()
        End Set
    End Property

    Friend ReadOnly Property AlertDeleted() As Boolean
        Get
            Return Me.m_AlertDeleted
        End Get
    End Property
End Class
