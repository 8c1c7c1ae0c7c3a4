' Base for the tunnel messages: keeps the target computer id and name, and passes Nothing to
' InternalCommandMessage's constructor, leaving each subclass to supply its command id.
Namespace MessagingService.InternalCommands.Tunnel
    Public MustInherit Class TunnelInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(ByVal ComputerId As Integer, ByVal ComputerName As String)
            MyBase.New(Nothing)
            Me.ComputerId = ComputerId
            Me.ComputerName = ComputerName
        End Sub

        Public Property ComputerId As Integer
        Public Property ComputerName As String
    End Class
End Namespace
