' Wraps a ticket snapshot and a user id in an internal command message that reports ElevateDialog
' as its command id; the shared ticket base class stores every field, so this class adds nothing
' beyond that id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Ticket
    Public Class LegacyElevateMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer, computerId As Integer, computerName As String, clientId As Integer, clientName As String, locationId As Integer, locationName As String, subject As String, statusId As Integer, status As String, priorityId As Integer, priority As String, owner As String, email As String, startDate As DateTime, dueDate As DateTime?, updatedDate As DateTime, ageInDays As Integer, ageInHours As Integer, userId As Integer)
            ' Passes all twenty arguments on unchanged and in the same order, so a ticket without
            ' a due date keeps dueDate as Nothing.
            MyBase.New(ticketId, computerId, computerName, clientId, clientName, locationId, locationName, subject, statusId, status, priorityId, priority, owner, email, startDate, dueDate, updatedDate, ageInDays, ageInHours, userId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ElevateDialog
            End Get
        End Property
    End Class
End Namespace
