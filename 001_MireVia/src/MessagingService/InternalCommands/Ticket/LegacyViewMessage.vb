' Turns one ticket's details and a user id into an internal command message whose command id is
' ViewWorkOrder; the data itself lives in the ticket base class.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Ticket
    Public Class LegacyViewMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer, computerId As Integer, computerName As String, clientId As Integer, clientName As String, locationId As Integer, locationName As String, subject As String, statusId As Integer, status As String, priorityId As Integer, priority As String, owner As String, email As String, startDate As DateTime, dueDate As DateTime?, updatedDate As DateTime, ageInDays As Integer, ageInHours As Integer, userId As Integer)
            ' The constructor adds no checks, so whatever ids, names and dates the caller provides
            ' reach the base class as given.
            MyBase.New(ticketId, computerId, computerName, clientId, clientName, locationId, locationName, subject, statusId, status, priorityId, priority, owner, email, startDate, dueDate, updatedDate, ageInDays, ageInHours, userId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                ' Returns the same id for every instance, independent of the ticket it carries.
                Return ManagedEnums.InternalCommandIDs.ViewWorkOrder
            End Get
        End Property
    End Class
End Namespace
