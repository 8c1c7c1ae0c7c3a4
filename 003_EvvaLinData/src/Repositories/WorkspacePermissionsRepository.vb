' Queries workspace permission rows from the generic repository's GetAll by user, by workspace, as
' a user's default, or as global entries. Apart from GetDefaultForUser, each method returns a
' deferred query that callers can refine further.
Imports EvvaLin.Data.Models
Imports EvvaLin.Data.Interfaces
Imports System.Linq

Namespace Repositories
    Public Class WorkspacePermissionsRepository
        Inherits GenericRepository(Of WorkspacePermission)
        Implements Interfaces.Repositories.IWorkspacePermissionsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetDefaultForUser(userId As Integer) As WorkspacePermission Implements Interfaces.Repositories.IWorkspacePermissionsRepository.GetDefaultForUser
            ' FirstOrDefault, unlike the SingleOrDefault used elsewhere, does not throw when a
            ' user has several default rows. It returns whichever comes first in source order, or
            ' Nothing if there are none.
            Return GetAll().Where(Function(wSP) wSP.UserId = userId AndAlso wSP.IsDefault = True).FirstOrDefault()
        End Function

        Public Function GetByWorkspaceId(workspaceId As Integer) As IQueryable(Of WorkspacePermission) Implements Interfaces.Repositories.IWorkspacePermissionsRepository.GetByWorkspaceId
            Return GetAll().Where(Function(wSP) wSP.WorkspaceId = workspaceId)
        End Function

        Public Function GetByUserId(userId As Integer) As IQueryable(Of WorkspacePermission) Implements Interfaces.Repositories.IWorkspacePermissionsRepository.GetByUserId
            Return GetAll().Where(Function(wSP) wSP.UserId = userId)
        End Function

        Public Function GetGlobals() As IQueryable(Of WorkspacePermission) Implements Interfaces.Repositories.IWorkspacePermissionsRepository.GetGlobals
            ' Global entries are rows whose UserId and ClassId are both 0. A row with only one of
            ' them at 0 is left out.
            Return GetAll().Where(Function(wSP) (wSP.UserId = 0 AndAlso wSP.ClassId = 0))
        End Function

    End Class
End Namespace
