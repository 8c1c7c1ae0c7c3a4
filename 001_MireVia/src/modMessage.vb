Imports EvvaLin.Interfaces

''' <summary>
''' Messages to the users at the computers (ucMessages, ucMessageEditor, ucResponses): a message
''' (msg_messages) with its questions (msg_questions) is sent to the computers of a group, client,
''' location or one computer; each computer gets a response row (msg_responses) that the agent fills
''' when the user has seen (Status 2) or answered (Status 1) it.
''' </summary>
Module modMessage

    ''' <summary>
    ''' A value, as the message windows hold it (ucMessageEditor, ucResponses and ucMessage keep
    ''' one in a field that nothing creates).
    ''' </summary>
    Public Structure _Message
        Public MessageID As Integer
        Public Name As String
        Public Subject As String
        Public From As String
        Public Body As String
        Public ImageUrl As String
        Public ScriptID As Integer
        Public Parameters As String
        Public Urgent As Integer
        Public RootOnly As Integer
        Public StartTime As Date
        Public EndTime As Date
        Public Questions As ArrayList

        Public Overrides Function ToString() As String
            Return Name & vbNullChar & MessageID
        End Function
    End Structure

    Public Class _Question
        Public QuestionID As Integer
        Public MessageID As Integer
        Public Name As String = ""
        Public Body As String = ""
        Public ImageUrl As String = ""
        Public Type As QuestionType
        Public TypeData As String = ""
        ''' <summary>The user's answer while the question is shown (ucQuestion).</summary>
        Public Answer As String

        Public Overrides Function ToString() As String
            Return Name & vbNullChar & QuestionID
        End Function
    End Class

    Public Class _Response
        Public ResponseID As Integer
        Public MessageID As Integer
        Public ComputerID As Integer
        Public UserName As String = ""
        Public TimeReceived As Date
        Public Status As Integer
        Public Answer1 As String = ""
        Public Answer2 As String = ""
        Public Answer3 As String = ""
        Public Answer4 As String = ""
        Public Answer5 As String = ""
    End Class

    Private Const ResponseWaiting As Integer = 0
    Private Const ResponseAnswered As Integer = 1
    Private Const ResponseViewed As Integer = 2

    Private Function Query(sql As String, ParamArray values() As Object) As ParameterizedQuery3
        Dim q As New ParameterizedQuery3 With {.Query = sql}
        For i As Integer = 0 To values.Length - 1
            q.Parameters.Add(New QueryParameter("@p" & i, If(values(i) Is Nothing, "", If(TypeOf values(i) Is Date, CDate(values(i)).ToString("yyyy-MM-dd HH:mm:ss"), values(i).ToString()))))
        Next
        Return q
    End Function

    Private Function Rows(q As ParameterizedQuery3) As DataRowCollection
        Dim ds As DataSet = objdbfrm.ParameterizedQuery(q)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return New DataTable().Rows
        Return ds.Tables(0).Rows
    End Function

    Private Function Count(q As ParameterizedQuery3) As Integer
        Dim n As Integer
        Integer.TryParse(objdbfrm.ParameterizedScalar(q, "0"), n)
        Return n
    End Function

    Private Function ToMessage(r As DataRow) As _Message
        Dim m As New _Message With {.MessageID = CInt(r("MessageID")), .Name = r("Name").ToString(), .Subject = r("Subject").ToString(),
            .From = r("From").ToString(), .Body = r("Body").ToString(), .ImageUrl = r("ImageUrl").ToString(), .ScriptID = CInt(r("ScriptID")),
            .Parameters = r("Parameters").ToString(), .Urgent = CInt(r("Urgent")), .RootOnly = CInt(r("RootOnly")), .Questions = New ArrayList}
        If Not IsDBNull(r("StartTime")) Then m.StartTime = CDate(r("StartTime"))
        If Not IsDBNull(r("EndTime")) Then m.EndTime = CDate(r("EndTime"))
        Return m
    End Function

    Private Function ToQuestion(r As DataRow) As _Question
        Return New _Question With {.QuestionID = CInt(r("QuestionID")), .MessageID = CInt(r("MessageID")), .Name = r("Name").ToString(),
            .Body = r("Body").ToString(), .ImageUrl = r("ImageUrl").ToString(), .Type = CType(CInt(r("Type")), QuestionType), .TypeData = r("TypeData").ToString()}
    End Function

    Private Function ToResponses(q As ParameterizedQuery3) As ArrayList
        Dim list As New ArrayList
        For Each r As DataRow In Rows(q)
            Dim rp As New _Response With {.ResponseID = CInt(r("ResponseID")), .MessageID = CInt(r("MessageID")), .ComputerID = CInt(r("ComputerID")),
                .UserName = r("UserName").ToString(), .Status = CInt(r("Status")), .Answer1 = r("Answer1").ToString(), .Answer2 = r("Answer2").ToString(),
                .Answer3 = r("Answer3").ToString(), .Answer4 = r("Answer4").ToString(), .Answer5 = r("Answer5").ToString()}
            If Not IsDBNull(r("TimeReceived")) Then rp.TimeReceived = CDate(r("TimeReceived"))
            list.Add(rp)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Every message; with an id, the messages sent to the computers of that group, client,
    ''' location or computer.
    ''' </summary>
    Friend Function getMessages(Optional id As Integer = 0, Optional itemType As LTItemType = LTItemType.Computer) As ArrayList
        Dim sql As String = "SELECT * FROM msg_messages ORDER BY Name"
        If id > 0 Then
            Dim target As String
            Select Case itemType
                Case LTItemType.Group : target = "ComputerID IN (SELECT ComputerID FROM subgroupwchildren WHERE GroupID=@p0)"
                Case LTItemType.Client : target = "ComputerID IN (SELECT ComputerID FROM computers WHERE ClientID=@p0)"
                Case LTItemType.Location : target = "ComputerID IN (SELECT ComputerID FROM computers WHERE LocationID=@p0)"
                Case Else : target = "ComputerID=@p0"
            End Select
            sql = "SELECT * FROM msg_messages WHERE MessageID IN (SELECT MessageID FROM msg_responses WHERE " & target & ") ORDER BY Name"
        End If
        Dim list As New ArrayList
        For Each r As DataRow In Rows(Query(sql, id))
            list.Add(ToMessage(r))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Saves a message (new when MessageID is 0); its MessageID, or 0 when it failed.
    ''' </summary>
    Friend Function save_Message(msg As _Message) As Integer
        Dim values() As Object = {msg.Name, msg.Subject, msg.From, msg.Body, msg.ImageUrl, msg.ScriptID, msg.Parameters, msg.Urgent, msg.RootOnly, msg.StartTime, msg.EndTime, msg.MessageID}
        If msg.MessageID > 0 Then
            If objdbfrm.ParameterizedNonQuery(Query("UPDATE msg_messages SET Name=@p0, Subject=@p1, `From`=@p2, Body=@p3, ImageUrl=@p4, ScriptID=@p5, Parameters=@p6, Urgent=@p7, RootOnly=@p8, StartTime=@p9, EndTime=@p10 WHERE MessageID=@p11", values)) Then Return msg.MessageID
            Return 0
        End If
        Return Count(Query("INSERT INTO msg_messages (Name, Subject, `From`, Body, ImageUrl, ScriptID, Parameters, Urgent, RootOnly, StartTime, EndTime) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10); SELECT LAST_INSERT_ID();", values))
    End Function

    ''' <summary>
    ''' Deletes a message with its questions and responses.
    ''' </summary>
    Friend Function deleteMessage(messageId As Integer) As Boolean
        Return objdbfrm.ParameterizedNonQuery(Query("DELETE FROM msg_responses WHERE MessageID=@p0; DELETE FROM msg_questions WHERE MessageID=@p0; DELETE FROM msg_messages WHERE MessageID=@p0;", messageId))
    End Function

    ''' <summary>
    ''' A message is in use once it has been sent (it has response rows).
    ''' </summary>
    Friend Function messageInUse(messageId As Integer) As Boolean
        Return Count(Query("SELECT COUNT(*) FROM msg_responses WHERE MessageID=@p0", messageId)) > 0
    End Function

    ''' <summary>
    ''' Sends a message to the computers of a group, client, location or to one computer: a waiting
    ''' response row per computer, and the agent command that shows it to the user.
    ''' </summary>
    Friend Function sendMessage(msg As _Message, id As Integer, itemType As LTItemType) As Integer
        Dim computers As ArrayList
        Select Case itemType
            Case LTItemType.Group : computers = getComputerIDsFromGroup(id)
            Case LTItemType.Client : computers = getComputerIDsFromClient(id)
            Case LTItemType.Location : computers = getComputerIDsFromLocation(id)
            Case LTItemType.Computer : computers = New ArrayList From {id}
            Case Else : computers = New ArrayList
        End Select
        Dim sent As Integer = 0
        For Each c As Object In computers
            Dim computerId As Integer = CInt(c)
            Dim responseId As Integer = Count(Query("INSERT INTO msg_responses (MessageID, ComputerID, Status) VALUES (@p0, @p1, 0); SELECT LAST_INSERT_ID();", msg.MessageID, computerId))
            If responseId > 0 AndAlso sendCommand(computerId, modEnums.RemoteCommandIDs.MessageToUser, responseId & "|" & msg.MessageID, -1, False, 0, "", False, False, False, 0, 0, "", "", 0) Then sent += 1
        Next
        Return sent
    End Function

    ''' <summary>
    ''' A plain text message to the user of a target (the SendMessageCommand of the Control Center).
    ''' </summary>
    Friend Sub sendMessage(targetId As Integer, targetType As MessagingService.Constants.TargetTypes, priority As Integer, message As String)
        Commands.MessagingServiceEnpoints.MessagingServiceEndpoints.SendMessage(targetId, targetType, priority, message)
    End Sub

    ''' <summary>
    ''' The responses that have come back (answered or viewed); computerId 0 for every computer.
    ''' </summary>
    Friend Function getResponses(messageId As Integer, computerId As Integer) As ArrayList
        Return ToResponses(Query("SELECT * FROM msg_responses WHERE MessageID=@p0 AND Status<>0 AND (@p1=0 OR ComputerID=@p1) ORDER BY ComputerID, TimeReceived", messageId, computerId))
    End Function

    ''' <summary>
    ''' The responses still waiting for the user.
    ''' </summary>
    Friend Function getNotResponded(messageId As Integer) As ArrayList
        Return ToResponses(Query("SELECT * FROM msg_responses WHERE MessageID=@p0 AND Status=0 ORDER BY ComputerID", messageId))
    End Function

    Friend Function getResponseCount(messageId As Integer, status As Integer) As Integer
        Return Count(Query("SELECT COUNT(*) FROM msg_responses WHERE MessageID=@p0 AND Status=@p1", messageId, status))
    End Function

    Friend Function getResponseDeleted(messageId As Integer) As Integer
        Return getResponseCount(messageId, ResponseViewed)
    End Function

    Friend Function getTotalResponseCount(messageId As Integer) As Integer
        Return Count(Query("SELECT COUNT(*) FROM msg_responses WHERE MessageID=@p0", messageId))
    End Function

    Friend Function deleteResponses(messageId As Integer) As Boolean
        Return objdbfrm.ParameterizedNonQuery(Query("DELETE FROM msg_responses WHERE MessageID=@p0", messageId))
    End Function

    ''' <summary>
    ''' The questions of a message in the order they were added.
    ''' </summary>
    Friend Function getQuestions(messageId As Integer) As ArrayList
        Dim list As New ArrayList
        For Each r As DataRow In Rows(Query("SELECT * FROM msg_questions WHERE MessageID=@p0 ORDER BY QuestionID", messageId))
            list.Add(ToQuestion(r))
        Next
        Return list
    End Function

    Friend Function getQuestion(questionId As Integer) As _Question
        For Each r As DataRow In Rows(Query("SELECT * FROM msg_questions WHERE QuestionID=@p0", questionId))
            Return ToQuestion(r)
        Next
        Return New _Question
    End Function

    ''' <summary>
    ''' Every stored question as "name" &amp; Chr(0) &amp; "id" for the question picker.
    ''' </summary>
    Friend Function getQuestionsList() As ArrayList
        Dim list As New ArrayList
        For Each r As DataRow In Rows(Query("SELECT QuestionID, Name FROM msg_questions ORDER BY Name"))
            list.Add(r("Name").ToString() & vbNullChar & r("QuestionID").ToString())
        Next
        Return list
    End Function

    ''' <summary>
    ''' Saves a question (new when QuestionID is 0); its QuestionID, or 0 when it failed.
    ''' </summary>
    Friend Function saveQuestion(question As _Question) As Integer
        Dim values() As Object = {question.MessageID, question.Name, question.Body, question.ImageUrl, CInt(question.Type), question.TypeData, question.QuestionID}
        If question.QuestionID > 0 Then
            If objdbfrm.ParameterizedNonQuery(Query("UPDATE msg_questions SET MessageID=@p0, Name=@p1, Body=@p2, ImageUrl=@p3, Type=@p4, TypeData=@p5 WHERE QuestionID=@p6", values)) Then Return question.QuestionID
            Return 0
        End If
        Return Count(Query("INSERT INTO msg_questions (MessageID, Name, Body, ImageUrl, Type, TypeData) VALUES (@p0, @p1, @p2, @p3, @p4, @p5); SELECT LAST_INSERT_ID();", values))
    End Function

    ''' <summary>
    ''' A question is in use while its message has been sent.
    ''' </summary>
    Friend Function questionInUse(questionId As Integer) As Boolean
        Return Count(Query("SELECT COUNT(*) FROM msg_responses r JOIN msg_questions q ON q.MessageID=r.MessageID WHERE q.QuestionID=@p0", questionId)) > 0
    End Function

    ''' <summary>
    ''' Takes a question that is in use off its message; it stays stored for the answers given.
    ''' </summary>
    Friend Function resetQuestion(questionId As Integer) As Boolean
        Return objdbfrm.ParameterizedNonQuery(Query("UPDATE msg_questions SET MessageID=0 WHERE QuestionID=@p0", questionId))
    End Function

    Friend Function deleteQuestion(questionId As Integer) As Boolean
        Return objdbfrm.ParameterizedNonQuery(Query("DELETE FROM msg_questions WHERE QuestionID=@p0", questionId))
    End Function

    ''' <summary>
    ''' Every computer as "Client\Location\Computer" &amp; Chr(0) &amp; ComputerID, for the target picker.
    ''' </summary>
    Friend Function getComputersList() As ArrayList
        Dim list As New ArrayList
        If objdbfrm Is Nothing Then Return list
        For Each r As DataRow In Rows(Query("SELECT c.ComputerID, CONCAT(cl.Name, '\\', l.Name, '\\', c.Name) AS FullName FROM computers c JOIN locations l ON l.LocationID=c.LocationID JOIN clients cl ON cl.ClientID=c.ClientID ORDER BY FullName"))
            list.Add(r("FullName").ToString() & vbNullChar & r("ComputerID").ToString())
        Next
        Return list
    End Function


    ''' <summary>
    ''' Leaves a message ("sender~date~text") for another technician: it is added to the
    ''' "|"-separated messages of the technician (users_extend.Messages), which the messages tab of
    ''' the alerts window lists.
    ''' </summary>
    Public Sub SendMsg2Tech(message As String, userId As String)
        objdbfrm.ParameterizedNonQuery(Query("INSERT INTO users_extend (UserID, Messages) VALUES (@p0, @p1) ON DUPLICATE KEY UPDATE Messages = IF(Messages = '', @p1, CONCAT(Messages, '|', @p1));", CInt(Val(userId)), message))
    End Sub
End Module
