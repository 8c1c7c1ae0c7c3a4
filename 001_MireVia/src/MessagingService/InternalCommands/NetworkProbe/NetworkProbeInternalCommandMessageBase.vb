' Shared parent for network probe commands: it keeps the probe id and passes Nothing to the
' internal command base.
Namespace MessagingService.InternalCommands.NetworkProbe
  Public MustInherit Class NetworkProbeInternalCommandMessageBase
    Inherits InternalCommandMessage

    Public Property ProbeId As Integer

    Public Sub New(ProbeId As Integer)
      MyBase.New(Nothing)
      Me.ProbeId = ProbeId
    End Sub
  End Class
End Namespace
