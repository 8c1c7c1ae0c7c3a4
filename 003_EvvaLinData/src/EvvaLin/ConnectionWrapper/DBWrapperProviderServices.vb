' Supplies Entity Framework provider services for the wrapper by delegating to the inner
' provider's services. Entity Framework gets a token naming the inner provider from
' GetDbProviderManifestToken and passes it to GetDbProviderManifest, which builds the inner
' manifest and wraps it. That wrapped manifest then goes to CreateDbCommandDefinition, which lets
' the inner services build the definition and wraps it so that its commands become
' DBCommandWrapper objects.
Imports EvvaLin.Data
Imports System.Data.Common
Imports System.Data.Common.CommandTrees
Imports System.Data.Entity

Namespace Global.EvvaLin.ConnectionWrapper
Class DBWrapperProviderServices
    Inherits DbProviderServices

    ''' <summary>
    ''' One shared instance, created when the type is first used.
    ''' </summary>
    Public Shared Property Instance As DBWrapperProviderServices = New DBWrapperProviderServices

    Protected Overridable ReadOnly Property DefaultWrappedProviderName As String
        Get
            Return "MySql.Data.MySqlClient"
        End Get
    End Property

    Protected Overridable ReadOnly Property ProviderInvariantName As String
        Get
            Return "LTEFProvider"
        End Get
    End Property

    Protected Overrides Function CreateDbCommandDefinition(providerManifest As DbProviderManifest, commandTree As DbCommandTree) As DbCommandDefinition
        ' The cast needs a manifest made by CreateProviderManifest, which carries the inner
        ' provider's name and manifest used on the next line.
        Dim wrappedProviderManifest As DbProviderManifestWrapper = CType(providerManifest, DbProviderManifestWrapper)

        Dim wrappedCommandDefinition As DbCommandDefinition
        wrappedCommandDefinition = Me.GetProviderServicesByName(wrappedProviderManifest.WrappedProviderManifestInvariantName).CreateCommandDefinition(wrappedProviderManifest.WrappedProviderManifest, commandTree)
        Return Me.CreateCommandDefinitionWrapper(wrappedCommandDefinition, commandTree)
    End Function

    Protected Overrides Function GetDbProviderManifest(manifestToken As String) As DbProviderManifest
        If (String.IsNullOrEmpty(manifestToken)) Then
            Throw New ArgumentNullException("manifestToken")
        End If
        ' Splits at the first semicolon: "MySql.Data.MySqlClient;5.5" gives that provider name and
        ' the token "5.5" for the inner services. A token with no semicolon goes whole to the
        ' default provider.
        Dim index As Integer = manifestToken.IndexOf(";")
        Dim wrappedProviderInvariantName As String
        Dim wrappedProviderManifestToken As String
        If (index < 0) Then
            wrappedProviderManifestToken = manifestToken
            wrappedProviderInvariantName = Me.DefaultWrappedProviderName
        Else
            wrappedProviderInvariantName = manifestToken.Substring(0, index)
            wrappedProviderManifestToken = manifestToken.Substring((index + 1))
        End If

        Dim providerServices As DbProviderServices = Me.GetProviderServicesByName(wrappedProviderInvariantName)
        Dim wrappedProviderManifest As DbProviderManifest = providerServices.GetProviderManifest(wrappedProviderManifestToken)
        Return Me.CreateProviderManifest(wrappedProviderInvariantName, wrappedProviderManifest)
    End Function

    Protected Overrides Function GetDbProviderManifestToken(connection As DbConnection) As String
        Dim wrapperConnection As DBConnectionWrapper = CType(connection, DBConnectionWrapper)
        ' The token is the inner invariant name plus ";5.5", which GetDbProviderManifest splits
        ' apart again.
        Return String.Format("{0};5.5", wrapperConnection.WrappedProviderInvariantName)
    End Function

    Protected Overridable Function CreateCommandDefinitionWrapper(wrappedCommandDefinition As DbCommandDefinition, commandTree As DbCommandTree) As DbCommandDefinitionWrapper
        Return New DbCommandDefinitionWrapper(wrappedCommandDefinition, commandTree)
    End Function

    Protected Overridable Function CreateProviderManifest(providerInvariantName As String, ProviderManifest As DbProviderManifest) As DbProviderManifest
        ' The wrapper manifest records both names: the wrapper's own invariant name and the inner
        ' provider's.
        Return New DbProviderManifestWrapper(Me.ProviderInvariantName, providerInvariantName, ProviderManifest)
    End Function

    Protected Overridable Function GetProviderServicesByName(providerInvariantName As String) As DbProviderServices
        Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(providerInvariantName)
        If (factory Is Nothing) Then
            Throw New ArgumentException("Invalid provider factory: " & providerInvariantName)
        End If
        Dim providerServices As DbProviderServices

        ' An Entity Framework provider exposes its DbProviderServices through its factory's
        ' IServiceProvider. Each missing step ends in an ArgumentException naming what is absent.
        Dim ips As IServiceProvider = TryCast(factory, IServiceProvider)
        If (ips Is Nothing) Then
            Throw New ArgumentException("Provider does not support Entity Framework - IServiceProvider is not supported")
        End If

        providerServices = CType(ips.GetService(GetType(DbProviderServices)), DbProviderServices)
        If (providerServices Is Nothing) Then
            Throw New ArgumentException("Provider does not support Entity Framework - DbProviderServices is not supported")
        End If
        Return providerServices

    End Function

End Class
End Namespace
