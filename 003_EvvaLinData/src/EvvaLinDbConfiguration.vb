Imports System.Data.Common
Imports System.Data.Entity.Infrastructure.DependencyResolution

''' <summary>
''' Entity Framework 6 looks provider services up through its dependency resolvers, where the
''' Entity Framework of System.Data.Entity asked the ADO.NET factory (as IServiceProvider). This
''' configuration, found by Entity Framework beside MySQLDBContext, adds that lookup back, so the
''' connection wrapper (LTEFProvider) and the MySQL provider it wraps are found as before.
''' </summary>
Public Class EvvaLinDbConfiguration
    Inherits DbConfiguration

    Public Sub New()
        AddDependencyResolver(New ProviderFactoryServicesResolver)
    End Sub

    ''' <summary>
    ''' DbProviderServices of the factory registered under the invariant name; Nothing when none
    ''' is registered or it offers none.
    ''' </summary>
    Private Class ProviderFactoryServicesResolver
        Implements IDbDependencyResolver

        Public Function GetService(type As Type, key As Object) As Object Implements IDbDependencyResolver.GetService
            Dim invariantName As String = TryCast(key, String)
            If type IsNot GetType(DbProviderServices) OrElse String.IsNullOrEmpty(invariantName) Then
                Return Nothing
            End If
            Dim factory As DbProviderFactory
            Try
                factory = DbProviderFactories.GetFactory(invariantName)
            Catch ex As ArgumentException
                Return Nothing
            End Try
            Dim provider As IServiceProvider = TryCast(factory, IServiceProvider)
            If provider Is Nothing Then
                Return Nothing
            End If
            Return provider.GetService(GetType(DbProviderServices))
        End Function

        Public Function GetServices(type As Type, key As Object) As IEnumerable(Of Object) Implements IDbDependencyResolver.GetServices
            Dim service As Object = GetService(type, key)
            If service Is Nothing Then
                Return Enumerable.Empty(Of Object)()
            End If
            Return {service}
        End Function
    End Class
End Class
