Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models

Namespace Repositories
    Public Class PluginsRepository
        Inherits GenericRepository(Of Plugin)
        Implements IPluginsRepository

        Friend Sub New(ByVal context As MySQLDBContext, ByVal permissions As IAccessPermissions)
            MyBase.New(context, permissions)
        End Sub

        Public Function GetEnabledPlugins() As IList(Of Plugin) Implements IPluginsRepository.GetEnabledPlugins
            ' Only rows whose Enable field equals 1 count as enabled. ToList runs the query at
            ' once, so callers get a fixed list rather than a deferred query.
            Return GetAll.Where(Function(p) p.Enable = 1).ToList()
        End Function
    End Class
End Namespace
