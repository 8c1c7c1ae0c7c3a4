Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class UsersRepository
        Inherits GenericRepository(Of User)
        Implements IUsersRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Matches the Name column exactly and returns Nothing when no user has that name.
        ''' SingleOrDefault throws if two users share the name.
        ''' </summary>
        Public Function GetByUsername(ByVal username As String) As User Implements IUsersRepository.GetByUsername
            Return GetAll.SingleOrDefault(Function(u) u.Name = username)
        End Function

        ''' <summary>
        ''' Same lookup, keyed on UserID. Both methods go through GetAll, so any filtering it
        ''' applies holds here too.
        ''' </summary>
        Public Function GetByID(ByVal id As Integer) As User Implements IUsersRepository.GetByID
            Return GetAll.SingleOrDefault(Function(u) u.UserID = id)
        End Function
    End Class
End Namespace
