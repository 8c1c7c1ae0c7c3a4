' Declares the EventMessageHandlers class, which has no members.
Namespace MessagingService.Events
  Public Class EventMessageHandlers
  End Class
End Namespace
