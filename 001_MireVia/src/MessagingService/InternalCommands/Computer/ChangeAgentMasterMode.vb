' Carries a computer id and the requested agent master mode as a ChangeAgentMastering internal
' command. The id goes to the computer command base, and the mode is kept on this message.
Namespace MessagingService.InternalCommands.Computer
  Public Class ChangeAgentMasterMode
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ChangeAgentMastering
      End Get
    End Property
    Public Property Mode As EvvaLinCommon.ManagedEnums.AgentMasterMode

    Public Sub New(ComputerId As Integer, Mode As EvvaLinCommon.ManagedEnums.AgentMasterMode)
      MyBase.New(ComputerId)

      Me.Mode = Mode
    End Sub
  End Class
End Namespace
