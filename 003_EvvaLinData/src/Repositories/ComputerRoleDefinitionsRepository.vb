Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    ''' <summary>
    ''' Holds the links between computers and role definitions, each filtered in memory from GetAll
    ''' by one or both ids.
    ''' </summary>
    Public Class ComputerRoleDefinitionsRepository
        Inherits GenericRepository(Of ComputerRoleDefinition)
        Implements IComputerRoleDefinitionsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByComputerId(ComputerId As Integer) As IQueryable(Of ComputerRoleDefinition) Implements IComputerRoleDefinitionsRepository.GetByComputerId
            ' The Where is deferred, so nothing is filtered until the caller enumerates the
            ' result. An unknown id gives an empty sequence, not Nothing.
            Return GetAll.Where(Function(cRD) cRD.ComputerId = ComputerId)
        End Function

        Public Function GetByRoleDefinitionId(RoleDefinitionId As Integer) As IQueryable(Of ComputerRoleDefinition) Implements IComputerRoleDefinitionsRepository.GetByRoleDefinitionId
            Return GetAll.Where(Function(cRD) cRD.RoleDefinitionId = RoleDefinitionId)
        End Function

        Public Function GetComputerRoleDefinition(ComputerId As Integer, RoleDefinitionId As Integer) As ComputerRoleDefinition Implements IComputerRoleDefinitionsRepository.GetComputerRoleDefinition
            ' A computer/role pair is expected to be unique. SingleOrDefault gives Nothing for a
            ' missing pair and throws if the pair appears twice.
            Return GetAll.Where(Function(cRD) cRD.ComputerId = ComputerId AndAlso cRD.RoleDefinitionId = RoleDefinitionId).SingleOrDefault
        End Function
    End Class
End Namespace
