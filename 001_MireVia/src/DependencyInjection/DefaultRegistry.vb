Imports Automate.HttpClients
Imports EvvaLin.RepositoryAccess
Imports StructureMap

Namespace DependencyInjection
    ''' <summary> Dependency Injection Default Registry. </summary>
    ''' <seealso cref="StructureMap.Registry" />
    Public Class DefaultRegistry
        Inherits Registry

#Region "Constructors"

        ''' <summary> Initializes a new instance of the <see cref="DefaultRegistry" /> class. </summary>
        ''' <param name="settings"> The settings. </param>
        Public Sub New(settings As RegistrySettings)
            ' The whole container shares the one client instance passed in through settings.
            Me.For(Of IHttpClient)().Use(settings.HttpClient).Singleton()
            ' One RepositoryAccessCached serves every consumer, so all consumers see the same
            ' cached entities.
            Me.For(Of IRepositoryAccessCached)().Use(Of RepositoryAccessCached)().Singleton()
        End Sub

#End Region

    End Class
End Namespace
