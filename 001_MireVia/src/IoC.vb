Imports StructureMap

Imports MireVia.DependencyInjection

''' <summary>
''' The service container (StructureMap) of the session: made on first use from the signed-in
''' configuration with DefaultRegistry (the REST client of the server and the cached repository
''' access).
''' </summary>
Public NotInheritable Class IoC
    Private Sub New()
    End Sub

    Private Shared s_Container As IContainer
    Private Shared ReadOnly s_Lock As New Object

    Public Shared Property Instance As IContainer
        Get
            If s_Container Is Nothing Then
                SyncLock s_Lock
                    If s_Container Is Nothing Then s_Container = New Container(New DefaultRegistry(CreateSettings()))
                End SyncLock
            End If
            Return s_Container
        End Get
        Set(value As IContainer)
            SyncLock s_Lock
                s_Container = value
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' The server's REST address and the web credentials of the session.
    ''' </summary>
    Private Shared Function CreateSettings() As RegistrySettings
        Dim baseAddress As String = objConfig.WebServerAddress
        Dim settings As New RegistrySettings With {
            .ServerBaseAddress = baseAddress,
            .TokenUrl = baseAddress.TrimEnd("/"c) & "/Evvalin/token",
            .Username = objConfig.Username,
            .Password = objConfig.Password
        }
        settings.HttpClient = New Global.HttpClients.AutomateHttpClient(settings.ServerBaseAddress, settings.TokenUrl, settings.Username, settings.Password)
        Return settings
    End Function
End Class
