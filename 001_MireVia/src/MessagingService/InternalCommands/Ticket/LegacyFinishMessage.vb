' Packages one ticket's details and a user id as an internal command identified as FinishTicket;
' apart from that constant id, all storage and behaviour come from the ticket base class.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Ticket
    Public Class LegacyFinishMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer, computerId As Integer, computerName As String, clientId As Integer, clientName As String, locationId As Integer, locationName As String, subject As String, statusId As Integer, status As String, priorityId As Integer, priority As String, owner As String, email As String, startDate As DateTime, dueDate As DateTime?, updatedDate As DateTime, ageInDays As Integer, ageInHours As Integer, userId As Integer)
            ' Every argument reaches the base constructor as given; ageInDays and ageInHours are
            ' taken from the caller rather than computed from startDate here.
            MyBase.New(ticketId, computerId, computerName, clientId, clientName, locationId, locationName, subject, statusId, status, priorityId, priority, owner, email, startDate, dueDate, updatedDate, ageInDays, ageInHours, userId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.FinishTicket
            End Get
        End Property
    End Class
End Namespace
