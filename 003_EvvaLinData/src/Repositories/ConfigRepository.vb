Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class ConfigRepository
        Inherits GenericRepository(Of Config)
        Implements IConfigRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        ''' <summary>
        ''' Gets the Config. This is a single record table, so only one (or none) will ever return for this from the DB.
        ''' </summary>
        Public Function GetConfig() As Config Implements IConfigRepository.GetConfig
            Return GetAll.SingleOrDefault
        End Function

        ''' <summary>
        ''' This will throw a NotImplementedException, Config table does not allow a new record to be added via Evvalin.
        ''' </summary>
        Public Overrides Sub Add(entity As Config)
            Throw New NotImplementedException
        End Sub

        ''' <summary>
        ''' This will throw a NotImplementedException, Config table does not allow a record to be deleted via Evvalin.
        ''' </summary>
        Public Overrides Sub Delete(entity As Config)
            Throw New NotImplementedException
        End Sub
    End Class
End Namespace
