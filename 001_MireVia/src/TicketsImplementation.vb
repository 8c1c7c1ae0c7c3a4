Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports EvvaLin.Interfaces
Imports EvvaLin.Library

' The ticket logic of the server side, in a namespace of its own so that its CreateTicket and
' ReadingView (on an IDb) do not clash with modTicket's (on a connection), which the console calls.
Namespace Tickets
''' <summary>
''' Holds the server-side ticket logic. CreateTicket works out the client and level, inserts one row
''' into tickets and returns its new ID, or 0 when anything fails. ReadingView reads a ticket with
''' its client, location, contact and computer details, then its ticketdata items, and renders them
''' as HTML or as plain text. Both methods open the IDb they are given and do not close it. Both log
''' errors through LogEvent instead of letting them escape.
''' </summary>
Public Module TicketsImplementation
    ''' <summary>
    ''' Converts any value to text with Convert.ToString and then HTML-encodes it, so DBNull and
    ''' Nothing both become an empty string. ReadingView passes most text fields through here before
    ''' placing them in markup.
    ''' </summary>
    Private Function HtmlText(value As Object) As String
        Return WebUtility.HtmlEncode(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Generate Create Ticket Response
    ''' </summary>
    ''' <param name="clientid">Client or 0</param>
    ''' <param name="ComputerID">Computer or 0</param>
    ''' <param name="ProjectID">Project or 0</param>
    ''' <param name="Email">Email or ""</param>
    ''' <param name="CCEmails">CCEmails or ""</param>
    ''' <param name="Subject">Subject To Use</param>
    ''' <param name="Priority">Priority 1-5</param>
    ''' <returns>New Ticket ID</returns>
    Public Function CreateTicket(clientid As Integer, ComputerID As Integer, ProjectID As Integer, Email As String, CCEmails As String, Subject As String, Priority As Integer, db As IDb, Optional level As Integer = 0, Optional UserID As Integer = Nothing, Optional Category As Integer = Nothing, Optional monitorId As Integer = Nothing, Optional groupId As Integer = Nothing, Optional networkDeviceId As Integer = Nothing, Optional mobileDeviceId As Integer = Nothing) As Integer
        ' Callers must treat a 0 result as "no ticket created". There are three insert paths: one
        ' for a mobile device, one for a computer when monitorId is exactly Integer.MinValue, and
        ' a single combined statement for all other calls. Because monitorId defaults to 0, a call
        ' that omits it takes the combined path and stores MonitorId 0 and GroupId 0.
        Try
            Try
                ' Exceptions from Open are ignored. If the connection is unusable, the first query
                ' throws instead and the outer handler returns 0.
                db.Open()
            Catch
            End Try

            ' A positive mobileDeviceId takes priority over every other target. On this path
            ' ComputerID, monitorId and groupId are not written, and the row carries
            ' MobileDeviceId instead.
            If mobileDeviceId > 0 Then
                Dim tempobject As Object
                Try
                    If clientid = 0 Then
                        Try
                            ' With no client given, the client is looked up from the mobile
                            ' device. A failed lookup or conversion leaves clientid at 0, and a 0
                            ' client forces level 1 below.
                            clientid = db.ExecuteScalar("Select ClientID from mobiledevices where MobileID=" & mobileDeviceId)
                        Catch
                            clientid = 0
                        End Try
                    End If
                    ' Level is only derived when the caller passed 0. It stays 0 only if bit 1 of
                    ' the client's Flags is set. It becomes 1 when that bit is clear, when the
                    ' client row is missing, or when no client is known. A non-zero level from the
                    ' caller passes through unchanged on this path. Example: Flags 5 gives 5 & 1 =
                    ' 1, so level stays 0; Flags 4 gives 0, so level becomes 1.
                    If clientid > 0 And level = 0 Then
                        tempobject = db.ExecuteScalar("Select CAST(Flags & 1 AS SIGNED) from Clients Where ClientID=" & clientid)
                        If tempobject Is Nothing OrElse CInt(tempobject) <> 1 Then
                            level = 1
                        End If
                    ElseIf clientid = 0 And level = 0 Then
                        level = 1
                    End If
                Catch
                    ' Any failure while reading Flags falls back to level 1 instead of aborting
                    ' the insert.
                    level = 1
                End Try
                ' Numbers are formatted straight into the SQL, while the three caller strings go
                ' in as parameters. DueDate is set to one day before now, which is earlier than
                ' StartedDate. ReadingView shows a due date only when it is later than
                ' StartedDate, so a new ticket shows none until DueDate changes. Omitted UserID
                ' and Category arrive as 0.
                Dim pq = New ParameterizedQuery3 With {
                    .Query = String.Format("Insert Into tickets (ClientID,MobileDeviceId,ProjectID,DueDate,StartedDate,ContactDate,UpdateDate,RequestorEmail,CCEmail,Subject,Priority,Level,UserID,Category) Values({0},{1},{2},Date_ADD(Now(),Interval -1 DAY),Now(),Now(),Now(),@Email,@CCEmails,@Subject,{3},{4},{5},{6});", clientid, mobileDeviceId, ProjectID, Priority, level, UserID, Category)
                }
                ' Each parameter name must match its placeholder in the query text: @Email,
                ' @CCEmails and @Subject.
                pq.Parameters.Add(New QueryParameter With {.Name = "@Email", .Data = Email})
                pq.Parameters.Add(New QueryParameter With {.Name = "@CCEmails", .Data = CCEmails})
                pq.Parameters.Add(New QueryParameter With {.Name = "@Subject", .Data = Subject})
                Try
                    db.ParameterizedNonQuery(pq, False)
                Catch ex As Exception
                    LogEvent(String.Format("Create Mobile Ticket Error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                    ' An insert failure is logged with its stack trace and reported as ticket ID
                    ' 0.
                    Return 0
                End Try

                ' The new TicketID is the ID the query object reports after the non-query has run.
                Return pq.LastInsertedId
            Else
                ' Only the exact value Integer.MinValue selects this path. It resolves client and
                ' level with separate queries before inserting, and it does not write MonitorId or
                ' GroupId.
                If monitorId = Integer.MinValue Then
                    Dim tempobject As Object
                    Try
                        'CompID Specified & 'CLientid Specified
                        'Check for Client Chargeable
                        If clientid = 0 And (ComputerID > 0) Then
                            Try
                                ' The client is looked up from the computer only when no client
                                ' was given and a computer was. With both at 0, the client stays 0
                                ' and level becomes 1 below.
                                clientid = db.ExecuteScalar("Select ClientID from Computers where ComputerID=" & ComputerID)
                            Catch
                                clientid = 0
                            End Try
                        End If
                        ' Same level rule as the mobile path: a passed level of 0 survives only
                        ' when bit 1 of the client's Flags is set.
                        If clientid > 0 And level = 0 Then
                            tempobject = db.ExecuteScalar("Select CAST(Flags & 1 AS SIGNED) from Clients Where ClientID=" & clientid)
                            If tempobject Is Nothing OrElse CInt(tempobject) <> 1 Then
                                level = 1
                            End If
                        ElseIf clientid = 0 And level = 0 Then
                            level = 1
                        End If
                    Catch
                        ' A Flags lookup failure gives level 1, and the insert still goes ahead.
                        level = 1
                    End Try
                    ' Same insert as the mobile path, with ComputerID written in place of
                    ' MobileDeviceId.
                    Dim pq = New ParameterizedQuery3 With {
                        .Query = String.Format("Insert Into tickets (ClientID,ComputerID,ProjectID,DueDate,StartedDate,ContactDate,UpdateDate,RequestorEmail,CCEmail,Subject,Priority,Level,UserID,Category) Values({0},{1},{2},Date_ADD(Now(),Interval -1 DAY),Now(),Now(),Now(),@Email,@CCEmails,@Subject,{3},{4},{5},{6});", clientid, ComputerID, ProjectID, Priority, level, UserID, Category)
                    }
                    pq.Parameters.Add(New QueryParameter With {.Name = "@Email", .Data = Email})
                    pq.Parameters.Add(New QueryParameter With {.Name = "@CCEmails", .Data = CCEmails})
                    pq.Parameters.Add(New QueryParameter With {.Name = "@Subject", .Data = Subject})
                    Try
                        db.ParameterizedNonQuery(pq, False)
                    Catch ex As Exception
                        LogEvent(String.Format("Create Ticket Error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                        Return 0
                    End Try

                    Return pq.LastInsertedId
                Else
                    'Simplify to One Combined Insert Statement
                    Dim I1 = "0"
                    ' I1 and l1 hold SQL expressions, not values, so this path resolves client and
                    ' level inside the insert itself in a single round trip. Their starting values
                    ' are always overwritten by the branches below.
                    Dim l1 = "1"
                    If clientid = 0 And (ComputerID > 0) Then
                        ' Example: clientid 0 and ComputerID 42 give I1 = IFNULL((Select ClientID
                        ' from Computers where ComputerID=42),0). An unknown computer therefore
                        ' yields client 0 instead of NULL.
                        I1 = String.Format("IFNULL((Select ClientID from Computers where ComputerID={0}),0)", ComputerID)
                    ElseIf clientid = 0 Then
                        I1 = "0"
                    Else
                        I1 = clientid.ToString()
                    End If
                    If level = 0 Then
                        ' The level expression embeds I1, so in the computer example the client
                        ' subquery sits inside the Flags lookup. It yields 0 when bit 1 of that
                        ' client's Flags is set, and 1 otherwise, including when no client row
                        ' exists. Unlike the other two paths, any non-zero level passed in is
                        ' stored as 1 here; for example, level 3 becomes 1.
                        l1 = String.Format("IF(IFNULL((Select CAST(Flags & 1 AS SIGNED) from Clients Where ClientID={0}),0)=1,0,1)", I1)
                    Else
                        l1 = "1"
                    End If
                    ' This insert also writes MonitorId and GroupId, which the other two paths
                    ' leave out.
                    Dim query As New ParameterizedQuery3 With {.Query = String.Format("Insert Into tickets (ClientID,ComputerID,ProjectID,DueDate,StartedDate,ContactDate,UpdateDate,RequestorEmail,CCEmail,Subject,Priority,Level,UserID,Category,MonitorId,GroupId) Values ({0},{1},{2},Date_ADD(Now(),Interval -1 DAY),Now(),Now(),Now(),@Email,@CCEmails,@Subject,{3},{4},{5},{6},{7},{8});", I1, ComputerID, ProjectID, Priority, l1, UserID, Category, monitorId, groupId)}
                    query.Parameters.Add(New QueryParameter With {.Name = "@Email", .Data = Email})
                    query.Parameters.Add(New QueryParameter With {.Name = "@CCEmails", .Data = CCEmails})
                    query.Parameters.Add(New QueryParameter With {.Name = "@Subject", .Data = Subject})
                    Try
                        db.ParameterizedNonQuery(query, False)
                    Catch ex As Exception
                        LogEvent(String.Format("Create Ticket Error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
                        Return 0
                    End Try
                    Return query.LastInsertedId
                End If
            End If
        Catch ex As Exception
            ' Catches failures outside the insert handlers, such as an error while building a
            ' query, and reports them the same way: a log entry and 0.
            LogEvent(String.Format("Create Ticket Error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' take ticketID And return reading View For a ticket In HTML
    ''' </summary>
    ''' <param name="TicketID">ID of the Ticket</param>
    ''' <param name="db">LT Data Access Database Object</param>
    ''' <returns>Ticket Reading View as formatted HTML or Plain Text</returns>
    Public Function ReadingView(TicketID As Integer, db As IDb, Optional HTML As Boolean = True, Optional ByRef Tempfiles As Collection = Nothing, Optional ForCustomer As Boolean = False, Optional ticketItemAlertMax As Integer = 300, Optional saveFileFromSqlMethod As Action(Of String, String, IDb) = Nothing) As String
        ' Builds the view in one StringBuilder in two passes: first the ticket header from one
        ' joined query, then the ticketdata items. HTML chooses between markup and plain text.
        ' ForCustomer removes the header only in plain text, but filters items in both modes.
        ' Tempfiles, when supplied, receives the temp paths of image attachments shown inline, and
        ' saveFileFromSqlMethod is the callback that writes those files.
        Dim ViewMsg As New System.Text.StringBuilder
        If HTML Then
            ' Written before the ticket is read, so HTML output for a ticket ID with no matching
            ' row still begins with this line.
            ViewMsg.Append("<Font Color=white>___</font><br>")
        End If
        Try
            ' As in CreateTicket, an Open failure is ignored here. It surfaces at the first query,
            ' and the outer handler then returns an empty string.
            db.Open()
        Catch
        End Try
        Try
            'get ticket data
            Using ds As DataSet = db.ExecuteDataSet("Select Tickets.ClientID,Locations.LocationID,CONCAT(Computers.Name,'.',Computers.Domain) as ComputerName,Computers.LocalAddress,Computers.ComputerID,Computers.RouterAddress,Computers.MAC,Computers.OS,Tickets.TicketID,Tickets.Subject,Tickets.DueDate " &
            ",Tickets.StartedDate,Tickets.ContactDate,Tickets.UpdateDate,Tickets.RequestorEmail,Tickets.CCEmail,Tickets.Level, ticketstatus.ticketstatus,ticketpriority.name as ticketpriority" &
            ",Clients.Company,IFNULL(Locations.Address,Clients.Address1) as Address,IFNULL(Locations.City,Clients.City) as City,IFNULL(Locations.State,Clients.State) as State,Locations.Name as Location,IFNULL(Locations.Phone,Clients.Phone) as LocPhone" &
            ", IFNULL(c1.firstname,IFNULL(c2.firstname,clients.firstname)) as FirstName, IFNULL(c1.lastname,IFNULL(c2.lastname,clients.lastname)) as LastName, IFNULL(c1.Phone,IFNULL(c2.Phone,IFNULL(Locations.Phone,Clients.Phone))) as Phone, IFNULL(c1.ContactID,IFNULL(c2.ContactID,0)) as ContactID, IFNULL(c1.Fax,IFNULL(c2.Fax,IFNULL(Locations.Fax,Clients.Fax))) as Fax,IFNULL(c1.cell,IFNULL(c2.cell,'')) as Cell,Users.Name as Owner,IFNULL(InfoCategory.CategoryName,'Unassigned') as Category " &
            "From Tickets left join Users on Tickets.UserID=Users.UserID " &
            "left join ticketpriority on ticketpriority.Priority=Tickets.Priority " &
            "left join Computers on Computers.ComputerID=Tickets.ComputerID " &
            " left join Clients on Clients.ClientID=Tickets.ClientID" &
            " left join ticketstatus on ticketstatus.ticketstatusID=Tickets.status " &
            " left join Locations on Locations.LocationID=Computers.LocationID" &
            " Left join Contacts c1 on c1.ContactID=Computers.ContactID" &
            " Left join Contacts c2 on c2.ContactID=Locations.ContactID " &
            " Left Join InfoCategory on InfoCategory.ID=Tickets.Category " &
            " WHERE TicketID=" & TicketID, False)
                ' The query fills contact fields by fallback: the computer's contact (c1) first,
                ' then the location's contact (c2), then the client's own fields. Phone and fax
                ' fall back further to the location and then the client, and address fields prefer
                ' the location over the client. ContactID becomes 0 when neither contact exists.
                ' All joins are left joins, so a ticket with no computer, client or owner still
                ' returns a row, with NULLs in those columns.
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    'Start Ticket Overview
                    For Each dr As DataRow In ds.Tables(0).Rows
                        If HTML Then
                            ' The header is a five-column table: three content cells separated by
                            ' two spacer cells. This is why the full-width rows below use
                            ' colspan=5.
                            ViewMsg.Append("<div style='border:1 solid black;Padding:5;Width:100%'>")
                            ViewMsg.Append("<Table Width=100%>")
                            ViewMsg.Append("<tr><td Valign=top >")
                            ' TicketID is numeric, so it goes into the link and text without
                            ' encoding; text fields go through HtmlText.
                            ViewMsg.AppendFormat("<nobr>Ticket ID:&nbsp;<a target='_top' href='evvalin:open?ticketid={0}'>{1}</a></nobr><BR>", dr("TicketID"), dr("TicketID"))
                            ViewMsg.AppendFormat("<nobr>Status:&nbsp;{0}</nobr><BR>", HtmlText(dr("ticketstatus")))

                            If dr.IsNull("Owner") = False Then
                                ViewMsg.AppendFormat("<nobr>Owner:&nbsp;{0}</nobr><BR>", HtmlText(dr("Owner")))
                            End If
                            ViewMsg.Append("</td><td></td><td Valign=top >")
                            If dr.IsNull("ticketpriority") = False Then
                                ViewMsg.AppendFormat("<nobr>Priority:&nbsp;{0}</nobr><BR>", HtmlText(dr("ticketpriority")))

                            End If

                            ' Category is never NULL here because the query substitutes
                            ' 'Unassigned' when no InfoCategory row matches. Level is written as
                            ' stored.
                            ViewMsg.AppendFormat("<nobr>Level:&nbsp;{0}</nobr><BR><nobr>Category:&nbsp;{1}</nobr><BR></td><td></td><td Align=Right Valign=top >" _
                                                , dr("Level"), HtmlText(dr("Category")))


                            If dr.IsNull("StartedDate") = False Then
                                ViewMsg.AppendFormat("<nobr>Started Date:&nbsp;{0}</nobr><BR>", dr("StartedDate"))
                            End If
                            If dr.IsNull("ContactDate") = False Then
                                ViewMsg.AppendFormat("<nobr>Last Contact:&nbsp;{0}</nobr><BR>", dr("ContactDate"))
                            End If
                            Try
                                ' The due date is shown only when it is later than StartedDate, so
                                ' a ticket still holding CreateTicket's default (one day before
                                ' start) shows none. A NULL StartedDate makes CDate throw, and the
                                ' empty Catch then skips the due date instead of failing the whole
                                ' view.
                                If dr.IsNull("DueDate") = False AndAlso CDate(dr("DueDate")) > CDate(dr("StartedDate")) Then
                                    ViewMsg.AppendFormat("<nobr>Due Date:&nbsp;{0:yyyy-MM-dd}</nobr><BR>", CDate(dr("DueDate")))
                                End If
                            Catch
                            End Try

                            ViewMsg.Append("</td></tr>")
                            ViewMsg.Append("<tr><td colspan=5 height=2px style='padding:2'></td></tr>")
                            'Start Company Location Block
                            ViewMsg.Append("<tr><td valign=top ")
                            ' Each info cell is opened as "<td valign=top " and finished in one of
                            ' two ways. If any listed field has a value, it gets the bordered
                            ' style plus an inner table; otherwise it gets a bare ">" that leaves
                            ' the cell empty. The style string ends in ">", so it also closes the
                            ' td tag.
                            If dr.IsNull("Company") = False OrElse dr.IsNull("Location") = False OrElse dr.IsNull("Address") = False OrElse dr.IsNull("LocPhone") = False Then
                                ViewMsg.Append(" Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>")
                                If dr.IsNull("Company") = False Then
                                    ViewMsg.AppendFormat("<tr><td>Company:&nbsp;</td><td><nobr><a target='_top' href='evvalin:open?clientid={0}'>{1}</a></nobr></td></tr>", dr("ClientID"), HtmlText(dr("Company")))
                                End If
                                If dr.IsNull("Location") = False Then
                                    ViewMsg.AppendFormat("<tr><td>Location:&nbsp;</td><td><nobr><a target='_top' href='evvalin:open?locationid={0}'>{1}</a></nobr></td></tr>", dr("LocationID"), HtmlText(dr("Location")))
                                End If
                                If dr.IsNull("Address") = False AndAlso dr.IsNull("City") = False AndAlso dr.IsNull("State") = False Then
                                    ' Trailing dots are trimmed before a dot is added back, so "12
                                    ' Main St." and "12 Main St" both render as "12 Main St.
                                    ' City, State". The line appears only when address, city and
                                    ' state are all present.
                                    ViewMsg.AppendFormat("<tr><td>Address:&nbsp;</td><td><nobr>{0}.  {1}, {2}</nobr></td></tr>", HtmlText(dr("Address").ToString.TrimEnd(".")), HtmlText(dr("City")), HtmlText(dr("State")))
                                End If
                                If dr.IsNull("LocPhone") = False AndAlso dr("LocPhone").ToString <> "" Then
                                    ViewMsg.AppendFormat("<tr><td>Phone:&nbsp;</td><td><nobr>{0}</nobr> </td></tr>", HtmlText(dr("LocPhone")))
                                End If

                                ViewMsg.Append("</table>")
                            Else
                                ViewMsg.Append(">")
                            End If
                            ViewMsg.Append("</td>")
                            'End Company Location Block
                            ViewMsg.Append("<td>&nbsp;</td>")
                            'Start Contact Name Block
                            ViewMsg.Append("<td valign=top ")
                            If dr.IsNull("LastName") = False OrElse dr.IsNull("ContactID") = False OrElse dr.IsNull("Phone") = False OrElse dr.IsNull("Fax") = False OrElse dr.IsNull("Cell") = False OrElse dr.IsNull("LastName") = False OrElse dr.IsNull("FirstName") = False Then
                                ' The broad null test above nearly always passes, because
                                ' ContactID is never NULL after IFNULL. The real gate is that both
                                ' names are non-blank after trimming. Otherwise control jumps to
                                ' NoData, which writes the bare ">" and leaves the cell empty.
                                If dr("LastName").ToString.Trim <> "" AndAlso dr("FirstName").ToString.Trim <> "" Then
                                    ViewMsg.Append(" Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>")
                                    If dr.IsNull("LastName") = False AndAlso dr.IsNull("ContactID") = False AndAlso dr.IsNull("FirstName") = False AndAlso dr("LastName").ToString() <> "" AndAlso dr("FirstName").ToString() <> "" Then
                                        ' The name becomes a link only when ContactID is positive.
                                        ' Names taken from the client row have ContactID 0 and
                                        ' appear as bold text without a link. IIf evaluates both
                                        ' branches, but each branch only builds a string.
                                        ViewMsg.Append("<tr><td>Contact:&nbsp;</td><td><nobr><b>" & DirectCast(IIf(CInt(dr("ContactID")) > 0, "<a  target='_top' href='evvalin:open?contactid=" & dr("ContactID").ToString() & "'>" & HtmlText(dr("FirstName").ToString() & " " & dr("LastName").ToString()) & "</a>", HtmlText(dr("FirstName").ToString() & " " & dr("LastName").ToString())), String).ToString() & "</b></nobr></td></tr>")
                                    End If

                                    If dr.IsNull("Phone") = False AndAlso dr("Phone").ToString() <> "" Then
                                        ViewMsg.AppendFormat("<tr><td>Phone:&nbsp;</td><td><nobr>{0}</nobr></td></tr>", HtmlText(dr("Phone")))
                                    End If
                                    If dr.IsNull("Fax") = False AndAlso dr("Fax").ToString() <> "" Then
                                        ViewMsg.AppendFormat("<tr><td>Fax:&nbsp;</td><td><nobr>{0}</nobr></td></tr>", HtmlText(dr("Fax")))
                                    End If
                                    If dr.IsNull("Cell") = False AndAlso dr("Cell").ToString() <> "" Then
                                        ViewMsg.AppendFormat("<tr><td>Cell:&nbsp;</td><td><nobr>{0}</nobr></td></tr>", HtmlText(dr("Cell")))
                                    End If
                                    ViewMsg.Append("</table>")
                                    ViewMsg.Append("</td>")
                                Else
                                    GoTo NoData
                                End If
                            Else
NoData:
                                ViewMsg.Append(">")
                            End If
                            'End Contact Block
                            ViewMsg.Append("<td >&nbsp;</td>")
                            'Start Computer info Block
                            ViewMsg.Append("<td valign=top ")
                            ' CONCAT yields NULL when the ticket has no computer, so such a ticket
                            ' falls through to the empty cell unless another computer column has a
                            ' value.
                            If dr.IsNull("ComputerName") = False OrElse dr.IsNull("MAC") = False OrElse dr.IsNull("LocalAddress") = False OrElse dr.IsNull("RouterAddress") = False OrElse dr.IsNull("OS") = False Then
                                ViewMsg.Append(" Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>")
                                If dr.IsNull("ComputerName") = False AndAlso dr("ComputerName").ToString() <> "" Then
                                    ViewMsg.AppendFormat("<tr><td>Computer:&nbsp;</td><td><nobr><b><a target='_top' href='evvalin:open?computerid={0}'>{1}</a></b></nobr></td></tr>", dr("ComputerID"), HtmlText(dr("ComputerName")))
                                End If
                                If dr.IsNull("MAC") = False AndAlso dr("MAC").ToString() <> "" Then
                                    ' MAC and router address become links to outside lookup pages.
                                    ' The value is HTML-encoded both in the link and in the text.
                                    ViewMsg.AppendFormat("<tr><td>MAC:&nbsp;</td><td><nobr><a class=External href='http://www.coffer.com/mac_find/?string={0}'>{1}</a></nobr></td></tr>", HtmlText(dr("MAC")), HtmlText(dr("MAC")))
                                End If
                                If dr.IsNull("LocalAddress") = False AndAlso dr("LocalAddress").ToString() <> "" Then
                                    ViewMsg.AppendFormat("<tr><td>LocalAddress:&nbsp;</td><td><nobr>{0}</nobr></td></tr>", HtmlText(dr("LocalAddress")))
                                End If
                                If dr.IsNull("RouterAddress") = False AndAlso dr("RouterAddress").ToString() <> "" Then
                                    ViewMsg.AppendFormat("<tr><td>RouterAddress:&nbsp;</td><td><nobr><a class=External  href='http://cqcounter.com/whois/?query={0}'>{1}</nobr></td></tr>", HtmlText(dr("RouterAddress")), HtmlText(dr("RouterAddress")))
                                End If
                                If dr.IsNull("OS") = False AndAlso dr("OS").ToString() <> "" Then
                                    ViewMsg.AppendFormat("<tr><td>OS:&nbsp;</td><td><nobr>{0}</nobr></td></tr>", HtmlText(dr("OS")))
                                End If
                                ViewMsg.Append("</table>")
                                'End Computer Block
                            Else
                                ViewMsg.Append(">")
                            End If
                            ViewMsg.Append("</td></tr>")
                            ViewMsg.Append("<tr><td colspan=5 >&nbsp;</td></tr>")
                            'Start Requestor Subject Block
                            ViewMsg.Append("<tr><td colspan=5><table>")
                            ' Requestor and Subject span the full width below the three cells. CC
                            ' is added on the same line only when it is non-empty.
                            ViewMsg.AppendFormat("<tr><td><font size=+1>Requestor:&nbsp;</td><td><font size=+1><b>{0}</b>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", HtmlText(dr("RequestorEmail")))
                            If dr.IsNull("CCEmail") = False AndAlso dr("CCEmail").ToString() <> "" Then
                                ViewMsg.Append("CC: " & HtmlText(dr("CCEmail")))
                            End If
                            ViewMsg.Append("</font></td></tr>")
                            ViewMsg.AppendFormat("<tr><td><font size=+1>Subject:</td><td><font size=+1>{0}</font></td></tr>", HtmlText(dr("Subject")))
                            ViewMsg.Append("</table></td></tr>")
                            ViewMsg.Append("<tr><td colspan=5 >&nbsp;</td></tr>")
                            'End Requestor Subject Block
                            ViewMsg.Append("</table><BR>")
                        Else
                            ' In plain text, customers get no header at all, so a customer text
                            ' view starts directly with the items.
                            If Not ForCustomer Then
                                ViewMsg.AppendFormat("Ticket ID: {0}{1}", dr("TicketID"), vbCrLf)
                                ViewMsg.AppendFormat(" Status: {0}{1}", dr("ticketstatus"), vbCrLf)
                                If dr.IsNull("Owner") = False Then
                                    ViewMsg.AppendFormat(" Owner: {0}{1}", dr("Owner"), vbCrLf)
                                End If
                                If dr.IsNull("ticketpriority") = False Then
                                    ViewMsg.AppendFormat(" Priority: {0}{1}", dr("ticketpriority"), vbCrLf)
                                End If
                                ' One format string writes both Level and Category, reusing {1} as
                                ' the line break after each.
                                ViewMsg.AppendFormat(" Level: {0}{1} Category: {2}{1}", dr("Level"), vbCrLf, dr("Category"))

                                If dr.IsNull("StartedDate") = False Then
                                    ViewMsg.AppendFormat(" Started Date: {0}{1}", dr("StartedDate"), vbCrLf)
                                End If
                                If dr.IsNull("ContactDate") = False Then
                                    ViewMsg.AppendFormat(" Last Contact: {0}{1}", dr("ContactDate"), vbCrLf)
                                End If
                                Try
                                    If dr.IsNull("DueDate") = False AndAlso CDate(dr("DueDate")) > CDate(dr("StartedDate")) Then
                                        ViewMsg.AppendFormat(" Due Date: {0:yyyy-MM-dd}{1}", CDate(dr("DueDate")), vbCrLf)
                                    End If
                                Catch
                                End Try
                                ViewMsg.Append(vbCrLf)
                                ViewMsg.Append(vbCrLf)
                                'Start Company Location Block
                                If dr.IsNull("Company") = False OrElse dr.IsNull("Location") = False OrElse dr.IsNull("Address") = False OrElse dr.IsNull("LocPhone") = False Then
                                    If dr.IsNull("Company") = False Then
                                        ViewMsg.AppendFormat("Company: {0}{1}", dr("Company"), vbCrLf)
                                    End If
                                    If dr.IsNull("Location") = False Then
                                        ViewMsg.AppendFormat("Location: {0}{1}", dr("Location"), vbCrLf)
                                    End If
                                    If dr.IsNull("Address") = False AndAlso dr.IsNull("City") = False AndAlso dr.IsNull("State") = False Then
                                        ViewMsg.AppendFormat("Address: {0}.  {1}, {2}{3}", dr("Address").ToString.TrimEnd("."), dr("City"), dr("State"), vbCrLf)
                                    End If
                                    If dr.IsNull("LocPhone") = False AndAlso dr("LocPhone").ToString <> "" Then
                                        ViewMsg.AppendFormat("Phone: {0}{1}", dr("LocPhone"), vbCrLf)
                                    End If

                                End If
                                'End Company Location Block
                                ViewMsg.Append(vbCrLf)
                                ViewMsg.Append(vbCrLf)
                                'Start Contact Name Block
                                If dr.IsNull("LastName") = False OrElse dr.IsNull("ContactID") = False OrElse dr.IsNull("Phone") = False OrElse dr.IsNull("Fax") = False OrElse dr.IsNull("Cell") = False OrElse dr.IsNull("LastName") = False OrElse dr.IsNull("FirstName") = False Then
                                    ' The plain-text contact gate is looser than the HTML one:
                                    ' either name being non-empty lets the phone, fax and cell
                                    ' lines through. The Contact line itself still needs both
                                    ' names. With both names empty, control reaches NoData2 and
                                    ' nothing is written for the contact.
                                    If dr("LastName").ToString() <> "" OrElse dr("FirstName").ToString() <> "" Then

                                        If dr.IsNull("LastName") = False AndAlso dr.IsNull("ContactID") = False AndAlso dr.IsNull("FirstName") = False AndAlso dr("LastName").ToString() <> "" AndAlso dr("FirstName").ToString() <> "" Then

                                            ViewMsg.Append("Contact: " & dr("FirstName").ToString() & " " & dr("LastName").ToString() & vbCrLf)
                                        End If
                                        If dr.IsNull("Phone") = False AndAlso dr("Phone").ToString() <> "" Then
                                            ViewMsg.AppendFormat("Phone: {0}{1}", dr("Phone"), vbCrLf)
                                        End If
                                        If dr.IsNull("Fax") = False AndAlso dr("Fax").ToString() <> "" Then
                                            ViewMsg.AppendFormat("Fax: {0}{1}", dr("Fax"), vbCrLf)
                                        End If
                                        If dr.IsNull("Cell") = False AndAlso dr("Cell").ToString() <> "" Then
                                            ViewMsg.AppendFormat("Cell: {0}{1}", dr("Cell"), vbCrLf)
                                        End If
                                    Else
                                        GoTo NoData2

                                    End If
                                Else
NoData2:

                                End If
                                'End Contact Block
                                ViewMsg.Append(vbCrLf)
                                ViewMsg.Append(vbCrLf)
                                'Start Computer info Block
                                If dr.IsNull("ComputerName") = False OrElse dr.IsNull("MAC") = False OrElse dr.IsNull("LocalAddress") = False OrElse dr.IsNull("RouterAddress") = False OrElse dr.IsNull("OS") = False Then
                                    If dr.IsNull("ComputerName") = False AndAlso dr("ComputerName").ToString() <> "" Then
                                        ViewMsg.AppendFormat("Computer: {0}{1}", dr("ComputerName"), vbCrLf)
                                    End If
                                    If dr.IsNull("MAC") = False AndAlso dr("MAC").ToString() <> "" Then
                                        ViewMsg.AppendFormat("MAC: {0}{1}", dr("MAC"), vbCrLf)
                                    End If
                                    If dr.IsNull("LocalAddress") = False AndAlso dr("LocalAddress").ToString() <> "" Then
                                        ViewMsg.AppendFormat("LocalAddress: {0}{1}", dr("LocalAddress"), vbCrLf)
                                    End If
                                    If dr.IsNull("RouterAddress") = False AndAlso dr("RouterAddress").ToString() <> "" Then
                                        ViewMsg.AppendFormat("RouterAddress: {0}{1}", dr("RouterAddress"), vbCrLf)
                                    End If
                                    If dr.IsNull("OS") = False AndAlso dr("OS").ToString() <> "" Then
                                        ViewMsg.AppendFormat("OS: {0}{1}", dr("OS"), vbCrLf)
                                    End If
                                    'End Computer Block
                                End If
                                'Start Requestor Subject Block
                                ViewMsg.Append(vbCrLf)
                                ViewMsg.Append(vbCrLf)
                                ' The six spaces separate the requestor from an optional CC on the
                                ' same line, which the CRLF below ends.
                                ViewMsg.AppendFormat("Requestor: {0}      ", dr("RequestorEmail"))
                                If dr.IsNull("CCEmail") = False AndAlso dr("CCEmail").ToString() <> "" Then
                                    ViewMsg.Append("CC: " & dr("CCEmail").ToString())
                                End If
                                ViewMsg.Append(vbCrLf)
                                ViewMsg.AppendFormat("Subject:{0}{1}", dr("Subject"), vbCrLf)
                                ViewMsg.Append(vbCrLf)
                                'End Requestor Subject Block
                            End If
                        End If
                    Next
                End If
            End Using

            ' DataOnRight carries state between loop iterations. It is True while an attachment
            ' table opened by an earlier item is still open, so the current item either adds a row
            ' to that table or must close it first.
            Dim DataOnRight As Boolean = False

            'Start Ticket Data
            Dim sqlstring = "Select ticketdata.TicketDataID,ticketdata.Datatype,Left(ticketdata.Data,1000) AS Data, Right(ticketdata.Data, 128) AS AttachData, Length(ticketdata.Attachment) as AttachLen,ticketdata.Address,ticketdata.ticketdataDate, TicketDataTypes.TicketDataType,Users.Email,Users.Name as Usersname " &
"From TicketData left join Users on TicketData.UserID=Users.UserID " &
" left join ticketdatatypes  on TicketData.DataType=ticketdatatypes.TicketDataID WHERE TicketData.TicketID=" & TicketID
            ' Customer views keep only items whose DataType is in this fixed list. The filter sits
            ' inside the WHERE clause, so the LIMIT below counts only the kept items.
            If ForCustomer Then sqlstring += " AND TicketData.DataType IN (1,2,5,6,11,12,13) "
            ' Items come in TicketDataID order, and at most ticketItemAlertMax of them (300 by
            ' default) are read; later items are left out without notice. Data is cut to its first
            ' 1000 characters for the body. AttachData holds the last 128 characters, where the
            ' attachment marker is searched. AttachLen is the length of the stored attachment.
            Using dx As DataSet = db.ExecuteDataSet(String.Format("{0} Order By ticketdata.TicketDataID Limit {1}", sqlstring, ticketItemAlertMax), False)
                If dx IsNot Nothing AndAlso dx.Tables.Count > 0 AndAlso dx.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dx.Tables(0).Rows
                        If HTML Then
                            Dim Attachfilename As String = ""
                            Dim Bodydata As String = dr("Data").ToString
                            Dim Attachdata As String = dr("AttachData").ToString
                            Try
                                If CInt(dr("AttachLen")) > 0 Then
                                    ' The file name starts after the last "<-Attachment->" marker
                                    ' (14 characters) plus two more characters, and runs to the
                                    ' next CRLF. Example: a tail ending in the marker, CRLF,
                                    ' "pic.png", CRLF yields "pic.png". If no CRLF follows,
                                    ' Substring throws and the name falls back to empty.
                                    Attachfilename = Attachdata.Trim.Substring(Attachdata.Trim.LastIndexOf("<-Attachment->") + 16)
                                    Attachfilename = Attachfilename.Substring(0, Attachfilename.IndexOf(vbCrLf)).Trim
                                End If
                            Catch
                                Attachfilename = ""
                            End Try

                            If DataOnRight Then
                                ' While an attachment table is open, a DataType 11 item is added
                                ' to it as another row, and the loop moves on with DataOnRight
                                ' still True, so consecutive such items stack in one table. Any
                                ' other type closes the table and is rendered normally below.
                                If CInt(dr("DataType")) = 11 Then
                                    'GEt Files
                                    Try
                                        ' Inline display needs a Tempfiles collection and a
                                        ' lower-case .gif, .jpg or .png extension.
                                        ' Path.GetExtension keeps the dot and the comparison is
                                        ' case-sensitive, so "PIC.PNG" gets a link instead.
                                        If Tempfiles IsNot Nothing AndAlso (Path.GetExtension(Attachfilename) = ".gif" Or Path.GetExtension(Attachfilename) = ".jpg" Or Path.GetExtension(Attachfilename) = ".png") Then
                                            ' Prefixing the TicketDataID keeps same-named files
                                            ' from different items apart in %Temp%. For example,
                                            ' item 88 with "pic.png" becomes "88pic.png".
                                            Attachfilename = dr("TicketDataID").ToString & Attachfilename
                                            ' The file is fetched only when it is not already in
                                            ' %Temp%, so a repeated view reuses the earlier copy.
                                            ' The callback receives the target path, a query
                                            ' selecting the attachment and its length, and the
                                            ' same db.
                                            If Not File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) AndAlso saveFileFromSqlMethod IsNot Nothing Then saveFileFromSqlMethod(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename, "Select Attachment,LENGTH(Attachment) from TicketData where TicketDataID=" & dr("TicketDataID").ToString, db)
                                            ' If there is no callback, or the callback produced no
                                            ' file, nothing is written for this item.
                                            If File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) Then
                                                ' The written path is handed back through the
                                                ' caller's Tempfiles collection.
                                                If Not Tempfiles.Contains(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) Then Tempfiles.Add(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename)
                                                ViewMsg.AppendFormat("<tr><td><img src='{0}{1}'></td></tr>", HtmlText(Environment.ExpandEnvironmentVariables("%Temp%\")), HtmlText(Attachfilename))
                                            End If
                                        Else
                                            ViewMsg.AppendFormat("<tr><td>Attachment: <a  target='_top' href='evvalin:open?documentid={0}'>{1}</a></td></tr>", dr("TicketDataID"), HtmlText(Attachfilename))
                                        End If
                                        Continue For
                                    Catch ex As Exception
                                        ' Any failure while fetching or checking the file falls
                                        ' back to the plain attachment link.
                                        ViewMsg.AppendFormat("<tr><td>Attachment: <a  target='_top' href='evvalin:open?documentid={0}'>{1}</a></td></tr>", dr("TicketDataID"), HtmlText(Attachfilename))
                                        Continue For
                                    End Try
                                End If
                                ' Reached only for items other than DataType 11: the open
                                ' attachment table is closed before this item gets its own table.
                                ViewMsg.Append("</table>")
                                DataOnRight = False
                            End If

                            If DataOnRight = False Then
                                'Start TIcket Data block
                                ViewMsg.Append("<Table Width=100% Cellpadding=0 cellspacing=0 border=0>")

                                ' The "type by sender on date" line is written for every data type
                                ' except 4, 1 and 11.
                                If CInt(dr("DataType")) <> 4 AndAlso CInt(dr("DataType")) <> 1 AndAlso CInt(dr("DataType")) <> 11 OrElse CInt(dr("DataType")) = 3 And Not Bodydata.StartsWith("Stalled") Then
                                    ViewMsg.Append("<tr><td Valign=top align=left colspan=2 ><nobr>")
                                    ViewMsg.Append(HtmlText(dr("TicketDataType")) & " by ")

                                    If dr.IsNull("Usersname") Then
                                        ' With no user on the item, the sender comes from its
                                        ' Address field. Otherwise it comes from the user's Email,
                                        ' with the user's name as the link text. The regex takes
                                        ' the first email-like token, and an empty string is used
                                        ' when none matches.
                                        Dim emailaddress As String = System.Text.RegularExpressions.Regex.Match(dr("Address").ToString, "[a-zA-Z0-9_\-\.\&\^\~\$\#\*]+@[a-zA-Z0-9_\-\.]+\.[a-zA-Z]{2,}").Groups(0).Value.ToString
                                        ViewMsg.AppendFormat("<a class=External  href=""mailto:{0}"">{0}</a> on ", HtmlText(emailaddress))
                                    Else
                                        Dim emailaddress As String = System.Text.RegularExpressions.Regex.Match(dr("Email").ToString, "[a-zA-Z0-9_\-\.\&\^\~\$\#\*]+@[a-zA-Z0-9_\-\.]+\.[a-zA-Z]{2,}").Groups(0).Value.ToString
                                        ViewMsg.AppendFormat("<a class=External  href=""mailto:{0}"">{1}</a> on ", HtmlText(emailaddress), HtmlText(dr("Usersname")))
                                    End If
                                    ViewMsg.Append("")

                                    ViewMsg.Append(dr("ticketdataDate").ToString & "</nobr></td></tr>")
                                End If
                                ' Types 5 and 11 get no body row. Type 1 gets a plain prefix. Type
                                ' 4, and type 3 whose body starts with "Stalled", get an asterisk.
                                ' All other items get an arrow: dark green pointing right when the
                                ' item has no user name, blue pointing left when it has one.
                                If CInt(dr("DataType")) <> 5 AndAlso CInt(dr("DataType")) <> 11 Then
                                    ViewMsg.Append("<tr>")
                                    If CInt(dr("DataType")) = 1 Then
                                        ViewMsg.Append("<td colspan=2 Align=left><font>&nbsp;")
                                    ElseIf CInt(dr("DataType")) = 4 OrElse CInt(dr("DataType")) = 1 OrElse CInt(dr("DataType")) = 5 OrElse CInt(dr("DataType")) = 3 And Bodydata.StartsWith("Stalled") Then
                                        ViewMsg.Append("<td colspan=2 Align=left><font>*&nbsp;")
                                    Else
                                        If dr.IsNull("Usersname") Then
                                            ViewMsg.Append("<td colspan=2 Align=left Style='Color:DarkGreen;'><font><font size=+3><b>→</b></font>&nbsp;")
                                        Else
                                            ViewMsg.Append("<td colspan=2 Align=left Style='Color:Blue;'><font><font size=+3><b>←</b></font>&nbsp;")
                                        End If
                                    End If

                                    Dim bodyText As String = Bodydata.Trim

                                    Dim messageBody As String = ""
                                    Try
                                        ' Everything from the last "<-Message Headers->" marker
                                        ' onward is dropped. Then style and script blocks are
                                        ' removed along with their content, and finally all
                                        ' remaining tags.
                                        If bodyText.LastIndexOf("<-Message Headers->") > -1 Then bodyText = bodyText.Substring(0, bodyText.LastIndexOf("<-Message Headers->"))
                                        If bodyText.StartsWith(vbCrLf) Then bodyText = bodyText.Substring(2).Trim
                                        bodyText = Regex.Replace(bodyText, "<style[^>]*>.*?<\/style>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                        bodyText = Regex.Replace(bodyText, "<script[^>]*>.*?<\/script>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                        bodyText = Regex.Replace(bodyText, "<[^>]*>", "")


                                        ' Decoding entities and then encoding again means entities
                                        ' in the source are not encoded twice. After this step ">"
                                        ' appears as "&gt;", which is why the quote pattern below
                                        ' also matches that form.
                                        bodyText = HtmlText(WebUtility.HtmlDecode(bodyText))
                                        ' Finds the first line that, after optional spaces, starts
                                        ' with "From:", four underscores, five dashes, or a plain
                                        ' or encoded ">" or "->". That line marks where quoted
                                        ' text begins.
                                        Dim repliedLabel As Match = Regex.Match(bodyText, "^ *(From\:|____|-----|\&gt\;|>|->|-\&gt\;)", System.Text.RegularExpressions.RegexOptions.Multiline)

                                        ' Text before the quote stays visible. The rest goes into
                                        ' a hidden anchor whose id is "t" plus the TicketDataID,
                                        ' and clicking the "quoted message" span copies the hidden
                                        ' text into the span. Example: "Thanks", CRLF, "From: ..."
                                        ' shows "Thanks" followed by the clickable span.
                                        If repliedLabel.Success Then
                                            messageBody &= bodyText.Substring(0, repliedLabel.Groups(1).Index)
                                            If messageBody.EndsWith(vbCrLf) Then messageBody = messageBody.Substring(0, messageBody.Length - 2)
                                            messageBody &= String.Format("<span onclick=""this.innerHTML=t{0}.innerHTML; ""><font color1=blue style='cursor:hand;'>...<u>quoted message</u>...</font></span><a id='t{1}' style='text-decoration:none;display:none;'>", dr("TicketDataID"), dr("TicketDataID"))
                                            messageBody &= bodyText.Substring(repliedLabel.Groups(1).Index)
                                            messageBody &= "</a>"
                                        ElseIf bodyText.IndexOf("you wrote:") > -1 Then
                                            messageBody &= bodyText.Substring(0, bodyText.IndexOf("you wrote:") + 10)
                                            If messageBody.EndsWith(vbCrLf) Then messageBody = messageBody.Substring(0, messageBody.Length - 2)
                                            messageBody &= String.Format("<span onclick=""this.innerHTML=t{0}.innerHTML; ""><font color1=blue style='cursor:hand;'>...<u><b>quoted message</b></u>...</font></span><a id='t{1}' style='text-decoration:none;display:none;'>", dr("TicketDataID"), dr("TicketDataID"))
                                            messageBody &= bodyText.Substring(bodyText.IndexOf("you wrote:") + 10)
                                            messageBody &= "</a>"
                                        Else
                                            messageBody = bodyText
                                        End If
                                    Catch
                                        ' Any failure while trimming the body leaves it empty
                                        ' instead of showing raw text.
                                        messageBody = ""
                                    End Try
                                    ' Collapses runs of spaces and drops empty paragraphs. Line
                                    ' breaks after ";" or ">" are removed, and repeated CRLFs are
                                    ' merged. CRLF then becomes <br>, and repeated <br> are
                                    ' merged. Example: "a", three CRLFs, "b" shrinks to "a", CRLF,
                                    ' "b" and then to "a<br>b".
                                    messageBody = messageBody.Replace("   ", " ").Replace("  ", " ").Replace("  ", " ").Replace("<p><br></p>", "").Replace(vbCrLf & " ", vbCrLf).Replace(";" & vbCrLf, ";").Replace(">" & vbCrLf, ">").Replace(" " & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf, "<br>").Replace("<br><br><br>", "<br>").Replace("<br><br>", "<br>").Replace("<br><br>", "<br>").Replace("<br><br>", "<br>")
                                    ViewMsg.Append(messageBody & "</font></td></tr>")


                                    ViewMsg.Append("<tr><td colspan=2 >&nbsp;</td></tr>")
                                End If

                                ViewMsg.Append("<tr><td colspan=2>&nbsp;</td></tr>")
                                ViewMsg.Append("</table>")
                                ' An item with a stored attachment renders it in a table that is
                                ' left open. DataOnRight is then set so the next item either joins
                                ' that table or closes it.
                                If CInt(dr("AttachLen")) > 0 Then
                                    'data on right is off Attachment has file So first write the attachment table
                                    Try
                                        If Tempfiles IsNot Nothing AndAlso (Path.GetExtension(Attachfilename) = ".gif" Or Path.GetExtension(Attachfilename) = ".jpg" Or Path.GetExtension(Attachfilename) = ".png") Then
                                            Attachfilename = dr("TicketDataID").ToString & Attachfilename
                                            If Not File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) AndAlso saveFileFromSqlMethod IsNot Nothing Then saveFileFromSqlMethod(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename, "Select Attachment,LENGTH(Attachment) from TicketData where TicketDataID=" & dr("TicketDataID").ToString, db)
                                            If File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) Then
                                                If Not Tempfiles.Contains(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename) Then Tempfiles.Add(Environment.ExpandEnvironmentVariables("%Temp%\") & Attachfilename)
                                                ViewMsg.AppendFormat("<table ><tr><td><img style='max-width:600px;' src='{0}{1}'></td></tr>", HtmlText(Environment.ExpandEnvironmentVariables("%Temp%\")), HtmlText(Attachfilename))

                                            End If
                                        Else
                                            ' Only the part after the last backslash is used as
                                            ' link text, so a full path shows just its file name.
                                            ViewMsg.AppendFormat("<table ><tr><td>Attachment: <a target='_top' href='evvalin:open?documentid={0}'>{1}</a></td><tr>", dr("TicketDataID"), HtmlText(Attachfilename.Substring(Attachfilename.LastIndexOf("\") + 1, Attachfilename.Length - Attachfilename.LastIndexOf("\") - 1)))
                                        End If
                                    Catch ex As Exception
                                        ViewMsg.AppendFormat("<table ><tr><td>Attachment: <a target='_top' href='evvalin:open?documentid={0}'>{1}</a></td><tr>", dr("TicketDataID"), HtmlText(Attachfilename))
                                    End Try
                                    'now set dataOnRight to true to write the Data to the right after this
                                    DataOnRight = True
                                End If

                            End If

                        Else
                            ' Plain-text items show the raw Address or the user name as sender,
                            ' without the email extraction used in HTML mode.
                            ViewMsg.Append(dr("TicketDataType").ToString & " by ")
                            If dr.IsNull("Usersname") Then
                                ViewMsg.AppendFormat("{0} on ", dr("Address"))
                            Else
                                ViewMsg.AppendFormat("{0} on ", dr("Usersname"))
                            End If
                            ViewMsg.Append(dr("ticketdataDate").ToString & vbCrLf & vbCrLf)
                            Dim bodyText As String = dr("Data").ToString.Trim
                            Dim messageBody As String = ""
                            Try
                                ' Unlike the HTML path, this cuts at the first "<-Message
                                ' Headers->" marker and leaves entities undecoded.
                                If bodyText.IndexOf("<-Message Headers->") > -1 Then bodyText = bodyText.Substring(0, bodyText.IndexOf("<-Message Headers->"))
                                If bodyText.StartsWith(vbCrLf) Then bodyText = bodyText.Substring(2).Trim
                                bodyText = Regex.Replace(bodyText, "<style[^>]*>.*?<\/style>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                bodyText = Regex.Replace(bodyText, "<script[^>]*>.*?<\/script>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                bodyText = Regex.Replace(bodyText, "<[^>]*>", "")

                                Dim repliedLabel As Match = Regex.Match(bodyText, "^ *(From\:|____|\&gt\;|>|->)", System.Text.RegularExpressions.RegexOptions.Multiline)
                                ' In plain text, quoted text is dropped entirely instead of
                                ' hidden. This pattern also lacks the dash and encoded "->" forms
                                ' matched in HTML mode.
                                If repliedLabel.Success Then

                                    messageBody &= bodyText.Substring(0, repliedLabel.Groups(1).Index)
                                    If messageBody.EndsWith(vbCrLf) Then messageBody = messageBody.Substring(0, messageBody.Length - 2)
                                Else
                                    messageBody = bodyText
                                End If
                            Catch
                                messageBody = ""
                            End Try
                            ' Same whitespace collapsing as in HTML mode, but line breaks stay as
                            ' CRLF instead of becoming <br>.
                            messageBody = messageBody.Replace("   ", " ").Replace("  ", " ").Replace("  ", " ").Replace("<p><br></p>", "").Replace(vbCrLf & " ", vbCrLf).Replace(";" & vbCrLf, ";").Replace(">" & vbCrLf, ">").Replace(" " & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf)
                            ViewMsg.Append(messageBody & vbCrLf & vbCrLf)
                        End If
                    Next
                End If
                If HTML Then
                    ' Closes the bordered div opened for the header.
                    ViewMsg.Append("</div>")
                End If
            End Using

            'End Ticket Data

        Catch ex As Exception
            ' Any exception discards everything built so far. An empty string is returned, and the
            ' cause is recorded only in the log.
            LogEvent(String.Format("Reading View Error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace))
            Return ""
        End Try
        Return ViewMsg.ToString
    End Function


End Module
End Namespace
