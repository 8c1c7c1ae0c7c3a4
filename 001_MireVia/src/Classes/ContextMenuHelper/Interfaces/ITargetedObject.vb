' Identifies an object's target by a messaging-service target type and an integer id.
Imports MireVia.MessagingService

Namespace Classes.ContextMenuHelper.Interfaces
    Public Interface ITargetedObject
        Property TargetType As MessagingService.Constants.TargetTypes
        Property TargetId As Integer
    End Interface
End Namespace
