' Hotfix repository whose reads eagerly load each hotfix's Data, so callers get it in the same
' query, while writes are inherited unchanged. It keeps its own context, permissions and set
' references because the base class fields are private.
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Models
Imports System.Data.Entity

Namespace Repositories
''' <summary>
''' Filters Hotfix entities using IAccessPermissions
''' </summary>
Public Class HotfixesRepository
    Inherits GenericRepository(Of Hotfix)

    Private ReadOnly _context As MySQLDBContext
    Private ReadOnly _permissions As IAccessPermissions
    Private ReadOnly _dbSet As IDbSet(Of Hotfix)

    Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
        MyBase.New(context, permissions)
        _permissions = permissions
        _context = context
        _dbSet = context.Hotfixes
    End Sub

    Public Overrides Function GetAll() As IQueryable(Of Hotfix)
        ' Include is applied before Filter, so the filter receives a query that already carries
        ' the eager load.
        Return _permissions.Filter(_dbSet.AsQueryable.Include(Function(h) h.Data))
    End Function
End Class
End Namespace
