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
    ''' Adds a row to the DbProviderFactories table of this process, unless one with this
    ''' invariant name is there already. The table is the one DbProviderFactories reads its
    ''' factories from (built once from the system.data configuration section).
    ''' </summary>
    Public Shared Sub RegisterProvider(name As String, invariantName As String, factoryType As Type)
        Dim providerTable As DataTable = Nothing
        Dim getProviderTable As Reflection.MethodInfo = GetType(DbProviderFactories).GetMethod("GetProviderTable", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If getProviderTable IsNot Nothing Then
            providerTable = TryCast(getProviderTable.Invoke(Nothing, Nothing), DataTable)
        End If
        If providerTable Is Nothing Then
            providerTable = CType(ConfigurationManager.GetSection("system.data"), DataSet).Tables("DbProviderFactories")
        End If

        For Each row As DataRow In providerTable.Rows
            If String.Equals(CStr(row("InvariantName")), invariantName, StringComparison.OrdinalIgnoreCase) Then
                Return
            End If
        Next

        ' Other threads may be searching the live table: the row goes into a copy, which then
        ' takes its place, so no search meets a half-updated index.
        Dim tableField As Reflection.FieldInfo = GetType(DbProviderFactories).GetField("_providerTable", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        If tableField IsNot Nothing AndAlso tableField.GetValue(Nothing) Is providerTable Then
            Dim copy As DataTable = providerTable.Copy()
            copy.Rows.Add(name, name, invariantName, factoryType.AssemblyQualifiedName)
            tableField.SetValue(Nothing, copy)
        Else
            providerTable.Rows.Add(name, name, invariantName, factoryType.AssemblyQualifiedName)
        End If
    End Sub

    ''' <summary>
    ''' A wrapper connection without an EvvaLin connection factory: it takes a connection string
    ''' (Entity Framework clones its connection this way for the database initialization pass,
    ''' which runs no command here) but runs commands only when made with a factory and settings.
    ''' </summary>
    Public Overrides Function CreateConnection() As DbConnection
        Return New DBConnectionWrapper(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Rows come back through IEvvaLinConnection as one DataSet; the base adapter fills from the
    ''' command's reader.
    ''' </summary>
    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New DbWrapperDataAdapter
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
