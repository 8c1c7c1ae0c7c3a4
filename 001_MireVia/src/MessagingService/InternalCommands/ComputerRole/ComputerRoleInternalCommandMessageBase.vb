Namespace MessagingService.InternalCommands.ComputerRole
    ''' <summary>
    ''' Shared base for the role commands of one computer (apply, ignore): the computer and the role
    ''' definition it acts on. Subclasses supply only InternalCommandId.
    ''' </summary>
    Public MustInherit Class ComputerRoleInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New(ByVal ComputerId As Integer, ByVal RoleDefinitionId As Integer)
            MyBase.New(Nothing)
            Me.ComputerId = ComputerId
            Me.RoleDefinitionId = RoleDefinitionId
        End Sub

        Public Property ComputerId As Integer
        Public Property RoleDefinitionId As Integer
    End Class
End Namespace
