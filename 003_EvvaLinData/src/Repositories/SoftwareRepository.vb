Imports System.Data.Entity
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class SoftwareRepository
        Inherits GenericRepository(Of Software)
        Implements ISoftwareRepository

        Private _context As MySQLDBContext
        Private _permissions As IAccessPermissions
        ''' <summary>
        ''' Taken from context.Software so that GetAll can build its query straight from this set.
        ''' </summary>
        Private _dbSet As IDbSet(Of Software)

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
            _context = context
            _permissions = permissions
            _dbSet = context.Software
        End Sub

        Public Function GetByID(ByVal id As Long) As Software Implements ISoftwareRepository.GetByID
            Return Me.GetAll.SingleOrDefault(Function(s) s.AppID = id)
        End Function

        ''' <summary>
        ''' Overrides the base query. Rows pass through the permission filter first, then Include
        ''' adds BlackList and WhiteList so they load in the same query. GetByID relies on this, so
        ''' a fetched Software arrives with both lists filled.
        ''' </summary>
        Public Overrides Function GetAll() As IQueryable(Of Software)
            Return _permissions.Filter(Of Software)(_dbSet.AsQueryable()).Include(Of ApplicationBlackList)(
                Function(s) s.BlackList).Include(Of ApplicationWhiteList)(Function(s) s.WhiteList)
        End Function
    End Class
End Namespace
