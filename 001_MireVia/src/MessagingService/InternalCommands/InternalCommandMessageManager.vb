Imports EvvaLin.Interfaces
Imports MireVia.MessagingService.Interfaces
Imports Newtonsoft.Json

Namespace MessagingService.InternalCommands
    ''' <summary>
    ''' Sends the internal command messages published on the bus to the server: each becomes a row of
    ''' the internalcommands queue (the command id, the message type, its values as JSON, its tags
    ''' and the user) that the server reads and carries out, as RemoteCommandMessageManager does for the
    ''' agents' commands.
    ''' </summary>
    Public Class InternalCommandMessageManager
        Private ReadOnly m_Settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings)
        Private ReadOnly m_ConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory

        Public Sub New(settings As Func(Of EvvaLinCommon.IEvvaLinConnectionSettings), connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory)
            m_Settings = settings
            m_ConnectionFactory = connectionFactory
        End Sub

        ''' <summary>
        ''' Subscribes a dispatcher of the session (objConfig) to the internal command messages of a bus.
        ''' </summary>
        Public Shared Sub Attach(bus As IMessagingService)
            Dim dispatcher As New InternalCommandMessageManager(Function() objConfig, New EvvaLinConnection.EvvaLinConnectionFactory())
            Dim handler As Action(Of IInternalCommandMessage) = AddressOf dispatcher.Send
            bus.Register(Of IInternalCommandMessage)(dispatcher, Nothing, handler)
        End Sub

        ''' <summary>
        ''' The message's own values (its public properties but the bus's Tags and SentDate) as JSON.
        ''' </summary>
        Public Shared Function Describe(message As IInternalCommandMessage) As String
            Dim values As New SortedDictionary(Of String, Object)
            For Each p As Reflection.PropertyInfo In message.GetType().GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                If p.GetIndexParameters().Length > 0 OrElse p.Name = "Tags" OrElse p.Name = "SentDate" OrElse p.Name = "InternalCommandId" OrElse GetType([Delegate]).IsAssignableFrom(p.PropertyType) Then Continue For
                Try
                    values(p.Name) = p.GetValue(message, Nothing)
                Catch ex As Exception
                    LogEvent("Internal command " & message.GetType().Name & "." & p.Name & ": " & ex.Message)
                End Try
            Next
            Return JsonConvert.SerializeObject(values, New JsonSerializerSettings With {.ReferenceLoopHandling = ReferenceLoopHandling.Ignore, .NullValueHandling = NullValueHandling.Include})
        End Function

        Public Sub Send(message As IInternalCommandMessage)
            Dim settings As EvvaLinCommon.IEvvaLinConnectionSettings = m_Settings()
            If settings Is Nothing OrElse message Is Nothing Then Return
            Dim userId As String = If(g_Permissions IsNot Nothing AndAlso g_Permissions.User IsNot Nothing, g_Permissions.User.UserID.ToString(), "0")
            Dim q As New ParameterizedQuery3 With {
                .Query = "INSERT INTO internalcommands (InternalCommandID, CommandName, Data, Tags, UserID, DateAdded, Status) VALUES (@id, @name, @data, @tags, @userId, NOW(), 0);"}
            q.Parameters.Add(New QueryParameter("@id", CInt(message.InternalCommandId).ToString()))
            q.Parameters.Add(New QueryParameter("@name", message.GetType().Name))
            q.Parameters.Add(New QueryParameter("@data", Describe(message)))
            q.Parameters.Add(New QueryParameter("@tags", String.Join(",", message.Tags)))
            q.Parameters.Add(New QueryParameter("@userId", userId))
            Try
                Using cn As EvvaLinCommon.IEvvaLinConnection = m_ConnectionFactory.CreateConnection(settings)
                    cn.ExecuteNonQuery(q)
                End Using
            Catch ex As Exception
                LogEvent(String.Format("Unable to send internal command {0} ({1}): {2}", message.InternalCommandId, message.GetType().Name, ex.Message))
            End Try
        End Sub
    End Class
End Namespace
