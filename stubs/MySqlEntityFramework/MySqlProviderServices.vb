' Stand-in for the DbProviderServices of MySQL Connector/NET's Entity Framework provider: turns
' Entity Framework command trees into MySQL commands.

Public Class MySqlProviderServices
    Inherits DbProviderServices

    Public Shared ReadOnly Instance As New MySqlProviderServices

    Protected Overrides Function CreateDbCommandDefinition(providerManifest As DbProviderManifest, commandTree As DbCommandTree) As DbCommandDefinition
        Return CreateCommandDefinition(CreateCommand(commandTree))
    End Function

    ''' <summary>
    ''' The MySQL command for a tree: its text from MySqlSqlGenerator and one parameter per query
    ''' parameter of the tree and per value of an insert, update or delete.
    ''' </summary>
    Friend Function CreateCommand(commandTree As DbCommandTree) As MySqlCommand
        Dim generator As New MySqlSqlGenerator
        Dim command As New MySqlCommand With {
            .CommandText = generator.Generate(commandTree),
            .CommandType = CommandType.Text
        }
        For Each queryParameter In commandTree.Parameters
            command.Parameters.Add(New MySqlParameter With {.ParameterName = queryParameter.Key})
        Next
        For Each valueParameter In generator.ValueParameters
            command.Parameters.Add(New MySqlParameter With {.ParameterName = valueParameter.Key, .Value = valueParameter.Value})
        Next
        Return command
    End Function

    Protected Overrides Function GetDbProviderManifestToken(connection As DbConnection) As String
        Dim version As String = connection.ServerVersion
        Return If(String.IsNullOrEmpty(version), "5.5", version)
    End Function

    Protected Overrides Function GetDbProviderManifest(manifestToken As String) As DbProviderManifest
        Return New MySqlProviderManifest(manifestToken)
    End Function
End Class

''' <summary>
''' The ADO.NET factory of MySQL with Entity Framework support: MySqlClientFactory's connections, and
''' MySqlProviderServices when asked (as IServiceProvider) for DbProviderServices. Registered under
''' the invariant name MySql.Data.MySqlClient in the system.data DbProviderFactories section.
''' </summary>
Public Class MySqlProviderFactory
    Inherits DbProviderFactory
    Implements IServiceProvider

    Public Shared ReadOnly Instance As New MySqlProviderFactory

    Public Overrides Function CreateConnection() As DbConnection
        Return MySqlClientFactory.Instance.CreateConnection()
    End Function

    Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(DbProviderServices) Then
            Return MySqlProviderServices.Instance
        End If
        Return Nothing
    End Function
End Class
