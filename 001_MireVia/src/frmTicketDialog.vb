' A dialog applies one client, computer and technician change to every ticket in a comma-separated
' ID list given to the constructor. The constructor fills three combo boxes from cached lists, and
' each list has a "Leave as is" entry at index 0. The update handler builds an UPDATE from the
' combos that have a real selection. It then assigns the technician, either by a direct update or
' by creating an item and an audit entry for each ticket, and passes each ticket to every ticket
' plugin. Closing the form releases the tooltip and the database reference.
Imports EvvaLin.Data
Imports System.Windows.Forms
Imports EvvaLin.Interfaces

Public Class frmTicketDialog
    ''' <summary>
    ''' Holds the caller's raw comma-separated ticket ID text, which SafeTicketList and the plugin
    ''' loop each parse on their own.
    ''' </summary>
    Dim m_Tickets As String
    Dim mtip As New ToolTip
    Dim objdb As db

    Public Sub New(Tickets As String)
        m_Tickets = Tickets
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        objdb = objdbfrm
        ' Index 0 is the "Leave as is" entry, so every update check tests SelectedIndex > 0 to
        ' mean a real choice.
        cbxClients.Items.Add("Leave as is")
        cbxClients.Items.AddRange(objCache.ClientList.ToArray)
        cbxClients.SelectedIndex = 0
        cbxComputers.Items.Clear()
        cbxComputers.Items.Add("Leave as is")
        cbxComputers.Items.AddRange(objCache.ComputersList.ToArray)
        cbxComputers.SelectedIndex = 0
        cbxUsers.Items.Add("Leave as is")
        cbxUsers.Items.AddRange(objCache.Userslist.ToArray)
        cbxUsers.SelectedIndex = 0
        mtip.RemoveAll
        mtip.SetToolTip(cbxClients, "Select Client to assign these tickets or leave as is to do nothing to the client.")
        mtip.SetToolTip(cbxComputers, "Select Computer to assign these tickets or leave as is to do nothing to the Computer.")
        mtip.SetToolTip(cbxUsers, "Select Technician to assign these tickets or leave as is to do nothing to the technician.")
        ModCombos(Me)
    End Sub

    Private Sub frmTicketDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        m_Tickets = Nothing
        mtip.Dispose
        mtip = Nothing
        objdb = Nothing
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps only entries that parse as Integer and joins them again with commas, so " 12, x,7,"
    ''' becomes "12,7" and a null list becomes an empty string.
    ''' </summary>
    Private Function SafeTicketList() As String
        Dim ids As New List(Of String)
        If m_Tickets Is Nothing Then Return ""
        For Each it As String In m_Tickets.Split(","c)
            Dim id As Integer
            If Integer.TryParse(it.Trim, id) Then ids.Add(id.ToString)
        Next
        Return String.Join(",", ids)
    End Function

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            Dim safeTickets As String = SafeTicketList()
            ' SQLString on the shared db object is the accumulator for the SET clause, so it is
            ' cleared before each update.
            objdb.SQLString = ""
            Me.Cursor = Cursors.WaitCursor
            objdbTik.Ping()
            btnUpdate.Enabled = False
            ' If the client and computer are both chosen, the clause becomes
            ' "ClientID=3,ComputerID=9", because a comma is added only when an earlier part
            ' exists.
            If cbxClients.SelectedIndex > 0 Then objdb.SQLString = "ClientID=" & GetIDFromCombo(cbxClients)
            If cbxComputers.SelectedIndex > 0 Then
                If objdb.SQLString.Length > 0 Then objdb.SQLString &= ","
                objdb.SQLString &= "ComputerID=" & GetIDFromCombo(cbxComputers)
            End If
            ' The ticket UPDATE runs only when at least one of the client or computer combos has a
            ' real selection.
            If objdb.SQLString.Length > 0 Then objdb.Execute("Update Tickets set " & objdb.SQLString & " Where TicketID in (" & safeTickets & ");")
            If cbxUsers.SelectedIndex > 0 Then
                ' The quick path needs the config flag, which defaults to "True", and a Yes
                ' answer. It sets UserID on all tickets in one statement.
                If objConfig.Prop("QuickAssignEnabled", "True") AndAlso MsgBox("Do Quick User Assign?" & vbCrLf & "This will not send emails or record assignment.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objdb.Execute("Update Tickets set UserID=" & GetIDFromCombo(cbxUsers) & " Where TicketID in (" & safeTickets & ");")
                Else
                    Dim rtn As Integer = 0
                    ' RemoveEmptyEntries means an empty ID list creates no items.
                    Dim splitTickets As String() = safeTickets.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                    For Each tickid In splitTickets
                        ' Each ticket gets its own assignment item, and the id returned for it is
                        ' passed to the audit call before rtn is reset.
                        rtn = CreateTicketItem(CInt(tickid), 4, GetUserName(GetIDFromCombo(cbxUsers)) & " by " & objConfig.Username, "", GetIDFromCombo(cbxUsers), 0, 0, objdbTik.Conn, Nothing, "", "", 1, "NOW()", True, 0)
                        g_Audit.AuditAction(tickid, 6, rtn, objdb, "")
                        rtn = 0
                    Next
                End If
            End If
            ' Plugin exceptions are swallowed here, so they never reach the outer handler and the
            ' OK result is still set.
            Try
                For Each ticket As ITicket In objPlugin.TicketPlugin
                    For Each it As String In m_Tickets.Split(","c)
                        If it.Length > 0 And IsNumeric(it) Then ticket.UpdateTicket(objPlugin.GetTicketInfo(CInt(it)), 0, "", "", 0)
                    Next
                Next
            Catch ex As Exception
            End Try
            ' This is reached only if every earlier step succeeds. After an error the message box
            ' shows instead and DialogResult is left unchanged.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Error updating tickets, some changes may already be saved: " & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' The form closes on both the success and the error path.
        Close()
        btnUpdate.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the computer list each time the client changes and resets it to "Leave as is", so
    ''' any earlier computer choice is dropped.
    ''' </summary>
    Private Sub cbxClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxClients.SelectedIndexChanged
        Try
            cbxComputers.Items.Clear()
            cbxComputers.Items.Add("Leave as is")
            Try
                If cbxClients.SelectedIndex > 0 Then cbxComputers.Items.AddRange(objCache.ComputersList.ToArray)
            Catch ex As Exception
                g_Logger.LogEventHandler("None", ex)
            End Try
            cbxComputers.SelectedIndex = 0
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts: F6 runs the same update as the button, F8 closes the form, and any
    ''' exception is ignored.
    ''' </summary>
    Private Sub MEKeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F6
                    btnUpdate.PerformClick
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    Me.Close
                Case Keys.F12
                    Search(Me)
            End Select
        Catch
        End Try
    End Sub
End Class
