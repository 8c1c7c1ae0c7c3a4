' Monitor repository whose reads also load each monitor's History in the same query, while add,
' delete and update come unchanged from the base class. It stores its own context, permissions and
' set because the base fields are private.
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Models
Imports System.Data.Entity

Namespace Repositories
''' <summary>
''' Filter Monitor entities filtered using IAccessPermissions
''' </summary>
Public Class MonitorsRepository
    Inherits GenericRepository(Of Monitor)

    Private ReadOnly _context As MySQLDBContext
    Private ReadOnly _permissions As IAccessPermissions
    Private ReadOnly _dbSet As IDbSet(Of Monitor)

    Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
        MyBase.New(context, permissions)
        _permissions = permissions
        _context = context
        _dbSet = context.Monitors
    End Sub

    Public Overrides Function GetAll() As IQueryable(Of Monitor)
        ' Include is applied after Filter, so History is only eagerly loaded if Filter still
        ' returns an Entity Framework query.
        Return _permissions.Filter(_dbSet.AsQueryable).Include(Function(m) m.History)
    End Function
End Class
End Namespace
