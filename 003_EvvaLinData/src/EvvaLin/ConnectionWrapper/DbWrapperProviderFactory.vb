Imports System.Data.Common
Imports System.Configuration

Namespace Global.EvvaLin.ConnectionWrapper
''' <summary>
''' The ADO.NET factory of DBConnectionWrapper, registered in DbProviderFactories under the
''' invariant name LTEFProvider by DBProviderConfiguration. Entity Framework finds the provider
''' services through it (IServiceProvider), as it does for the wrapped MySQL provider.
''' </summary>
Public Class DbWrapperProviderFactory
    Inherits DbProviderFactory
    Implements IServiceProvider

    Public Shared ReadOnly Instance As New DbWrapperProviderFactory

    ''' <summary>
    ''' Adds a row to the DbProviderFactories table of this process (the system.data section),
    ''' unless one with this invariant name is there already.
    ''' </summary>
    Public Shared Sub RegisterProvider(name As String, invariantName As String, factoryType As Type)
        Dim configTable As DataTable = CType(ConfigurationManager.GetSection("system.data"), DataSet).Tables("DbProviderFactories")

        For Each row As DataRow In configTable.Rows
            If String.Equals(CStr(row("InvariantName")), invariantName, StringComparison.OrdinalIgnoreCase) Then
                Return
            End If
        Next

        configTable.Rows.Add(name, name, invariantName, factoryType.AssemblyQualifiedName)
    End Sub

    ''' <summary>
    ''' Rows come back through IEvvaLinConnection as one DataSet; the base adapter fills from the
    ''' command's reader.
    ''' </summary>
    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New DbWrapperDataAdapter
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return MySql.Data.MySqlClient.MySqlClientFactory.Instance.CreateParameter()
    End Function

    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(DbProviderServices) Then
            Return DBWrapperProviderServices.Instance
        End If
        Return Nothing
    End Function

    Private Class DbWrapperDataAdapter
        Inherits DbDataAdapter
    End Class
End Class
End Namespace
