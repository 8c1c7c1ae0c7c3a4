' Names one extra field definition and one target whose extra field data should be reset, under
' ResetExtraFieldData. Its constructor relies on the protected parameterless base constructor.
Namespace MessagingService.InternalCommands.ExtraField
  Public Class ResetExtraFieldDataMessage
    Inherits ExtraFieldInternalCommandMessageBase

    Public Property ExtraFieldDefinitionId As Integer
    Public Property TargetId As Integer

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ResetExtraFieldData
      End Get
    End Property

    Public Sub New(ExtraFieldDefinitionId As Integer, TargetId As Integer)
      Me.ExtraFieldDefinitionId = ExtraFieldDefinitionId
      Me.TargetId = TargetId
    End Sub
  End Class
End Namespace
