Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    ''' <summary>
    ''' Adds no members of its own. Every operation comes from GenericRepository(Of LT_Script),
    ''' which gets the context and permissions from this constructor.
    ''' </summary>
    Public Class CurrentScriptsRepository
        Inherits GenericRepository(Of LT_Script)
        Implements ICurrentScriptsRepository

        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

    End Class
End Namespace
