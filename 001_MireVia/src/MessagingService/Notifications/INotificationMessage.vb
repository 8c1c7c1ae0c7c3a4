Imports EvvaLinCommon
Imports MireVia.MessagingService.Bases
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Notifications
    Public Interface INotificationMessage
        Inherits IMessage
        Property Message As String
        Property Result As String
        Property Subject As String
        Property Action As IMessageAction
        Property Actions As IList(Of IMessageAction)
        Property Type As ManagedEnums.NotificationMessageType
        Property Severity As ManagedEnums.NotificationMessageSeverity
        Property Grade As ManagedEnums.NotificationMessageGrade
    End Interface
End Namespace
