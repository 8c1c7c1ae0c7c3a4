' Declares a memberless class in the script schedules namespace that holds no state or behaviour.
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.ScriptSchedules
  Public Class ScriptScheduleMessageDecoder

  End Class
End Namespace
