Imports Xunit

Namespace EvvaLinCommon
    ''' <summary>
    ''' The connection factory of the sign-in (MireVia's EvvaLinConnectionFactory): the server name
    ''' decides between a direct MySQL connection and the web connection to the product server.
    ''' </summary>
    <Collection(Server.ServerCollection.Name)>
    Public Class ConnectionFactoryTests
        Private ReadOnly _server As Server.ServerStandIn

        Public Sub New(server As Server.ServerStandIn)
            _server = server
        End Sub

        <Fact>
        Public Sub CreateConnection_ChoosesDirectForAServerName_AndWebForAnHttpAddress()
            Dim factory As New Global.MireVia.EvvaLinConnection.EvvaLinConnectionFactory()

            Using direct = factory.CreateConnection(New Settings With {.ServerName = "127.0.0.1"})
                Assert.IsType(Of Global.EvvaLin.Data.DirectConnection.DirectConnection)(direct)
                Assert.Equal("1", direct.ExecuteScalarQuery("SELECT 1"))
            End Using

            Using web = factory.CreateConnection(New Settings With {.ServerName = _server.Address & "/"})
                Assert.IsType(Of Global.MireVia.EvvaLinConnection.WebConnection)(web)
                Assert.Equal("1", web.ExecuteScalarQuery("SELECT 1"))
            End Using
        End Sub

        <Fact>
        Public Sub CreateConnectionString_KeepsAPasswordWithASemicolonWhole()
            Dim built As String = New StringFactory().Build(New Settings With {.ServerName = "127.0.0.1", .Password = "Spring;2024"})

            Assert.Equal("Spring;2024", New MySql.Data.MySqlClient.MySqlConnectionStringBuilder(built).Password)
        End Sub

        <Fact>
        Public Sub CreateConnectionString_AsksForSslWhenTheSettingsAskForEncryption()
            Dim built As String = New StringFactory().Build(New Settings With {.ServerName = "127.0.0.1", .Encrypt = True})

            Assert.Equal(MySql.Data.MySqlClient.MySqlSslMode.Required, New MySql.Data.MySqlClient.MySqlConnectionStringBuilder(built).SslMode)
        End Sub

        Private Class StringFactory
            Inherits Global.MireVia.EvvaLinConnection.EvvaLinConnectionFactory
            Public Function Build(settings As Global.EvvaLinCommon.IEvvaLinConnectionSettings) As String
                Return CreateConnectionString(settings)
            End Function
        End Class

        Private Class Settings
            Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings
            Public Property ServerName As String Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.ServerName
            Public Property Port As Integer = 3306 Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Port
            Public Property Database As String = "evvalin" Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Database
            Public Property Username As String = "admin" Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Username
            Public Property Password As String = "admin" Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Password
            Public Property WebUsername As String = "admin" Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.WebUsername
            Public Property WebPassword As String = "admin" Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.WebPassword
            Public Property Encrypt As Boolean Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Encrypt
            Public Property Compression As Boolean Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Compression
            Public Property SlowLink As Boolean Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.SlowLink
            Public Property MaxPool As Integer = 5 Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.MaxPool
            Public Property Pooling As Boolean = True Implements Global.EvvaLinCommon.IEvvaLinConnectionSettings.Pooling
        End Class
    End Class
End Namespace
