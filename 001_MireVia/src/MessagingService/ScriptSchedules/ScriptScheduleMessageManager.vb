Imports EvvaLin.Interfaces
Imports MellaTia.Inform.Common.Interfaces
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.ScriptSchedules
    ''' <summary>
    ''' Schedules the scripts of the script schedule messages published on the bus: each message
    ''' becomes a row of scheduledscripts, which the server reads to run the script on the target
    ''' (computer, client, location, group or search), as RemoteCommandMessageManager does for the
    ''' agents' commands. The run is due at once (NextRun now).
    ''' </summary>
    Public Class ScriptScheduleMessageManager
        Private ReadOnly m_Settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings)
        Private ReadOnly m_ConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory

        Public Sub New(settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings), connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory)
            m_Settings = settings
            m_ConnectionFactory = connectionFactory
        End Sub

        ''' <summary>
        ''' Subscribes a scheduler of the session (objConfig) to the script schedule messages of a bus.
        ''' </summary>
        Public Shared Sub Attach(bus As IMessagingService)
            Dim scheduler As New ScriptScheduleMessageManager(Function() objConfig, New EvvaLinConnection.EvvaLinConnectionFactory())
            ' Keyed by the message class (IScriptScheduleMessage is no IMessage); every schedule
            ' message is one.
            Dim handler As Action(Of ScriptScheduleMessage) = AddressOf scheduler.Schedule
            bus.Register(Of ScriptScheduleMessage)(scheduler, Nothing, handler)
        End Sub

        ''' <summary>
        ''' The scheduledscripts column that holds the target of a message; Nothing for a target
        ''' the server cannot schedule a script on.
        ''' </summary>
        Public Shared Function TargetColumn(targetType As Constants.TargetTypes) As String
            Select Case targetType
                Case Constants.TargetTypes.Computer : Return "ComputerID"
                Case Constants.TargetTypes.Client : Return "ClientID"
                Case Constants.TargetTypes.Location : Return "LocationID"
                Case Constants.TargetTypes.Group : Return "GroupID"
                Case Constants.TargetTypes.Search : Return "SearchID"
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Writes the schedule row; returns its scheduledID (0 when nothing was written).
        ''' </summary>
        Public Function Schedule(message As IScriptScheduleMessage) As Integer
            Dim settings As EvvaLinCommon.IEvvaLinConnectionSettings = m_Settings()
            If settings Is Nothing OrElse message Is Nothing Then Return 0
            Dim column As String = TargetColumn(message.TargetType)
            If column Is Nothing OrElse message.ScriptId < 1 OrElse message.TargetId < 1 Then
                LogEvent(String.Format("Script {0} has no target the server can schedule it on ({1} {2}).", message.ScriptId, message.TargetType, message.TargetId))
                Return 0
            End If
            ' A search target is the search itself; for the others SearchID limits the target.
            Dim searchColumn As String = If(column = "SearchID", "", ", SearchID")
            Dim q As New ParameterizedQuery3 With {
                .Query = "INSERT INTO scheduledscripts (" & column & searchColumn & ", ScriptID, NextRun, `Priority`, Parameters, Exclusions, " &
                         "IncludeSubGroups, SkipOffline, OfflineOnly, WakeOffline, WakeScript, DisableTimezone, TimeZoneAdd, RunScriptonProbe, " &
                         "Disabled, Last_User, Last_Date) VALUES (@target" & If(searchColumn = "", "", ", @search") & ", @script, NOW(), @priority, " &
                         "@parameters, @exclusions, @subgroups, @skipoffline, @offlineonly, @wakeoffline, @wakescript, @notimezone, " &
                         "@timezoneadd, @onprobe, @disabled, @user, NOW()); SELECT LAST_INSERT_ID();"}
            q.Parameters.Add(New QueryParameter("@target", message.TargetId.ToString()))
            q.Parameters.Add(New QueryParameter("@search", message.LimitingSearchId.ToString()))
            q.Parameters.Add(New QueryParameter("@script", message.ScriptId.ToString()))
            q.Parameters.Add(New QueryParameter("@priority", message.Priority.ToString()))
            q.Parameters.Add(New QueryParameter("@parameters", If(message.Parameters, "")))
            q.Parameters.Add(New QueryParameter("@exclusions", If(message.Exclusions, "")))
            q.Parameters.Add(New QueryParameter("@subgroups", Flag(message.IncludeSubGroups)))
            q.Parameters.Add(New QueryParameter("@skipoffline", Flag(message.SkipOffline)))
            q.Parameters.Add(New QueryParameter("@offlineonly", Flag(message.OfflineOnly)))
            q.Parameters.Add(New QueryParameter("@wakeoffline", Flag(message.WakeOffline)))
            q.Parameters.Add(New QueryParameter("@wakescript", message.WakeScriptId.ToString()))
            q.Parameters.Add(New QueryParameter("@notimezone", Flag(message.DisableTimeZone)))
            q.Parameters.Add(New QueryParameter("@timezoneadd", Flag(message.TimeZoneAdd)))
            q.Parameters.Add(New QueryParameter("@onprobe", Flag(message.RunScriptOnProbe)))
            q.Parameters.Add(New QueryParameter("@disabled", Flag(message.Disabled)))
            q.Parameters.Add(New QueryParameter("@user", If(message.User, "")))
            Try
                Using cn As EvvaLinCommon.IEvvaLinConnection = m_ConnectionFactory.CreateConnection(settings)
                    Dim id As Integer
                    If Integer.TryParse(cn.ExecuteScalarQuery(q), id) Then Return id
                End Using
            Catch ex As Exception
                LogEvent(String.Format("Unable to schedule script {0} on {1} {2}: {3}", message.ScriptId, message.TargetType, message.TargetId, ex.Message))
            End Try
            Return 0
        End Function

        Private Shared Function Flag(value As Boolean) As String
            Return If(value, "1", "0")
        End Function
    End Class
End Namespace
