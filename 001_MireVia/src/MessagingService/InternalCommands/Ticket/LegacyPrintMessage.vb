' Sends one ticket's data and a user id as an internal command whose id is PrintWorkOrder, relying
' on the ticket base class for every stored value.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.Ticket
    Public Class LegacyPrintMessage
        Inherits LegacyTicketInternalCommandMessageBase

        Public Sub New(ticketId As Integer, computerId As Integer, computerName As String, clientId As Integer, clientName As String, locationId As Integer, locationName As String, subject As String, statusId As Integer, status As String, priorityId As Integer, priority As String, owner As String, email As String, startDate As DateTime, dueDate As DateTime?, updatedDate As DateTime, ageInDays As Integer, ageInHours As Integer, userId As Integer)
            ' Argument order must match the base constructor exactly, because many neighbouring
            ' parameters share a type and a swap such as clientId with locationId would still
            ' compile.
            MyBase.New(ticketId, computerId, computerName, clientId, clientName, locationId, locationName, subject, statusId, status, priorityId, priority, owner, email, startDate, dueDate, updatedDate, ageInDays, ageInHours, userId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.PrintWorkOrder
            End Get
        End Property
    End Class
End Namespace
