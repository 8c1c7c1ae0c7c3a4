' Carries a single Boolean, fixed at construction, giving the new on or off state.
Namespace MessagingService.Events.DataEvents
  Public Class ShowIdsChangedEventMessage
    Inherits EventMessageBase
    Private _state As Boolean

    Public Sub New(state As Boolean)
      MyBase.New()
      _state = state
    End Sub

    Public ReadOnly Property State As Boolean
      Get
        Return _state
      End Get
    End Property
  End Class
End Namespace
