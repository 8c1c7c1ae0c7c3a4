Namespace MessagingService.InternalCommands.Computer
  ''' <summary>
  ''' Shared base for the commands of one computer (comment, mastering, network management,
  ''' maintenance): the computer and, for the maintenance queue, the queue entry it acts on (0 when
  ''' none).
  ''' </summary>
  Public MustInherit Class ComputerInternalCommandMessageBase
    Inherits InternalCommandMessage

    Public Sub New(ComputerId As Integer)
      Me.New(ComputerId, 0)
    End Sub

    Public Sub New(ComputerId As Integer, QueueId As Integer)
      MyBase.New({"Managed Computer"})
      Me.ComputerId = ComputerId
      Me.MaintenanceQueueId = QueueId
    End Sub

    Public Property ComputerId As Integer
    Public Property MaintenanceQueueId As Integer
  End Class
End Namespace
