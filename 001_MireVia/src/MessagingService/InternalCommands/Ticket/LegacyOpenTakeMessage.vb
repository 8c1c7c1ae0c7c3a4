' Carries the same ticket fields as the other ticket command messages and differs from them only
' by reporting OpenWorkOrder as its command id.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Ticket
    Public Class LegacyOpenTakeMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer, computerId As Integer, computerName As String, clientId As Integer, clientName As String, locationId As Integer, locationName As String, subject As String, statusId As Integer, status As String, priorityId As Integer, priority As String, owner As String, email As String, startDate As DateTime, dueDate As DateTime?, updatedDate As DateTime, ageInDays As Integer, ageInHours As Integer, userId As Integer)
            ' Forwards the ticket details, both age values and the user id to the base unchanged;
            ' dueDate is nullable, so a ticket with no due date is passed as Nothing.
            MyBase.New(ticketId, computerId, computerName, clientId, clientName, locationId, locationName, subject, statusId, status, priorityId, priority, owner, email, startDate, dueDate, updatedDate, ageInDays, ageInHours, userId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.OpenWorkOrder
            End Get
        End Property
    End Class
End Namespace
