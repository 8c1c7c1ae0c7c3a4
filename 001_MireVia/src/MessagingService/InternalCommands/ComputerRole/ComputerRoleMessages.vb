Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.ComputerRole
    ''' <summary>
    ''' Removes a role definition from the computer's roles.
    ''' </summary>
    Public Class DeleteMessage
        Inherits ComputerRoleInternalCommandMessageBase

        Public Sub New(ByVal ComputerId As Integer, ByVal RoleDefinitionId As Integer)
            MyBase.New(ComputerId, RoleDefinitionId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ComputerRoleDelete
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds a role definition to the computer, with its keys, how it is administered and whether
    ''' it was detected.
    ''' </summary>
    Public Class CreateMessage
        Inherits ComputerRoleInternalCommandMessageBase

        Public Sub New(ByVal ComputerId As Integer, ByVal RoleDefinitionId As Integer, ByVal SerialKey As String, ByVal ProductKey As String, ByVal Type As ManagedEnums.RoleAdministerType, ByVal Detected As Boolean)
            MyBase.New(ComputerId, RoleDefinitionId)
            Me.SerialKey = SerialKey
            Me.ProductKey = ProductKey
            Me.Type = Type
            Me.Detected = Detected
        End Sub

        Public Property SerialKey As String
        Public Property ProductKey As String
        Public Property Type As ManagedEnums.RoleAdministerType
        Public Property Detected As Boolean

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ComputerRoleCreate
            End Get
        End Property
    End Class
End Namespace
