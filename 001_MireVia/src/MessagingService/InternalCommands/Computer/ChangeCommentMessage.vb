' Wraps a new comment for one computer as a ChangeComment internal command. It hands the computer
' id to the computer base and stores the comment text unchanged.
Namespace MessagingService.InternalCommands.Computer
  Public Class ChangeCommentMessage
    Inherits ComputerInternalCommandMessageBase

    Public Overrides ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
      Get
        Return EvvaLinCommon.ManagedEnums.InternalCommandIDs.ChangeComment
      End Get
    End Property

    Public Property Comment As String

    Public Sub New(ComputerId As Integer, Comment As String)
      MyBase.New(ComputerId)

      Me.Comment = Comment
    End Sub

  End Class
End Namespace
