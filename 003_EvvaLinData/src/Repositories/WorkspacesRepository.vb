' Fetches a single workspace by id or by name from the generic repository's GetAll. Both lookups
' return Nothing when no workspace matches.
Imports EvvaLin.Data.Models
Imports EvvaLin.Data.Interfaces
Namespace Repositories
    Public Class WorkspacesRepository
        Inherits GenericRepository(Of Workspace)
        Implements Interfaces.Repositories.IWorkspacesRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByWorkspaceId(workspaceId As Integer) As Workspace Implements Interfaces.Repositories.IWorkspacesRepository.GetByWorkspaceId
            ' SingleOrDefault throws if more than one row has this id, so ids are expected to be
            ' unique.
            Return GetAll().Where(Function(wS) wS.Id = workspaceId).SingleOrDefault()
        End Function

        Public Function GetByWorkspaceName(workspaceName As String) As Workspace Implements Interfaces.Repositories.IWorkspacesRepository.GetByWorkspaceName
            ' Follows the same rule as the id lookup: a name shared by two workspaces makes this
            ' throw instead of picking one.
            Return GetAll().SingleOrDefault(Function(wS) wS.Name = workspaceName)
        End Function

    End Class
End Namespace
