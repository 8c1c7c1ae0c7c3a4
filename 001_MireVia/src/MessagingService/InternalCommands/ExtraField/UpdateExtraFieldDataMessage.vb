' Carries a new value for one extra field definition on one target as an UpdateExtraFieldData
' command.
Namespace MessagingService.InternalCommands.ExtraField
  Public Class UpdateExtraFieldDataMessage
    Inherits ExtraFieldInternalCommandMessageBase

    Public Property ExtraFieldDefinitionId As Integer
    Public Property TargetId As Integer
    ''' <summary>
    ''' Value is typed Object so any kind of field value can travel. The backing field holds it
    ''' unchanged, with no conversion or check.
    ''' </summary>
    Private _Value As Object
    Public Property Value As Object
      Get
        Return _Value
      End Get
      Set(ByVal value As Object)
        _Value = value
      End Set
    End Property

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.UpdateExtraFieldData
      End Get
    End Property

    Public Sub New(ExtraFieldDefinitionId As Integer, TargetId As Integer, Value As Object)
      Me.ExtraFieldDefinitionId = ExtraFieldDefinitionId
      Me.TargetId = TargetId
      Me.Value = Value
    End Sub
  End Class
End Namespace
