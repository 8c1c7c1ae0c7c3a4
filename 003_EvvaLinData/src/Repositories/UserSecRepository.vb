Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class UserSecRepository
        Inherits GenericRepository(Of UserSecEntry)
        Implements IUserSecRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Each query here starts from GetAll and adds a Where clause. The result stays an
        ''' IQueryable, so nothing runs until the caller enumerates it. Callers may add further
        ''' filters, which still run in the database.
        ''' </summary>
        Public Function GetByUserId(ByVal userId As Integer) As IQueryable(Of UserSecEntry) Implements IUserSecRepository.GetByUserId
            Return GetAll().Where(Function(us) us.UserID = userId)
        End Function

        Public Function GetByUserIdClientId(ByVal userId As Integer, ByVal clientId As Integer) As IQueryable(Of UserSecEntry) Implements IUserSecRepository.GetByUserIdClientId
            ' Both conditions must hold, so a user's entries for other clients are left out. When
            ' nothing matches, an empty result is returned, not Nothing.
            Return GetAll().Where(Function(us) us.UserID = userId AndAlso us.ClientID = clientId)
        End Function

        Public Function GetByUserIdComputerId(ByVal userId As Integer, ByVal computerId As Integer) As IQueryable(Of UserSecEntry) Implements IUserSecRepository.GetByUserIdComputerId
            Return GetAll().Where(Function(us) us.UserID = userId AndAlso us.ComputerID = computerId)
        End Function
    End Class
End Namespace
