Imports MySql.Data.MySqlClient
Imports EvvaLin.Interfaces

''' <summary>
''' Ticket items (ticketdata rows: notes, mails, forwards, time entries, attachments) and the
''' legacy entry points of tickets that take a db's MySQL connection (db.Conn).
''' </summary>
Module modTicket

    ''' <summary>
    ''' Adds an item to a ticket and returns its TicketDataID (0 when it failed). With minutes,
    ''' a time slip of the user is written too. The ticket's update date is set, and its owner and
    ''' status as the item's kind says; the server mails the requestor about the new item from the
    ''' ticketdata row when sendEmail is set.
    ''' </summary>
    Public Function CreateTicketItem(ticketId As Integer, dataType As Integer, data As String, Optional fileName As String = "", Optional userId As Integer = 0,
                                     Optional clientId As Integer = 0, Optional minutes As Integer = 0, Optional conn As MySqlConnection = Nothing,
                                     Optional attachment As Byte() = Nothing, Optional address As String = "", Optional headers As String = "",
                                     Optional timeCategory As Integer = 1, Optional timeWhen As String = "NOW()", Optional sendEmail As Boolean = True,
                                     Optional projectId As Integer = 0) As Integer
        Dim objdb As db = db.FromConnection(conn)
        Dim q As New ParameterizedQuery3 With {
            .Query = "INSERT INTO ticketdata (TicketID,DataType,Data,Address,userid,ticketdatadate) VALUES (@ticket,@type,@data,@address,@user,NOW());"
        }
        q.Parameters.Add(New QueryParameter("@ticket", ticketId.ToString()))
        q.Parameters.Add(New QueryParameter("@type", dataType.ToString()))
        q.Parameters.Add(New QueryParameter("@data", If(fileName <> "" AndAlso attachment IsNot Nothing, fileName, If(data, "")) & If(String.IsNullOrEmpty(headers), "", vbCrLf & headers)))
        q.Parameters.Add(New QueryParameter("@address", If(address, "")))
        q.Parameters.Add(New QueryParameter("@user", userId.ToString()))
        If Not objdb.ParameterizedNonQuery(q) Then Return 0
        Dim itemId As Integer = CInt(q.LastInsertedId)
        If itemId = 0 Then
            Dim last As New ParameterizedQuery With {.Query = "SELECT MAX(TicketDataID) FROM ticketdata WHERE TicketID=@ticket"}
            last.Parameters.Add(New QueryParameter("@ticket", ticketId.ToString()))
            itemId = CInt(Val(objdb.ParameterizedScalar(last, "0")))
        End If

        If attachment IsNot Nothing AndAlso itemId > 0 Then
            Dim attach As New ParameterizedQuery With {.Query = "UPDATE ticketdata SET Attachment=@attachment WHERE TicketDataID=@item"}
            attach.Parameters.Add(New QueryParameter("@attachment", Nothing) With {.Value = attachment})
            attach.Parameters.Add(New QueryParameter("@item", itemId.ToString()))
            objdb.ParameterizedNonQuery(attach)
        End If

        If minutes > 0 Then
            Dim slip As New ParameterizedQuery With {
                .Query = "INSERT INTO timeslips (TicketID,ClientID,UserID,ProjectID,Category,Hours,Mins,Description,`Date`) VALUES (@ticket,@client,@user,@project,@category,@hours,@mins,@description," & If(String.IsNullOrEmpty(timeWhen) OrElse timeWhen.ToUpper() = "NOW()", "NOW()", "@when") & ");"
            }
            slip.Parameters.Add(New QueryParameter("@ticket", ticketId.ToString()))
            slip.Parameters.Add(New QueryParameter("@client", clientId.ToString()))
            slip.Parameters.Add(New QueryParameter("@user", userId.ToString()))
            slip.Parameters.Add(New QueryParameter("@project", projectId.ToString()))
            slip.Parameters.Add(New QueryParameter("@category", timeCategory.ToString()))
            slip.Parameters.Add(New QueryParameter("@hours", (minutes \ 60).ToString()))
            slip.Parameters.Add(New QueryParameter("@mins", (minutes Mod 60).ToString()))
            slip.Parameters.Add(New QueryParameter("@description", If(data, "")))
            If Not (String.IsNullOrEmpty(timeWhen) OrElse timeWhen.ToUpper() = "NOW()") Then slip.Parameters.Add(New QueryParameter("@when", timeWhen.Trim("'"c)))
            objdb.ParameterizedNonQuery(slip)
        End If

        ' The item applies to the ticket: an assignment (4) or a take (5) gives it to the item's
        ' user and opens it (status 2), a finish (6) closes it (status 4).
        Dim applied As String = ""
        Select Case dataType
            Case 4, 5 : applied = "UserID=@user,Status=2,"
            Case 6 : applied = "Status=4,"
        End Select
        Dim touch As New ParameterizedQuery With {.Query = "UPDATE tickets SET " & applied & "UpdateDate=NOW() WHERE TicketID=@ticket"}
        touch.Parameters.Add(New QueryParameter("@ticket", ticketId.ToString()))
        If applied.Contains("@user") Then touch.Parameters.Add(New QueryParameter("@user", userId.ToString()))
        objdb.ParameterizedNonQuery(touch)
        Return itemId
    End Function

    ''' <summary>
    ''' Opens a ticket (see TicketsImplementation.CreateTicket) on the db of a connection.
    ''' </summary>
    Public Function CreateTicket(clientId As Integer, Optional computerId As Integer = 0, Optional projectId As Integer = 0, Optional email As String = "", Optional ccEmails As String = "", Optional subject As String = "", Optional priority As Integer = 0,
                                 Optional conn As MySqlConnection = Nothing, Optional level As Integer = 0, Optional userId As Integer = 0, Optional category As Integer = 0,
                                 Optional monitorId As Integer = 0, Optional groupId As Integer = 0) As Integer
        Return Tickets.TicketsImplementation.CreateTicket(clientId, computerId, projectId, email, ccEmails, subject, priority, db.FromConnection(conn), level, userId, category, monitorId, groupId)
    End Function


    ''' <summary>
    ''' Opens a ticket for a network device (networkdevices.DeviceID) on the db of a connection:
    ''' the same arguments as CreateTicket, with the device in place of the computer.
    ''' </summary>
    Public Function CreateNetworkDeviceTicket(clientId As Integer, deviceId As Integer, projectId As Integer, email As String, ccEmails As String, subject As String, priority As Integer,
                                              conn As MySqlConnection, Optional level As Integer = 0, Optional userId As Integer = 0, Optional category As Integer = 0,
                                              Optional monitorId As Integer = 0, Optional groupId As Integer = 0) As Integer
        Return Tickets.TicketsImplementation.CreateTicket(clientId, 0, projectId, email, ccEmails, subject, priority, db.FromConnection(conn), level, userId, category, monitorId, groupId, deviceId)
    End Function

    ''' <summary>
    ''' The ticket as text or HTML (see TicketsImplementation.ReadingView).
    ''' </summary>
    Public Function ReadingView(ticketId As Integer, conn As MySqlConnection, Optional html As Boolean = True, Optional ByRef tempFiles As Collection = Nothing, Optional forCustomer As Boolean = False) As String
        Return Tickets.TicketsImplementation.ReadingView(ticketId, db.FromConnection(conn), html, tempFiles, forCustomer)
    End Function

    ''' <summary>
    ''' Replaces the request text (the first item, DataType 1) of a ticket.
    ''' </summary>
    Public Sub UpdateTicketRequestData(ticketId As Integer, conn As MySqlConnection, requestText As String)
        Dim q As New ParameterizedQuery With {
            .Query = "UPDATE ticketdata SET Data=@data WHERE TicketID=@ticket AND DataType=1 ORDER BY TicketDataID LIMIT 1;"
        }
        q.Parameters.Add(New QueryParameter("@data", If(requestText, "")))
        q.Parameters.Add(New QueryParameter("@ticket", ticketId.ToString()))
        db.FromConnection(conn).ParameterizedNonQuery(q)
    End Sub

    ''' <summary>
    ''' Stores an edited attachment file back into its ticket item.
    ''' </summary>
    Public Sub UpdateAttachment(fileName As String, ticketDataId As Integer, conn As MySqlConnection)
        Dim q As New ParameterizedQuery With {.Query = "UPDATE ticketdata SET Attachment=@attachment WHERE TicketDataID=@item"}
        q.Parameters.Add(New QueryParameter("@attachment", Nothing) With {.Value = GetFileasByte(fileName)})
        q.Parameters.Add(New QueryParameter("@item", ticketDataId.ToString()))
        db.FromConnection(conn).ParameterizedNonQuery(q)
    End Sub

    Public Function GetFileasByte(fileName As String) As Byte()
        Return IO.File.ReadAllBytes(fileName)
    End Function
End Module
