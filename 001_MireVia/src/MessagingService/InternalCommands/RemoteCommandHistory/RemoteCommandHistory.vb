Namespace MessagingService.InternalCommands.RemoteCommandHistory

    ''' <summary>
    ''' Identified by ComputerId only. No command id is carried.
    ''' </summary>
    Public MustInherit Class RemoteCommandHistoryInternalCommandMessageBase
        Inherits InternalCommandMessage

        ''' <summary>
        ''' Subclasses supply only ComputerId, so the base constructor receives Nothing and the
        ''' computer id becomes the message's sole payload.
        ''' </summary>
        Public Sub New(ComputerId As Integer)
            MyBase.New(Nothing)
            Me.ComputerId = ComputerId
        End Sub

        Public Property ComputerId As Integer
    End Class

    Public Class DeleteHistoryMessage
        Inherits RemoteCommandHistoryInternalCommandMessageBase

        Public Sub New(ComputerId As Integer)
            MyBase.New(ComputerId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
            Get
                ' The Integer literal converts implicitly to InternalCommandIDs, which Visual
                ' Basic allows only with Option Strict Off; this class differs from others only by
                ' returning 4.
                Return 4
            End Get
        End Property

    End Class

End Namespace
