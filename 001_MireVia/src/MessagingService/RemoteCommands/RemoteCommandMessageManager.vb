Imports EvvaLin.Interfaces
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' Sends the remote command messages published on the bus to the agents: a computer's command
    ''' becomes a row of the commands table (the agent collects it); a client's, location's, group's
    ''' or search's command is handed to the server's sp_RunCommand* procedure, which queues it for
    ''' each computer the user may reach there. The answers of the computers' commands are published
    ''' back on the bus as RemoteCommand.ModifiedMessage (Follow, CheckFinished).
    ''' </summary>
    Public Class RemoteCommandMessageManager
        Private ReadOnly m_Settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings)
        Private ReadOnly m_ConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory

        Public Sub New(settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings), connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory)
            m_Settings = settings
            m_ConnectionFactory = connectionFactory
        End Sub

        ''' <summary>
        ''' Subscribes a dispatcher of the session (objConfig) to the remote command messages of a bus.
        ''' </summary>
        Public Shared Sub Attach(bus As IMessagingService)
            Dim dispatcher As New RemoteCommandMessageManager(Function() objConfig, New EvvaLinConnection.EvvaLinConnectionFactory())
            Dim handler As Action(Of IRemoteCommandMessage) = AddressOf dispatcher.Send
            bus.Register(Of IRemoteCommandMessage)(dispatcher, Nothing, handler)
        End Sub

        ''' <summary>
        ''' The name of a command's target (computer, client, location or group) for messages and
        ''' logs; "Type id" when it has no name.
        ''' </summary>
        Public Shared Function GetTargetName(targetType As Constants.TargetTypes, targetId As Integer, objdb As db) As String
            Dim name As String = ""
            Select Case targetType
                Case Constants.TargetTypes.Computer : name = getComputerName(targetId, objdb)
                Case Constants.TargetTypes.Client : name = getClientName(targetId, "", objdb)
                Case Constants.TargetTypes.Location : name = getLocationName(targetId, "", objdb)
                Case Constants.TargetTypes.Group : name = getGroupName(targetId, objdb)
            End Select
            If String.IsNullOrEmpty(name) Then name = targetType.ToString() & " " & targetId
            Return name
        End Function

        Private Shared ReadOnly s_Followed As New List(Of Integer)
        Private Shared s_Timer As Timers.Timer

        ''' <summary>
        ''' Follows a queued command (its CmdID) until its agent answers: every two seconds
        ''' CheckFinished publishes what came back.
        ''' </summary>
        Public Shared Sub Follow(cmdId As Integer)
            If cmdId <= 0 Then Return
            SyncLock s_Followed
                If Not s_Followed.Contains(cmdId) Then s_Followed.Add(cmdId)
                If s_Timer Is Nothing Then
                    s_Timer = New Timers.Timer(2000)
                    AddHandler s_Timer.Elapsed, Sub() CheckFinished()
                    s_Timer.Start()
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' Publishes a RemoteCommand.ModifiedMessage, with the status and output of the commands row,
        ''' for each followed command its agent has answered (status above 2: 3 done, 4 failed), and
        ''' stops following it. Returns how many were published.
        ''' </summary>
        Public Shared Function CheckFinished() As Integer
            Dim ids As Integer()
            SyncLock s_Followed
                ids = s_Followed.ToArray()
            End SyncLock
            If ids.Length = 0 OrElse objConfig Is Nothing Then Return 0
            Dim q As New ParameterizedQuery3 With {.Query = "SELECT CmdID, ComputerID, Command, Status, Parameters, Output FROM commands WHERE Status > 2 AND CmdID IN (" &
                String.Join(",", ids.Select(Function(id, i) "@id" & i)) & ");"}
            For i As Integer = 0 To ids.Length - 1
                q.Parameters.Add(New QueryParameter("@id" & i, ids(i).ToString()))
            Next
            Dim published As Integer = 0
            Try
                Using cn As EvvaLinCommon.IEvvaLinConnection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                    Dim ds As DataSet = cn.ExecuteQuery(q)
                    If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return 0
                    For Each row As DataRow In ds.Tables(0).Rows
                        Dim message As New InternalCommands.RemoteCommand.ModifiedMessage(CInt(row("CmdID")), CInt(row("ComputerID")), Constants.TargetTypes.Computer,
                            CType(CInt(row("Command")), EvvaLinCommon.ManagedEnums.RemoteCommandIDs), CType(CInt(row("Status")), EvvaLinCommon.ManagedEnums.RemoteCommandStatus),
                            Convert.ToString(row("Parameters")), InternalCommands.RemoteCommand.ModifiedMessage.ModifiedAttribute.RemoteCommandStatus) With {.Output = Convert.ToString(row("Output"))}
                        SyncLock s_Followed
                            s_Followed.Remove(message.CommandId)
                        End SyncLock
                        MessagingService.Instance.Publish(message)
                        published += 1
                    Next
                End Using
            Catch ex As Exception
                LogEvent("Unable to read the answers of the queued commands: " & ex.Message)
            End Try
            Return published
        End Function

        Public Sub Send(message As IRemoteCommandMessage)
            Dim settings As EvvaLinCommon.IEvvaLinConnectionSettings = m_Settings()
            If settings Is Nothing Then Return
            Dim userId As String = If(g_Permissions IsNot Nothing AndAlso g_Permissions.User IsNot Nothing, g_Permissions.User.UserID.ToString(), "0")
            Dim command As String = CInt(message.RemoteCommandID).ToString()
            Dim q As New ParameterizedQuery3
            Select Case message.TargetType
                Case Constants.TargetTypes.Computer
                    q.Query = "INSERT INTO commands (ComputerID, Command, Parameters, FastTalk, Status) VALUES (@target, @command, @args, @fasttalk, 0);"
                    q.Parameters.Add(New QueryParameter("@fasttalk", message.FastTalk.ToString()))
                Case Constants.TargetTypes.Client
                    q.Query = "call sp_RunCommandClient(@target, @command, @args, @userId);"
                Case Constants.TargetTypes.Location
                    q.Query = "call sp_RunCommandLocation(@target, @command, @args, @userId);"
                Case Constants.TargetTypes.Group
                    q.Query = "call sp_RunCommandGroup(@target, @command, @args, @userId);"
                Case Constants.TargetTypes.Search
                    q.Query = "call sp_RunCommandSearch(@target, @command, @args, @userId);"
                Case Else
                    LogEvent(String.Format("Remote command {0} has no target this console can send it to ({1} {2}).", message.RemoteCommandID, message.TargetType, message.TargetId))
                    Return
            End Select
            q.Parameters.Add(New QueryParameter("@target", message.TargetId.ToString()))
            q.Parameters.Add(New QueryParameter("@command", command))
            q.Parameters.Add(New QueryParameter("@args", If(message.Parameters, "")))
            q.Parameters.Add(New QueryParameter("@userId", userId))
            Try
                Using cn As EvvaLinCommon.IEvvaLinConnection = m_ConnectionFactory.CreateConnection(settings)
                    If message.TargetType = Constants.TargetTypes.Computer Then
                        q.Query &= " SELECT LAST_INSERT_ID();"
                        Dim id As Long
                        If Long.TryParse(cn.ExecuteScalarQuery(q), id) Then
                            message.CommandId = id
                            Follow(CInt(id))
                        End If
                    Else
                        cn.ExecuteNonQuery(q)
                    End If
                End Using
            Catch ex As Exception
                LogEvent(String.Format("Unable to send remote command {0} to {1} {2}: {3}", message.RemoteCommandID, message.TargetType, message.TargetId, ex.Message))
            End Try
        End Sub
    End Class
End Namespace
