' Filters the relations between workspaces and data tiles by workspace id, on top of the generic
' repository's GetAll.
Imports EvvaLin.Data.Models
Imports EvvaLin.Data.Interfaces
Imports System.Linq

Namespace Repositories
    Public Class WorkspaceDataTileRelationsRepository
        Inherits GenericRepository(Of WorkspaceDataTileRelation)
        Implements Interfaces.Repositories.IWorkspaceDataTileRelationsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByWorkspaceId(WorkspaceId As Integer) As IQueryable(Of WorkspaceDataTileRelation) Implements Interfaces.Repositories.IWorkspaceDataTileRelationsRepository.GetByWorkspaceId
            ' Returns the query rather than a list, so it runs only when the caller enumerates it,
            ' and the caller can add further filters. An id with no relations gives an empty
            ' result.
            Return GetAll().Where(Function(wDTR) wDTR.WorkspaceId = WorkspaceId)
        End Function

    End Class

End Namespace
