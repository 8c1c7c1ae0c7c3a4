' Defines the computer-role message tagged with the ComputerRoleApply command id; it adds no
' fields of its own.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.ComputerRole
    Public Class ApplyMessage
        Inherits ComputerRoleInternalCommandMessageBase

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ComputerRoleApply
            End Get
        End Property
        ''' <summary>
        ''' Both ids go to the base constructor unchanged, so only the command id sets this apart
        ''' from IgnoreMessage.
        ''' </summary>
        Public Sub New(ByVal ComputerId As Integer, ByVal RoleDefinitionId As Integer)
            MyBase.New(ComputerId, RoleDefinitionId)
        End Sub
    End Class
End Namespace
