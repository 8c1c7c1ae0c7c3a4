Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    ''' <summary>
    ''' Looks up blacklisted services by name on top of the generic repository's full list.
    ''' </summary>
    Public Class AutoServiceBlackListRepository
        Inherits GenericRepository(Of AutoServiceBlackList)
        Implements IAutoServiceBlacklistRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetByName(ServiceName As String) As AutoServiceBlackList Implements IAutoServiceBlacklistRepository.GetByName
            ' Returns Nothing when no entry has the name, and throws InvalidOperationException
            ' when two or more entries share it.
            Return GetAll.SingleOrDefault(Function(aSB) aSB.ServiceName = ServiceName)
        End Function
    End Class
End Namespace
