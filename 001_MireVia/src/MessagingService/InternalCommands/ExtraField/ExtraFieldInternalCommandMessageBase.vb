' Parent for extra field commands; it passes Nothing to the internal command base and adds no
' data.
Namespace MessagingService.InternalCommands.ExtraField
  Public MustInherit Class ExtraFieldInternalCommandMessageBase
    Inherits InternalCommandMessage

    Protected Sub New()
      MyBase.New(Nothing)
    End Sub
  End Class
End Namespace
