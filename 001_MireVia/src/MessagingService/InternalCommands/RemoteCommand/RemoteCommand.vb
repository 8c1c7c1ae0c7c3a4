' Defines messages about remote commands, built on a base that stores CommandId and, unlike the
' other command bases, forwards an optional Tags sequence to InternalCommandMessage. DeleteMessage
' carries only the id. ModifiedMessage carries the command's target, type, status and parameters,
' together with a flag telling which attributes changed. Each concrete class returns a fixed
' InternalCommandId.
Imports EvvaLinCommon.ManagedEnums

Namespace MessagingService.InternalCommands.RemoteCommand

    Public MustInherit Class RemoteInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(CommandId As Integer, Optional Tags As IEnumerable(Of String) = Nothing)
            MyBase.New(Tags)

            Me.CommandId = CommandId
        End Sub

        Public Property CommandId As Integer
    End Class

    Public Class DeleteMessage
        Inherits RemoteInternalCommandMessageBase

        ''' <summary>
        ''' Passes no tags, so Tags takes its default of Nothing on the way to
        ''' InternalCommandMessage.
        ''' </summary>
        Public Sub New(CommandId As Integer)
            MyBase.New(CommandId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 47
            End Get
        End Property

    End Class


    Public Class ModifiedMessage
        Inherits RemoteInternalCommandMessageBase

        Public Sub New(CommandId As Integer, TargetId As Integer, TargetType As Constants.TargetTypes, RemoteCommandId As RemoteCommandIDs, RemoteCommandStatus As RemoteCommandStatus, Parameters As String, ModifiedAttributesFlag As Integer, Optional Tags As IEnumerable(Of String) = Nothing)
            MyBase.New(CommandId, Tags)

            Me.TargetId = TargetId
            Me.TargetType = TargetType
            Me.RemoteCommandId = RemoteCommandId
            Me.RemoteCommandStatus = RemoteCommandStatus
            Me.Parameters = Parameters
            Me.ModifiedAttributesFlag = ModifiedAttributesFlag
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                Return 48
            End Get
        End Property

        Public Property TargetId As Integer
        Public Property TargetType As Constants.TargetTypes
        Public Property RemoteCommandId As RemoteCommandIDs
        Public Property RemoteCommandStatus As RemoteCommandStatus
        Public Property Parameters As String
        Public Property ModifiedAttributesFlag As Integer

        ''' <summary>
        ''' RemoteCommandStatus = 1 and Parameters = 2 occupy separate bits, so one
        ''' ModifiedAttributesFlag can hold both. For example, 1 Or 2 gives 3, and 3 And Parameters
        ''' gives 2, which is nonzero. Any new member needs the next free bit, 4, to avoid
        ''' overlapping the existing ones.
        ''' </summary>
        Public Enum ModifiedAttribute As Integer
            RemoteCommandStatus = 1
            Parameters = 2
        End Enum
    End Class

End Namespace
