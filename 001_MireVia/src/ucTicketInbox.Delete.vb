''' <summary>
''' Deleting a ticket from the inbox tree.
''' </summary>
Partial Public Class ucTicketInbox

    ''' <summary>
    ''' After a confirmation, has the ticket deleted (the internal Ticket Delete command, as the
    ''' computer screen's ticket tile sends it) and refreshes the tree. Needs the TicketDelete
    ''' permission.
    ''' </summary>
    Private Sub DeleteTicket(ByVal ticketID As String)
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketDelete) Then
            MessageBox.Show("Permission Denied.", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If CInt(Val(ticketID)) <= 0 Then Exit Sub
        If MessageBox.Show("Delete Ticket #" & ticketID & "?", "Delete Ticket", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        MessagingService.MessagingService.Instance.Publish(New MessagingService.InternalCommands.Ticket.DeleteMessage(CInt(Val(ticketID))))
    End Sub

End Class
