Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class RoleDefinitionsRepository
        Inherits GenericRepository(Of RoleDefinition)
        Implements IRoleDefinitionsRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Filters GetAll to the role definition with this id and returns Nothing when none
        ''' matches. SingleOrDefault throws if the query returns more than one row, so the id is
        ''' expected to be unique.
        ''' </summary>
        Public Function GetByRoleDefinitionId(ByVal RoleDefinitionId As Integer) As RoleDefinition Implements IRoleDefinitionsRepository.GetByRoleDefinitionId
            Return Me.GetAll.Where(Function(rD As RoleDefinition) rD.RoleDefinitionId = RoleDefinitionId).SingleOrDefault
        End Function
    End Class
End Namespace
