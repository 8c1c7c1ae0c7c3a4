Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Xml

Namespace Global.EvvaLin.ConnectionWrapper
''' <summary>
''' The real provider's manifest under the wrapper's invariant name. Every answer comes from the
''' wrapped manifest; WrappedProviderManifestInvariantName tells DBWrapperProviderServices which
''' provider builds the commands.
''' </summary>
Public Class DbProviderManifestWrapper
    Inherits DbProviderManifest

    Private ReadOnly _wrappedProviderManifest As DbProviderManifest

    Public Sub New(providerInvariantName As String, wrappedProviderManifestInvariantName As String, wrappedProviderManifest As DbProviderManifest)
        Me.ProviderInvariantName = providerInvariantName
        Me.WrappedProviderManifestInvariantName = wrappedProviderManifestInvariantName
        Me._wrappedProviderManifest = wrappedProviderManifest
    End Sub

    Public ReadOnly Property ProviderInvariantName As String
    Public ReadOnly Property WrappedProviderManifestInvariantName As String

    Public ReadOnly Property WrappedProviderManifest As DbProviderManifest
        Get
            Return _wrappedProviderManifest
        End Get
    End Property

    Public Overrides ReadOnly Property NamespaceName As String
        Get
            Return _wrappedProviderManifest.NamespaceName
        End Get
    End Property

    Public Overrides Function GetStoreTypes() As ObjectModel.ReadOnlyCollection(Of PrimitiveType)
        Return _wrappedProviderManifest.GetStoreTypes()
    End Function

    Public Overrides Function GetStoreFunctions() As ObjectModel.ReadOnlyCollection(Of EdmFunction)
        Return _wrappedProviderManifest.GetStoreFunctions()
    End Function

    Public Overrides Function GetFacetDescriptions(edmType As EdmType) As ObjectModel.ReadOnlyCollection(Of FacetDescription)
        Return _wrappedProviderManifest.GetFacetDescriptions(edmType)
    End Function

    Public Overrides Function GetEdmType(storeType As TypeUsage) As TypeUsage
        Return _wrappedProviderManifest.GetEdmType(storeType)
    End Function

    Public Overrides Function GetStoreType(edmType As TypeUsage) As TypeUsage
        Return _wrappedProviderManifest.GetStoreType(edmType)
    End Function

    Protected Overrides Function GetDbInformation(informationType As String) As XmlReader
        Return _wrappedProviderManifest.GetInformation(informationType)
    End Function

    Public Overrides Function SupportsEscapingLikeArgument(ByRef escapeCharacter As Char) As Boolean
        Return _wrappedProviderManifest.SupportsEscapingLikeArgument(escapeCharacter)
    End Function

    Public Overrides Function EscapeLikeArgument(argument As String) As String
        Return _wrappedProviderManifest.EscapeLikeArgument(argument)
    End Function
End Class
End Namespace
