Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Interfaces.Repositories
Imports EvvaLin.Data.Models
Imports System.Text.RegularExpressions
Imports System.Net
Imports MySql.Data.MySqlClient

Namespace Repositories
    Public Class OutGoingEmailsRepository
        Inherits GenericRepository(Of OutGoingEmail)
        Implements IOutGoingEmailsRepository
        Private ReadOnly _emailRegex As New Regex("[a-zA-Z0-9_\-\.\&\^\~\$\#\*]+@[a-zA-Z0-9_\-\.]+\.[a-zA-Z]{2,}")
        ''' <summary>
        ''' The context is kept here as well as in the base class so CreateTicketEmail can run its
        ''' own scalar query for the footer.
        ''' </summary>
        Private ReadOnly _context As MySQLDBContext
        ''' <summary>
        ''' Friend constructor, so instances can only be built from inside this assembly; the same
        ''' context and permissions are handed on to the generic base repository.
        ''' </summary>
        Friend Sub New(context As MySQLDBContext, permissions As IAccessPermissions)
            MyBase.New(context, permissions)
            _context = context
        End Sub

        ''' <summary>
        ''' Builds a ticket reply by turning the body's CRLF line breaks into &lt;BR&gt;, appending
        ''' the configured footer, and handing the result to CreateEmail, which does the address
        ''' parsing.
        ''' </summary>
        Public Function CreateTicketEmail(from As String, [to] As String, subject As String, body As String, ticketId As Integer, Optional cc As String = "") As OutGoingEmail Implements IOutGoingEmailsRepository.CreateTicketEmail
            ' Reads MessageFooter from Config and, inside the query, fills its %supportemail% and
            ' %sitename% placeholders from the same row and turns each literal backslash-n pair
            ' into CRLF.
            Dim footer As String = _context.ExecuteScalar("Select REPLACE(REPLACE(REPLACE(MessageFooter,'%supportemail%',SupportEmail),'%sitename%',SiteName),'\\n',Convert(CONCAT(CHAR(13),CHAR(10)) Using UTF8)) From Config").ToString()
            ' The body is converted before the footer is added, so the footer's CRLF breaks are
            ' left as they are and are not turned into <BR>.
            body = body.Replace(vbCrLf, "<BR>")
            ' A blank or whitespace-only footer adds nothing, so no stray <BR> ends up at the end
            ' of the body.
            If (Not String.IsNullOrWhiteSpace(footer)) Then
                body += "<BR>" & footer
            End If

            Return CreateEmail(from, [to], subject, body, cc)
        End Function

        ''' <summary>
        ''' Builds an unsaved OutGoingEmail from loose address text: the first address found in the
        ''' to text becomes To, and every later one moves into CC. Null from, subject, body and cc
        ''' become empty strings, and attachments start empty.
        ''' </summary>
        Public Function CreateEmail(from As String, [to] As String, subject As String, body As String, Optional cc As String = "") As OutGoingEmail Implements IOutGoingEmailsRepository.CreateEmail
            ' The match runs on the raw to text before any null checks, so it is done while [to]
            ' still holds what the caller passed.
            Dim m As MatchCollection = _emailRegex.Matches([to])
            If from Is Nothing Then from = ""
            If subject Is Nothing Then subject = ""
            If body Is Nothing Then body = ""
            If cc Is Nothing Then cc = ""

            ' A to value that is blank or holds no address that fits the pattern is rejected with
            ' ArgumentNullException naming "To", even when the value is present but malformed.
            If String.IsNullOrWhiteSpace([to]) OrElse m.Count = 0 Then
                Throw New ArgumentNullException("To", "New outgoing mail creation failed. Invalid 'to' argument.")
            End If

            ' Groups(0) is the whole match, so To holds only the bare address of the first hit,
            ' without any display name around it.
            [to] = m(0).Groups(0).Value
            cc = String.Join(";", m.Cast(Of Match).Skip(1).Select(Function(m1) m1.Groups(0).Value).Union(_emailRegex.Matches(cc).Cast(Of Match).Select(Function(m1) m1.Groups(0).Value)))

            ' AttachName and Attachment are set to empty values instead of Nothing, so later code
            ' can read them without null checks.
            Return New OutGoingEmail With {.From = from, .To = [to], .CC = cc, .Subject = subject, .Body = body, .AttachName = "", .Attachment = New Byte() {}}
        End Function
        ''' <summary>
        ''' Renders one ticket as an HTML fragment or as tab-and-CRLF text: a header built from the
        ''' ticket row, then each TicketData entry in ID order. ForCustomer limits which entry types
        ''' are read and, in text mode, also hides internal fields. Any failure inside the main Try
        ''' returns an empty string.
        ''' </summary>
        Friend Shared Function ReadingView(TicketID As Integer, ByRef sqlconn As MySqlConnection, Optional HTML As Boolean = True, Optional ByRef Tempfiles As Collection = Nothing, Optional ForCustomer As Boolean = False) As String
            Dim msg As String = ""
            Dim dsHT As DataSet = Nothing
            Try
                ' A connection that doesn't answer Ping is closed and reopened. A Ping that throws
                ' gets the same handling, so a dropped connection is reused after a reconnect.
                If Not sqlconn.Ping Then
                    Try : sqlconn.Close() : Catch : End Try
                    sqlconn.Open()
                End If
            Catch
                Try : sqlconn.Close() : Catch : End Try
                ' This Open is outside the main Try, so if the reconnect fails, the exception goes
                ' to the caller instead of giving an empty result.
                sqlconn.Open()
            End Try
            Try
                ' Contact fields fall back in order: the computer's contact, then the location's
                ' contact, then the client. Phone and fax fall back to the location and then the
                ' client, address fields use the location before the client, and a missing
                ' category reads 'Unassigned'. TicketID is an Integer, so the concatenated value
                ' can only be a number.
                dsHT = MySqlHelper.ExecuteDataset(sqlconn, "Select Tickets.ClientID,Locations.LocationID,CONCAT(Computers.Name,'.',Computers.Domain) as ComputerName,Computers.LocalAddress,Computers.ComputerID,Computers.RouterAddress,Computers.MAC,Computers.OS,Tickets.TicketID,Tickets.Subject,Tickets.DueDate ,Tickets.StartedDate,Tickets.ContactDate,Tickets.UpdateDate,Tickets.RequestorEmail,Tickets.CCEmail,Tickets.Level, ticketstatus.ticketstatus,ticketpriority.name as ticketpriority,Clients.Company,IFNULL(Locations.Address,Clients.Address1) as Address,IFNULL(Locations.City,Clients.City) as City,IFNULL(Locations.State,Clients.State) as State,Locations.Name as Location,IFNULL(Locations.Phone,Clients.Phone) as LocPhone, IFNULL(c1.firstname,IFNULL(c2.firstname,clients.firstname)) as FirstName, IFNULL(c1.lastname,IFNULL(c2.lastname,clients.lastname)) as LastName, IFNULL(c1.Phone,IFNULL(c2.Phone,IFNULL(Locations.Phone,Clients.Phone))) as Phone, IFNULL(c1.ContactID,IFNULL(c2.ContactID,0)) as ContactID, IFNULL(c1.Fax,IFNULL(c2.Fax,IFNULL(Locations.Fax,Clients.Fax))) as Fax,IFNULL(c1.cell,IFNULL(c2.cell,'')) as Cell,Users.Name as Owner,IFNULL(InfoCategory.CategoryName,'Unassigned') as Category From Tickets left join Users on Tickets.UserID=Users.UserID left join ticketpriority on ticketpriority.Priority=Tickets.Priority left join Computers on Computers.ComputerID=Tickets.ComputerID  left join Clients on Clients.ClientID=Tickets.ClientID left join ticketstatus on ticketstatus.ticketstatusID=Tickets.status  left join Locations on Locations.LocationID=Computers.LocationID Left join Contacts c1 on c1.ContactID=Computers.ContactID Left join Contacts c2 on c2.ContactID=Locations.ContactID Left Join InfoCategory on InfoCategory.ID=Tickets.Category  WHERE TicketID=" & TicketID)
                ' The filter is on one TicketID, so the loop normally runs once. If no ticket row
                ' comes back, no header is written but the data entries below are still rendered.
                If Not dsHT Is Nothing AndAlso dsHT.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsHT.Tables(0).Rows
                        If HTML Then
                            ' The whole header and all entries sit inside this bordered div, which
                            ' is closed only after the data loop.
                            msg &= "<Font Color=white>___</font><br><div style='border:1 solid black;Padding:5;Width:100%'>"
                            msg &= "<Table Width=100%>"
                            msg &= "<tr><td Valign=top>"
                            ' The ticket ID is shown as an in-app open link with target _top, so
                            ' clicking it leaves any frame the fragment is shown in.
                            msg &= "<nobr>Ticket ID:&nbsp;<a target='_top' href='evvalin:open?ticketid=" & dr("TicketID").ToString & "'>" & dr("TicketID").ToString & "</a></nobr><BR>"
                            ' Every database value is passed through HtmlText before it goes into
                            ' markup; values used only as IDs or dates are written as they are.
                            msg &= "<nobr>Status:&nbsp;" & HtmlText(dr("ticketstatus")) & "</nobr><BR>"
                            If Not dr.IsNull("Owner") Then
                                msg &= "<nobr>Owner:&nbsp;" & HtmlText(dr("Owner")) & "</nobr><BR>"
                            End If
                            msg &= "</td><td></td><td Valign=top >"
                            If Not dr.IsNull("ticketpriority") Then
                                msg &= "<nobr>Priority:&nbsp;" & HtmlText(dr("ticketpriority")) & "</nobr><BR>"
                            End If
                            msg &= "<nobr>Level:&nbsp;" & HtmlText(dr("Level")) & "</nobr><BR><nobr>Category:&nbsp;" & HtmlText(dr("Category")) & "</nobr><BR>"
                            msg &= "</td><td></td><td Align=Right Valign=top >"
                            If Not dr.IsNull("StartedDate") Then
                                msg &= "<nobr>Started Date:&nbsp;" & dr("StartedDate").ToString & "</nobr><BR>"
                            End If
                            If Not dr.IsNull("ContactDate") Then
                                msg &= "<nobr>Last Contact:&nbsp;" & dr("ContactDate").ToString & "</nobr><BR>"
                            End If
                            Try
                                ' The due date is shown only when it is later than the start date.
                                ' If either conversion fails, for example because StartedDate is
                                ' null, the empty Catch just leaves the line out.
                                If Not dr.IsNull("DueDate") AndAlso CDate(dr("DueDate")) > CDate(dr("StartedDate")) Then
                                    msg &= "<nobr>Due Date:&nbsp;" & CDate(dr("DueDate")).ToString("yyyy-MM-dd") & "</nobr><BR>"
                                End If
                            Catch : End Try
                            msg &= "</td></tr>"
                            msg &= "<tr><td colspan=5 height=2px style='padding:2'></td></tr>"
                            msg &= "<tr><td valign=top "
                            ' The opening td is finished in one of two ways: a bare ">" when all
                            ' four company and location fields are null, or a bordered style plus
                            ' an inner table when any of them has a value.
                            If (dr.IsNull("Company") AndAlso dr.IsNull("Location") AndAlso dr.IsNull("Address") AndAlso dr.IsNull("LocPhone")) Then
                                msg &= ">"
                            Else
                                msg &= " Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>"
                                If Not dr.IsNull("Company") Then
                                    msg &= "<tr><td>Company:&nbsp;</td><td><nobr><a target='_top' href='evvalin:open?clientid=" & dr("ClientID").ToString & "'>" & HtmlText(dr("Company")) & "</a></nobr></td></tr>"
                                End If
                                If Not dr.IsNull("Location") Then
                                    msg &= "<tr><td>Location:&nbsp;</td><td><nobr><a target='_top' href='evvalin:open?locationid=" & dr("LocationID").ToString & "'>" & HtmlText(dr("Location")) & "</a></nobr></td></tr>"
                                End If
                                ' The address line needs Address, City and State all present. A
                                ' trailing period is trimmed from the address before one is added
                                ' back, so "12 Main St." prints as "12 Main St.  City, ST".
                                If Not dr.IsNull("Address") AndAlso Not dr.IsNull("City") AndAlso Not dr.IsNull("State") Then
                                    msg &= "<tr><td>Address:&nbsp;</td><td><nobr>" & HtmlText(dr("Address").ToString.TrimEnd("."c)) & ".  " & HtmlText(dr("City")) & ", " & HtmlText(dr("State")) & "</nobr></td></tr>"
                                End If
                                If Not dr.IsNull("LocPhone") AndAlso dr("LocPhone").ToString <> "" Then
                                    msg &= "<tr><td>Phone:&nbsp;</td><td><nobr>" & HtmlText(dr("LocPhone")) & "</nobr> </td></tr>"
                                End If
                                msg &= "</table>"
                            End If
                            msg &= "</td>"
                            msg &= "<td>&nbsp;</td>"
                            msg &= "<td valign=top "
                            ' The contact cell has three paths: everything null gives a bare cell,
                            ' both names non-blank gives a bordered table, and anything else, such
                            ' as a contact with phone details but no full name, also gives a bare
                            ' cell and hides those details.
                            If (dr.IsNull("LastName") AndAlso dr.IsNull("ContactID") AndAlso dr.IsNull("Phone") AndAlso dr.IsNull("Fax") AndAlso dr.IsNull("Cell") AndAlso dr.IsNull("LastName") AndAlso dr.IsNull("FirstName")) Then
                                msg &= ">"
                            ElseIf dr("LastName").ToString.Trim <> "" AndAlso dr("FirstName").ToString.Trim <> "" Then
                                msg &= " Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>"
                                If Not dr.IsNull("LastName") AndAlso Not dr.IsNull("ContactID") AndAlso Not dr.IsNull("FirstName") AndAlso dr("LastName").ToString <> "" AndAlso dr("FirstName").ToString <> "" Then
                                    ' A ContactID above zero, meaning a real Contacts row and not
                                    ' the 0 fallback from the query, makes the name an open link.
                                    ' Otherwise the name is shown as plain text.
                                    msg &= "<tr><td>Contact:&nbsp;</td><td><nobr><b>" & IIf(CInt(dr("ContactID")) > 0, "<a  target='_top' href='evvalin:open?contactid=" & dr("ContactID").ToString & "'>" & HtmlText(dr("FirstName")) & " " & HtmlText(dr("LastName")) & "</a>", HtmlText(dr("FirstName")) & " " & HtmlText(dr("LastName"))).ToString & "</b></nobr></td></tr>"
                                End If
                                If Not dr.IsNull("Phone") AndAlso dr("Phone").ToString <> "" Then
                                    msg &= "<tr><td>Phone:&nbsp;</td><td><nobr>" & HtmlText(dr("Phone")) & "</nobr></td></tr>"
                                End If
                                If Not dr.IsNull("Fax") AndAlso dr("Fax").ToString <> "" Then
                                    msg &= "<tr><td>Fax:&nbsp;</td><td><nobr>" & HtmlText(dr("Fax")) & "</nobr></td></tr>"
                                End If
                                If Not dr.IsNull("Cell") AndAlso dr("Cell").ToString <> "" Then
                                    msg &= "<tr><td>Cell:&nbsp;</td><td><nobr>" & HtmlText(dr("Cell")) & "</nobr></td></tr>"
                                End If
                                msg &= "</table>"
                                msg &= "</td>"
                            Else
                                msg &= ">"
                            End If
                            msg &= "<td >&nbsp;</td>"
                            msg &= "<td valign=top "
                            ' The computer block is built like the company block: a bare cell when
                            ' all five computer fields are null, otherwise a bordered table that
                            ' lists only the non-empty ones.
                            If (dr.IsNull("ComputerName") AndAlso dr.IsNull("MAC") AndAlso dr.IsNull("LocalAddress") AndAlso dr.IsNull("RouterAddress") AndAlso dr.IsNull("OS")) Then
                                msg &= ">"
                            Else
                                msg &= " Style='border-top:1 solid #000000;border-bottom:1 solid #000000;border-left:1 solid #000000;border-right:1 solid #000000;padding:5;'><table>"
                                ' ComputerName is CONCAT(Name,'.',Domain), which is NULL if either
                                ' part is NULL, so a computer missing its domain shows no Computer
                                ' line.
                                If Not dr.IsNull("ComputerName") AndAlso dr("ComputerName").ToString <> "" Then
                                    msg &= "<tr><td>Computer:&nbsp;</td><td><nobr><b><a target='_top' href='evvalin:open?computerid=" & dr("ComputerID").ToString & "'>" & HtmlText(dr("ComputerName")) & "</a></b></nobr></td></tr>"
                                End If
                                If Not dr.IsNull("MAC") AndAlso dr("MAC").ToString <> "" Then
                                    ' The MAC is linked to an external lookup page with the
                                    ' encoded MAC in the query string; class External sets these
                                    ' links apart from the in-app open links.
                                    msg &= "<tr><td>MAC:&nbsp;</td><td><nobr><a class=External href='http://www.coffer.com/mac_find/?string=" & HtmlText(dr("MAC")) & "'>" & HtmlText(dr("MAC")) & "</a></nobr></td></tr>"
                                End If
                                If Not dr.IsNull("LocalAddress") AndAlso dr("LocalAddress").ToString <> "" Then
                                    msg &= "<tr><td>LocalAddress:&nbsp;</td><td><nobr>" & HtmlText(dr("LocalAddress")) & "</nobr></td></tr>"
                                End If
                                If Not dr.IsNull("RouterAddress") AndAlso dr("RouterAddress").ToString <> "" Then
                                    msg &= "<tr><td>RouterAddress:&nbsp;</td><td><nobr><a class=External  href='http://cqcounter.com/whois/?query=" & HtmlText(dr("RouterAddress")) & "'>" & HtmlText(dr("RouterAddress")) & "</nobr></td></tr>"
                                End If
                                If Not dr.IsNull("OS") AndAlso dr("OS").ToString <> "" Then
                                    msg &= "<tr><td>OS:&nbsp;</td><td><nobr>" & HtmlText(dr("OS")) & "</nobr></td></tr>"
                                End If
                                msg &= "</table>"
                            End If
                            msg &= "</td></tr>"
                            msg &= "<tr><td colspan=5 >&nbsp;</td></tr>"
                            msg &= "<tr><td colspan=5><table>"
                            ' The requestor and CC sit on one enlarged line; the CC part is added
                            ' only when CCEmail is non-empty.
                            msg &= "<tr><td><font size=+1>Requestor:&nbsp;</td><td><font size=+1><b>" & HtmlText(dr("RequestorEmail")) & "</b>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
                            If Not dr.IsNull("CCEmail") AndAlso dr("CCEmail").ToString <> "" Then
                                msg &= "CC: " & HtmlText(dr("CCEmail"))
                            End If
                            msg &= "</font></td></tr>"
                            msg &= "<tr><td><font size=+1>Subject:</td><td><font size=+1>" & HtmlText(dr("Subject")) & "</font></td></tr>"
                            msg &= "</table></td></tr>"
                            msg &= "<tr><td colspan=5 >&nbsp;</td></tr>"
                            msg &= "</table><BR>"
                        Else
                            ' Plain-text mode lays out several fields per line, separated by
                            ' double tabs, and ends each line with CRLF.
                            msg &= "Ticket ID: " & dr("TicketID").ToString & vbTab & vbTab
                            If Not dr.IsNull("StartedDate") Then
                                msg &= "Started Date: " & dr("StartedDate").ToString & vbTab & vbTab
                            End If
                            ' In customer mode the last-contact date is left out of the text
                            ' header, while the HTML header always shows it.
                            If Not ForCustomer AndAlso Not dr.IsNull("ContactDate") Then
                                msg &= "Last Contact: " & dr("ContactDate").ToString & vbTab & vbTab
                            End If
                            Try
                                If Not dr.IsNull("DueDate") AndAlso CDate(dr("DueDate")) > CDate(dr("StartedDate")) Then
                                    msg &= "Due Date: " & CDate(dr("DueDate")).ToString("yyyy-MM-dd") & vbCrLf
                                End If
                            Catch : End Try
                            msg &= vbCrLf
                            msg &= "Status: " & dr("ticketstatus").ToString & vbTab & vbTab
                            If Not dr.IsNull("ticketpriority") Then
                                msg &= "Priority: " & dr("ticketpriority").ToString & vbCrLf
                            End If
                            ' Owner, category, level, the company block and the contact block are
                            ' written only for internal readers. The computer, requestor and
                            ' subject sections below are written for both.
                            If Not ForCustomer Then
                                If Not dr.IsNull("Owner") Then
                                    msg &= "Owner: " & dr("Owner").ToString & vbTab & vbTab
                                End If
                                msg &= "Category: " & dr("Category").ToString & vbTab & vbTab
                                msg &= "Level: " & dr("Level").ToString & vbCrLf
                                msg &= vbCrLf
                                ' The company section is skipped only when all four fields are
                                ' null; otherwise each non-null field gets its own line.
                                If Not (dr.IsNull("Company") AndAlso dr.IsNull("Location") AndAlso dr.IsNull("Address") AndAlso dr.IsNull("LocPhone")) Then
                                    If Not dr.IsNull("Company") Then
                                        msg &= "Company: " & dr("Company").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("Location") Then
                                        msg &= "Location: " & dr("Location").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("Address") AndAlso Not dr.IsNull("City") AndAlso Not dr.IsNull("State") Then
                                        msg &= "Address: " & dr("Address").ToString.TrimEnd("."c) & ".  " & dr("City").ToString & ", " & dr("State").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("LocPhone") AndAlso dr("LocPhone").ToString <> "" Then
                                        msg &= "Phone: " & dr("LocPhone").ToString & vbCrLf
                                    End If
                                End If
                                msg &= vbCrLf
                                msg &= vbCrLf
                                ' The empty Then branch means the contact lines are skipped only
                                ' when every contact field is null. The extra ToString = "" checks
                                ' agree with that, since a DBNull value prints as an empty string.
                                If dr.IsNull("LastName") AndAlso dr.IsNull("ContactID") AndAlso dr.IsNull("Phone") AndAlso dr.IsNull("Fax") AndAlso dr.IsNull("Cell") AndAlso dr.IsNull("LastName") AndAlso dr.IsNull("FirstName") AndAlso dr("LastName").ToString = "" AndAlso dr("FirstName").ToString = "" Then
                                Else
                                    ' A Contact line needs a ContactID and both names non-empty.
                                    ' Phone, fax and cell are listed on their own even without a
                                    ' name.
                                    If Not dr.IsNull("LastName") AndAlso Not dr.IsNull("ContactID") AndAlso Not dr.IsNull("FirstName") AndAlso dr("LastName").ToString <> "" AndAlso dr("FirstName").ToString <> "" Then
                                        msg &= "Contact: " & dr("FirstName").ToString & " " & dr("LastName").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("Phone") AndAlso dr("Phone").ToString <> "" Then
                                        msg &= "Phone: " & dr("Phone").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("Fax") AndAlso dr("Fax").ToString <> "" Then
                                        msg &= "Fax: " & dr("Fax").ToString & vbCrLf
                                    End If
                                    If Not dr.IsNull("Cell") AndAlso dr("Cell").ToString <> "" Then
                                        msg &= "Cell: " & dr("Cell").ToString & vbCrLf
                                    End If
                                End If
                                msg &= vbCrLf
                            End If
                            msg &= vbCrLf
                            ' Computer details print in pairs: name and MAC on one line, then
                            ' local and router address, then OS. A CRLF ends each pair even when
                            ' both fields are missing.
                            If (dr.IsNull("ComputerName") AndAlso dr.IsNull("MAC") AndAlso dr.IsNull("LocalAddress") AndAlso dr.IsNull("RouterAddress") AndAlso dr.IsNull("OS")) Then
                            Else
                                If Not dr.IsNull("ComputerName") AndAlso dr("ComputerName").ToString <> "" Then
                                    msg &= "Computer: " & dr("ComputerName").ToString & vbTab
                                End If
                                If Not dr.IsNull("MAC") AndAlso dr("MAC").ToString <> "" Then
                                    msg &= "MAC: " & dr("MAC").ToString & vbTab
                                End If
                                msg &= vbCrLf
                                If Not dr.IsNull("LocalAddress") AndAlso dr("LocalAddress").ToString <> "" Then
                                    msg &= "LocalAddress: " & dr("LocalAddress").ToString & vbTab & vbTab
                                End If
                                If Not dr.IsNull("RouterAddress") AndAlso dr("RouterAddress").ToString <> "" Then
                                    msg &= "RouterAddress: " & dr("RouterAddress").ToString & vbTab
                                End If
                                msg &= vbCrLf
                                If Not dr.IsNull("OS") AndAlso dr("OS").ToString <> "" Then
                                    msg &= "OS: " & dr("OS").ToString & vbCrLf
                                End If
                            End If
                            msg &= vbCrLf
                            msg &= vbCrLf
                            msg &= "Requestor: " & dr("RequestorEmail").ToString & "      "
                            If Not dr.IsNull("CCEmail") AndAlso dr("CCEmail").ToString <> "" Then
                                msg &= "CC: " & dr("CCEmail").ToString
                            End If
                            msg &= vbCrLf
                            ' In text mode the subject is written straight after "Subject:" with
                            ' no space in between, and it isn't encoded.
                            msg &= "Subject:" & dr("Subject").ToString & vbCrLf
                            msg &= vbCrLf
                        End If
                    Next
                End If
                ' The header DataSet is released before the same variable is used for the entry
                ' query.
                dsHT.Dispose() : dsHT = Nothing
                ' m is true while an attachment table opened by an earlier entry is still open, so
                ' the rows that follow can add more attachment links into it.
                Dim m As Boolean = False
                ' Only the attachment's length is read, not its bytes. The length is enough to
                ' decide whether to show a link, and the download goes through the document link.
                ' Address holds the sender for entries that have no matching user.
                Dim sql As String = "Select ticketdata.TicketDataID,ticketdata.Datatype,ticketdata.Data,Length(ticketdata.Attachment) as AttachLen,ticketdata.Address,ticketdata.ticketdataDate, TicketDataTypes.TicketDataType,Users.Email,Users.Name as Usersname From TicketData left join Users on TicketData.UserID=Users.UserID  left join ticketdatatypes  on TicketData.DataType=ticketdatatypes.TicketDataID WHERE TicketData.TicketID=" & TicketID
                If ForCustomer Then
                    ' Customer views read only the listed data types; every other entry type is
                    ' filtered out in the query.
                    sql += " AND TicketData.DataType IN (1,2,6,11,12,13,22) "
                End If
                ' Ordering by TicketDataID puts the entries in insertion order, and the attachment
                ' grouping with m relies on that order.
                dsHT = MySqlHelper.ExecuteDataset(sqlconn, sql & " Order By ticketdata.TicketDataID")
                If Not dsHT Is Nothing AndAlso dsHT.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsHT.Tables(0).Rows
                        If HTML Then
                            Dim s As String = ""
                            Try
                                ' The file name is taken from the last "<-Attachment->" marker in
                                ' Data: skip its 14 characters plus the 2 after it, then read up
                                ' to the next CRLF. Example:
                                ' "...<-Attachment->\r\nplan.pdf\r\nmore" gives "plan.pdf". If no
                                ' CRLF follows, Substring throws and the name becomes empty.
                                If CInt(dr("AttachLen")) > 0 Then
                                    s = dr("Data").ToString.Trim.Substring(dr("Data").ToString.Trim.LastIndexOf("<-Attachment->") + 16)
                                    s = s.Substring(0, s.IndexOf(vbCrLf)).Trim
                                End If
                            Catch
                                s = ""
                            End Try
                            ' While an attachment table is open, a type 11 row only adds one more
                            ' attachment link to it. Any other type closes the table first and is
                            ' then rendered in full below.
                            If m Then
                                If CInt(dr("DataType")) = 11 Then
                                    Try
                                        msg &= "<tr><td>Attachment: <a  target='_top' href='evvalin:open?documentid=" & dr("TicketDataID").ToString & "'>" & HtmlText(s) & "</a></td></tr>"
                                    Catch ex As Exception
                                        msg &= "<tr><td>Attachment: <a  target='_top' href='evvalin:open?documentid=" & dr("TicketDataID").ToString & "'>" & HtmlText(s) & "</a></td></tr>"
                                    End Try
                                Else
                                    msg &= "</table>"
                                    m = False
                                End If
                            End If
                            ' Each entry is drawn in its own full-width table: an optional "type
                            ' by sender on date" line, an optional message row and two spacer
                            ' rows.
                            If Not m Then
                                msg &= "<Table Width=100% Cellpadding=0 cellspacing=0 border=0>"
                                ' Types 1, 4 and 11 get no "by ... on" header line; every other
                                ' type gets one.
                                If (CInt(dr("DataType")) <> 4 AndAlso CInt(dr("DataType")) <> 1 AndAlso CInt(dr("DataType")) <> 11) OrElse (CInt(dr("DataType")) = 3 And Not dr("Data").ToString.StartsWith("Stalled")) Then
                                    msg &= "<tr><td Valign=top align=left colspan=2 ><nobr>"
                                    msg &= HtmlText(dr("TicketDataType")) & " by "
                                    ' Entries with no matching user link to the raw Address they
                                    ' came from. Entries by a user link to that user's email but
                                    ' show the user's name.
                                    If dr.IsNull("Usersname") Then
                                        msg &= "<a class=External  href='mailto:" & HtmlText(dr("Address")) & "'>" & HtmlText(dr("Address")) & "</a> on "
                                    Else
                                        msg &= "<a class=External  href='mailto:" & HtmlText(dr("Email")) & "'>" & HtmlText(dr("Usersname")) & "</a> on "
                                    End If
                                    msg &= ""
                                    msg &= dr("ticketdataDate").ToString & "</nobr></td></tr>"
                                End If
                                ' Types 5 and 11 show no message text, only their header line and
                                ' any attachment.
                                If (CInt(dr("DataType")) <> 5 AndAlso CInt(dr("DataType")) <> 11) Then
                                    msg &= "<tr>"
                                    ' The prefix marks the entry: type 1 is indented, type 4 and
                                    ' type 3 entries starting with "Stalled" get an asterisk, and
                                    ' other entries get an arrow. The arrow is a dark green → when
                                    ' there is no user and a blue ← when there is one.
                                    If CInt(dr("DataType")) = 1 Then
                                        msg &= "<td colspan=2 Align=left><font>&nbsp;"
                                    ElseIf CInt(dr("DataType")) = 4 OrElse CInt(dr("DataType")) = 1 OrElse CInt(dr("DataType")) = 5 OrElse CInt(dr("DataType")) = 3 And dr("Data").ToString.StartsWith("Stalled") Then
                                        msg &= "<td colspan=2 Align=left><font>*&nbsp;"
                                    Else
                                        If dr.IsNull("Usersname") Then
                                            msg &= "<td colspan=2 Align=left Style='Color:DarkGreen;'><font><font size=+3><b>→</b></font>&nbsp;"
                                        Else
                                            msg &= "<td colspan=2 Align=left Style='Color:Blue;'><font><font size=+3><b>←</b></font>&nbsp;"
                                        End If
                                    End If
                                    ' The message is cleaned before display: it is cut at the last
                                    ' header marker, style and script blocks and all tags are
                                    ' removed, entities are decoded, and the result is encoded
                                    ' again so it shows as text.
                                    Dim messageText As String = dr("Data").ToString.Trim
                                    Dim formattedMessage As String = ""
                                    Try
                                        If messageText.LastIndexOf("<-Message Headers->") > -1 Then
                                            messageText = messageText.Substring(0, messageText.LastIndexOf("<-Message Headers->"))
                                        End If
                                        If messageText.StartsWith(vbCrLf) Then messageText = messageText.Substring(2).Trim
                                        messageText = Regex.Replace(messageText, "<style[^>]*>.*?<\/style>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                        messageText = Regex.Replace(messageText, "<script[^>]*>.*?<\/script>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                        messageText = Regex.Replace(messageText, "<[^>]*>", "")
                                        messageText = HtmlText(WebUtility.HtmlDecode(messageText))
                                        ' The pattern is run on encoded text, so a quoted ">" line
                                        ' now starts with "&gt;", and the encoded forms are part
                                        ' of the pattern. Example: "Thanks\r\n&gt; old" matches at
                                        ' index 8, and "Thanks\r\n" loses its CRLF to leave
                                        ' "Thanks".
                                        Dim quoteMatch = Regex.Match(messageText, "^ *(From\:|____|-----|\&gt\;|>|->|-\&gt\;)", RegexOptions.Multiline)
                                        If quoteMatch.Success Then
                                            formattedMessage &= messageText.Substring(0, quoteMatch.Groups(1).Index)
                                            If formattedMessage.EndsWith(vbCrLf) Then formattedMessage = formattedMessage.Substring(0, formattedMessage.Length - 2)
                                            ' The quoted part goes into a hidden anchor with id
                                            ' t<TicketDataID>. Clicking the "quoted message" span
                                            ' copies that anchor's innerHTML into the span, so
                                            ' each entry on the page needs its own ID.
                                            formattedMessage &= "<span onclick=""this.innerHTML=t" & dr("TicketDataID").ToString & ".innerHTML; ""><font color1=blue style='cursor:hand;'>...<u>quoted message</u>...</font></span><a id='t" & dr("TicketDataID").ToString & "' style='text-decoration:none;display:none;'>"
                                            formattedMessage &= messageText.Substring(quoteMatch.Groups(1).Index)
                                            formattedMessage &= "</a>"
                                        ElseIf messageText.IndexOf("you wrote:") > -1 Then
                                            formattedMessage &= messageText.Substring(0, messageText.IndexOf("you wrote:") + 10)
                                            If formattedMessage.EndsWith(vbCrLf) Then formattedMessage = formattedMessage.Substring(0, formattedMessage.Length - 2)
                                            formattedMessage &= "<span onclick=""this.innerHTML=t" & dr("TicketDataID").ToString & ".innerHTML; ""><font color1=blue style='cursor:hand;'>...<u><b>quoted message</b></u>...</font></span><a id='t" & dr("TicketDataID").ToString & "' style='text-decoration:none;display:none;'>"
                                            formattedMessage &= messageText.Substring(messageText.IndexOf("you wrote:") + 10)
                                            formattedMessage &= "</a>"
                                        Else
                                            formattedMessage = messageText
                                        End If
                                    Catch
                                        ' Any failure while cleaning or splitting drops this
                                        ' entry's text but still keeps its header line and table.
                                        formattedMessage = ""
                                    End Try
                                    ' Whitespace is collapsed: runs of spaces shrink, spaces
                                    ' around line breaks go, breaks after ";" or ">" are joined,
                                    ' blank lines are removed, and CRLF becomes <br>. Repeated
                                    ' Replace calls are needed because a single pass only shortens
                                    ' each run once.
                                    formattedMessage = formattedMessage.Replace("   ", " ").Replace("  ", " ").Replace("  ", " ").Replace("<p><br></p>", "").Replace(vbCrLf & " ", vbCrLf).Replace(";" & vbCrLf, ";").Replace(">" & vbCrLf, ">").Replace(" " & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf, "<br>").Replace("<br><br><br>", "<br>").Replace("<br><br>", "<br>").Replace("<br><br>", "<br>").Replace("<br><br>", "<br>")
                                    msg &= formattedMessage & "</font></td></tr>"
                                End If
                                msg &= "<tr><td colspan=2 >&nbsp;</td></tr>"
                                msg &= "<tr><td colspan=2>&nbsp;</td></tr>"
                                msg &= "</table>"
                                ' An entry with an attachment opens a table holding its link and
                                ' leaves it open, with m set. The next row that isn't type 11
                                ' closes it, and type 11 rows before that add to it.
                                If CInt(dr("AttachLen")) > 0 Then
                                    Try
                                        msg &= "<table ><tr><td>Attachment: <a target='_top' href='evvalin:open?documentid=" & dr("TicketDataID").ToString & "'>" & HtmlText(s) & "</a></td><tr>"
                                        m = True
                                    Catch ex As Exception
                                        msg &= "<table ><tr><td>Attachment: <a target='_top' href='evvalin:open?documentid=" & dr("TicketDataID").ToString & "'>" & HtmlText(s) & "</a></td><tr>"
                                        m = True
                                    End Try
                                End If
                            End If
                        Else
                            ' In text mode the direction is shown as "->" for entries with no
                            ' user, sent by Address, and as "<-" for entries by a user.
                            If dr.IsNull("Usersname") Then
                                msg &= "->" & dr("TicketDataType").ToString & " by "
                                msg &= "" & dr("Address").ToString & " on "
                            Else
                                msg &= "<-" & dr("TicketDataType").ToString & " by "
                                msg &= "" & dr("Usersname").ToString & " on "
                            End If
                            msg &= dr("ticketdataDate").ToString & vbCrLf
                            Dim messageText As String = dr("Data").ToString.Trim
                            Dim formattedMessage As String = ""
                            Try
                                ' Text mode cuts at the first header marker, while HTML mode cuts
                                ' at the last one.
                                If messageText.IndexOf("<-Message Headers->") > -1 Then
                                    messageText = messageText.Substring(0, messageText.IndexOf("<-Message Headers->"))
                                End If
                                If messageText.StartsWith(vbCrLf) Then messageText = messageText.Substring(2).Trim
                                messageText = Regex.Replace(messageText, "<style[^>]*>.*?<\/style>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                messageText = Regex.Replace(messageText, "<script[^>]*>.*?<\/script>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                messageText = Regex.Replace(messageText, "<[^>]*>", "")
                                ' Text mode drops everything from the first quote marker on, with
                                ' nothing hidden or folded. Because this text is never encoded, a
                                ' raw ">" line is the usual match, and "-----" and "you wrote:"
                                ' are not looked for.
                                Dim quoteMatch = Regex.Match(messageText, "^ *(From\:|____|\&gt\;|>|->)", RegexOptions.Multiline)
                                If quoteMatch.Success Then
                                    formattedMessage &= messageText.Substring(0, quoteMatch.Groups(1).Index)
                                    If formattedMessage.EndsWith(vbCrLf) Then formattedMessage = formattedMessage.Substring(0, formattedMessage.Length - 2)
                                Else
                                    formattedMessage = messageText
                                End If
                            Catch
                                formattedMessage = ""
                            End Try
                            ' The same collapsing as in HTML mode, without the <br> steps, so the
                            ' plain text keeps its CRLF line breaks.
                            formattedMessage = formattedMessage.Replace("   ", " ").Replace("  ", " ").Replace("  ", " ").Replace("<p><br></p>", "").Replace(vbCrLf & " ", vbCrLf).Replace(";" & vbCrLf, ";").Replace(">" & vbCrLf, ">").Replace(" " & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf)
                            msg &= formattedMessage & vbCrLf & vbCrLf
                        End If
                    Next
                End If
                If HTML Then
                    ' Closes the div opened by the HTML header.
                    msg &= "</div>"
                End If
                dsHT.Dispose() : dsHT = Nothing
            Catch ex As Exception
                Try
                    ' Dispose is wrapped in its own Try because dsHT can be Nothing here, or may
                    ' already have been released.
                    dsHT.Dispose() : dsHT = Nothing
                Catch
                    ' Do nothing
                End Try
                ' The caller can't tell a failed render from an empty ticket; both come back as an
                ' empty string.
                msg = ""
            End Try
            Return msg
        End Function

        ''' <summary>
        ''' Convert.ToString turns both Nothing and DBNull into an empty string, so null columns add
        ''' nothing. HtmlEncode then escapes characters such as &lt; and &amp;, so the values show
        ''' as text inside the markup.
        ''' </summary>
        Private Shared Function HtmlText(value As Object) As String
            Return WebUtility.HtmlEncode(Convert.ToString(value))
        End Function

    End Class
End Namespace
