Imports EvvaLin.Interfaces
Imports EvvaLinCommon.Configuration.Models
Imports Newtonsoft.Json

Namespace EvvaLinCommon.Configuration.Models
    ''' <summary>
    ''' How often agents report to the database and which of them keep a live connection.
    ''' </summary>
    Public Class HeartbeatSettings
        Public Property DatabaseUpdateIntervalSeconds As Integer = 30
        Public Property ForceFasTalk As Boolean
        Public Property ForceScriptKeepAlive As Boolean
    End Class

    ''' <summary>
    ''' The replication (slave) database server that reads are sent to.
    ''' </summary>
    Public Class ReplicationSettings
        Public Property SlaveServerAddress As String = ""
        Public Property SlaveServerPort As Integer = 3306
        Public Property ReplicationUser As String = ""

        <JsonIgnore>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Not String.IsNullOrWhiteSpace(SlaveServerAddress) AndAlso SlaveServerPort > 0 AndAlso SlaveServerPort <= 65535
            End Get
        End Property
    End Class

    Public Class AdvancedConfig
        Public Property Heartbeat As New HeartbeatSettings
        Public Property Replication As New ReplicationSettings
        Public Property VisioneersUserExpereienceEnabled As Boolean
    End Class

    ''' <summary>
    ''' A request to the server to test the connection to a replication server.
    ''' </summary>
    Public Class AutomationServerTestReplicationCommand
        Public Property Id As String = Guid.NewGuid().ToString("N")
        Public Property Parameters As ReplicationSettings
    End Class

    ''' <summary>
    ''' The server's answer to a replication test. Pending: not yet taken up; Configured: the
    ''' server set up the test and waits for the replication server; then Success or an error.
    ''' </summary>
    Public Class ReplicationTestResult
        Public Enum Statuses
            Pending = 0
            Configured = 1
            Success = 2
            Configured_Errors = 3
        End Enum

        Public Property Id As String
        Public Property Status As Statuses
        Public Property Message As String = ""
        Public Property TestDate As DateTime
    End Class
End Namespace

Namespace EvvaLinCommon.Configuration.Repositories
    ''' <summary>
    ''' Server settings kept as rows of the properties table (Name, Value).
    ''' </summary>
    Public MustInherit Class PropertiesStore
        Private ReadOnly _settings As IEvvaLinConnectionSettings
        Private ReadOnly _factory As IEvvaLinConnectionFactory

        Protected Sub New(settings As IEvvaLinConnectionSettings, factory As IEvvaLinConnectionFactory)
            _settings = settings
            _factory = factory
        End Sub

        Protected Function ReadProperty(name As String, defaultValue As String) As String
            Using connection As IEvvaLinConnection = _factory.CreateConnection(_settings)
                Dim query As New ParameterizedQuery With {.Query = "SELECT `Value` FROM `properties` WHERE `Name`=@name;"}
                query.Parameters.Add(New QueryParameter("@name", name))
                Dim value As String = connection.ExecuteScalarQuery(query)
                Return If(value Is Nothing, defaultValue, value)
            End Using
        End Function

        Protected Sub WriteProperty(name As String, value As String)
            Using connection As IEvvaLinConnection = _factory.CreateConnection(_settings)
                Dim query As New ParameterizedQuery With {.Query = "INSERT INTO `properties` (`Name`, `Value`) VALUES (@name, @value) ON DUPLICATE KEY UPDATE `Value`=VALUES(`Value`);"}
                query.Parameters.Add(New QueryParameter("@name", name))
                query.Parameters.Add(New QueryParameter("@value", value))
                connection.ExecuteNonQuery(query)
            End Using
        End Sub
    End Class

    Public Class AdvancedConfigRepository
        Inherits PropertiesStore

        Public Sub New(settings As IEvvaLinConnectionSettings, factory As IEvvaLinConnectionFactory)
            MyBase.New(settings, factory)
        End Sub

        Public Function [Get]() As AdvancedConfig
            Dim config As New AdvancedConfig
            Integer.TryParse(ReadProperty("HeartbeatDBUpdateInterval", "30"), config.Heartbeat.DatabaseUpdateIntervalSeconds)
            config.Heartbeat.ForceFasTalk = ReadProperty("HeartbeatForceFasTalk", "0") = "1"
            config.Heartbeat.ForceScriptKeepAlive = ReadProperty("HeartbeatForceScriptKeepAlive", "0") = "1"
            config.Replication.SlaveServerAddress = ReadProperty("ReplicationSlaveAddress", "")
            Integer.TryParse(ReadProperty("ReplicationSlavePort", "3306"), config.Replication.SlaveServerPort)
            config.Replication.ReplicationUser = ReadProperty("ReplicationUser", "")
            config.VisioneersUserExpereienceEnabled = ReadProperty("UserExperienceEnabled", "0") = "1"
            Return config
        End Function

        Public Sub [Set](config As AdvancedConfig)
            WriteProperty("HeartbeatDBUpdateInterval", config.Heartbeat.DatabaseUpdateIntervalSeconds.ToString())
            WriteProperty("HeartbeatForceFasTalk", If(config.Heartbeat.ForceFasTalk, "1", "0"))
            WriteProperty("HeartbeatForceScriptKeepAlive", If(config.Heartbeat.ForceScriptKeepAlive, "1", "0"))
            WriteProperty("ReplicationSlaveAddress", config.Replication.SlaveServerAddress)
            WriteProperty("ReplicationSlavePort", config.Replication.SlaveServerPort.ToString())
            WriteProperty("ReplicationUser", config.Replication.ReplicationUser)
            WriteProperty("UserExperienceEnabled", If(config.VisioneersUserExpereienceEnabled, "1", "0"))
        End Sub
    End Class

    ''' <summary>
    ''' Asks the server (through the properties table) to test a replication server and reads its
    ''' answer: the request goes to ReplicationTestRequest, the server writes ReplicationTestResult.
    ''' </summary>
    Public Class AutomationServerTestFunctions
        Inherits PropertiesStore

        Public Sub New(settings As IEvvaLinConnectionSettings, factory As IEvvaLinConnectionFactory)
            MyBase.New(settings, factory)
        End Sub

        Public Function StartReplicationConnectionTestAsync(command As AutomationServerTestReplicationCommand) As Task
            Return Task.Run(Sub() WriteProperty("ReplicationTestRequest", JsonConvert.SerializeObject(command)))
        End Function

        ''' <summary>
        ''' Pending until the server has answered this very request.
        ''' </summary>
        Public Function GetReplicationConnectionTestResult(command As AutomationServerTestReplicationCommand) As ReplicationTestResult
            Dim text As String = ReadProperty("ReplicationTestResult", "")
            Dim result As ReplicationTestResult = Nothing
            If text <> "" Then
                Try
                    result = JsonConvert.DeserializeObject(Of ReplicationTestResult)(text)
                Catch ex As JsonException
                End Try
            End If
            If result Is Nothing OrElse result.Id <> command.Id Then
                result = New ReplicationTestResult With {.Id = command.Id, .Status = ReplicationTestResult.Statuses.Pending, .Message = "Waiting for the server"}
            End If
            Return result
        End Function
    End Class
End Namespace
