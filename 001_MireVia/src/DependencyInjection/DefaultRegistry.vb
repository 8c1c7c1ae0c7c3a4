Imports Automate.HttpClients
Imports EvvaLin.Interfaces
Imports EvvaLin.RepositoryAccess
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ControlCenter
Imports MireVia.MessagingService.Interfaces
Imports MireVia.RemoteConnections.Tunnels
Imports MireVia.RemoteConnections.Tunnels.Interfaces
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
            Me.For(Of RepositoryAccessCached)().Use("the cached repository access", Function(c) DirectCast(c.GetInstance(Of IRepositoryAccessCached)(), RepositoryAccessCached))

            ' What the commands and view models take: the objects of the signed-in session that
            ' StartMe makes (main back channel, cache, log, configuration, message bus).
            Me.For(Of db)().Use("the main back channel", Function(c) objdbMain)
            Me.For(Of IDb)().Use("the main back channel", Function(c) objdbMain)
            Me.For(Of Interfaces.IDb)().Use("the main back channel", Function(c) objdbMain)
            Me.For(Of clsCache)().Use("the session cache", Function(c) objCache)
            Me.For(Of ILogger)().Use("the console log", Function(c) g_Logger)
            Me.For(Of EvvaLinCommon.IEvvaLinConnectionSettings)().Use("the signed-in configuration", Function(c) objConfig)
            Me.For(Of EvvaLinCommon.IEvvaLinConnectionFactory)().Use(Of EvvaLinConnection.EvvaLinConnectionFactory)()
            Me.For(Of IMessagingService)().Use("the message bus", Function(c) MessagingService.MessagingService.Instance)
            Me.For(Of EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory)().Use("the REST unit of work", Function(c) New EvvaLin.Data.Access.UnitOfWorkFactory(objConfig.WebServerAddress, objConfig.Username, objConfig.Password)).Singleton()
            Me.For(Of IWindowService)().Use(Of IxbeDor.Services.WindowService.WindowService)().Singleton()
            Me.For(Of IOpenWindow)().Use(Of OpenWindow)().Singleton()
            Me.For(Of ITunnelManager)().Use(Of TunnelManager)().Singleton()
            Me.For(Of EvvaLin.Repositories.IGroupRepository)().Use(Of EvvaLin.Repositories.REST.GroupRepository)()

            ' Data access: ControlCenterDAL (SQL over the back channel) serves a dal, ControlCenterREST
            ' (the server's REST API) a restDal; RestDalPolicy picks by the parameter's name.
            Me.For(Of ControlCenterDAL)().Use(Of ControlCenterDAL)().Singleton()
            Me.For(Of ControlCenterREST)().Use(Of ControlCenterREST)().Singleton()
            Me.For(Of IControlCenterDAL)().Use("the SQL data access", Function(c) c.GetInstance(Of ControlCenterDAL)())
            Me.For(Of IControlCenterDAL)().Add("the REST data access", Function(c) c.GetInstance(Of ControlCenterREST)()).Named(RestDalPolicy.RestDalName)
            Me.For(Of Interfaces.IControlCenterDAL)().Use("the SQL data access", Function(c) c.GetInstance(Of ControlCenterDAL)())
            Me.For(Of Interfaces.IControlCenterDAL)().Add("the REST data access", Function(c) c.GetInstance(Of ControlCenterREST)()).Named(RestDalPolicy.RestDalName)
            Me.Policies.Add(New RestDalPolicy())
        End Sub

#End Region

    End Class
End Namespace
