Namespace MessagingService.InternalCommands.Computer
  ''' <summary>
  ''' Sets the self-collection template of one computer.
  ''' </summary>
  Public Class ChangeSelfCollectionMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ChangeSelfCollection
      End Get
    End Property

    Public Property TemplateId As Integer

    Public Sub New(ComputerId As Integer, TemplateId As Integer)
      MyBase.New(ComputerId)
      Me.TemplateId = TemplateId
    End Sub
  End Class
End Namespace
