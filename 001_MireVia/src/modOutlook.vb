''' <summary>
''' Creates Outlook task and appointment items, opens another user's calendar, checks a user's
''' hourly free/busy slot, and builds a plain-text ticket summary from the database. Each Outlook
''' routine follows the same sequence: skip if the user's MAPI profile is "none", create the Outlook
''' COM application, get the MAPI namespace, log on, work on a default or shared folder, then log
''' off. Outlook work runs inside an inner Try and the session setup inside an outer Try. So a
''' failing Outlook call ends that routine quietly, except where a message box is shown.
''' </summary>
Module modOutlook

    Sub CreateCustomTaskItem(ByVal Subject As String, ByVal DueDate As Date, ByVal Body As String)
        Dim objApp, objFldr, objMsg, objNmsp As Object
        Try
            ' A profile of "none" (any case) skips Outlook entirely, so no task is created and no
            ' error is reported.
            If g_Permissions.User.MapiProfile.ToLower = "none" Then Exit Sub

            objApp = CreateObject("outlook.application")
            If objApp Is Nothing Then Exit Sub
            objNmsp = objApp.GetNamespace("MAPI")
            Dim strProfile As String
            ' Only "default" is turned into Nothing, which lets Outlook choose the profile; any
            ' other value, including a blank one, is passed to Logon as the profile name.
            If g_Permissions.User.MapiProfile.ToLower = "default" Then
                strProfile = Nothing
            Else
                strProfile = g_Permissions.User.MapiProfile
            End If
            objNmsp.Logon(strProfile, Nothing, False, True)

            Try
                ' When the configuration flag at index 9 is true, the task goes into the shared
                ' default folder of the mailbox named at index 0 instead of the user's own folder.
                If objConfig.Outlook(9) Then
                    Dim objRecip As Object = objNmsp.CreateRecipient(CStr(objConfig.Outlook(0)))
                    objFldr = objNmsp.GetSharedDefaultFolder(objRecip, 13)
                    objRecip = Nothing
                Else
                    objFldr = objNmsp.GetDefaultFolder(13)
                End If

                If Not objFldr Is Nothing Then
                    objMsg = objFldr.Items.Add("IPM.Task.EvvaLin Task")
                    With objMsg
                        .Subject = Subject
                        ' A due date at or before the current moment is left unset. For example, a
                        ' DueDate of yesterday produces a task with no due date.
                        If DueDate > Now() Then
                            .DueDate = DueDate
                        End If
                        .Categories = "EvvaLin"
                        .Importance = 0
                        ' The item is saved once with subject, due date, category and importance,
                        ' and then saved again after Body is assigned. The body therefore depends
                        ' on the second Save below.
                        .Save()
                        .Body = Body
                    End With

                    objMsg.Save()
                End If
            Catch ex As Exception
            End Try

            objNmsp.Logoff()
        Catch
        End Try
        objMsg = Nothing
        objFldr = Nothing
        objNmsp = Nothing
        objApp = Nothing
    End Sub

    Sub CreateAppointmentItem(ByVal Subject As String, ByVal DueDate As Date, ByVal Body As String, ByVal Location As String, ByVal Attendees As String, ByVal IsMeeting As Boolean, Optional ByVal Email As String = "", Optional ByVal MLength As Integer = 30)
        Dim objApp, objFldr, objMsg, objNmsp As Object
        Try
            If g_Permissions.User.MapiProfile.ToLower = "none" Then Exit Sub

            objApp = CreateObject("outlook.application")
            If objApp Is Nothing Then Exit Sub
            objNmsp = objApp.GetNamespace("MAPI")
            Dim strProfile As String
            ' Here a blank profile, as well as "default", maps to Nothing so Outlook chooses the
            ' profile.
            If g_Permissions.User.MapiProfile.ToLower = "default" Or g_Permissions.User.MapiProfile.ToLower.Trim = "" Then
                strProfile = Nothing
            Else
                strProfile = g_Permissions.User.MapiProfile
            End If
            objNmsp.Logon(strProfile, Nothing, False, True)

            Try
                ' With configuration flag 1 set, the appointment is written to the shared calendar
                ' of the mailbox at index 0. That address is also put first in the attendee list,
                ' so "a;b" becomes "<mailbox>;a;b".
                If objConfig.Outlook(1) Then
                    Dim objRecip As Object = objNmsp.CreateRecipient(CStr(objConfig.Outlook(0)))
                    objFldr = objNmsp.GetSharedDefaultFolder(objRecip, 9)
                    objRecip = Nothing
                    Attendees = CStr(objConfig.Outlook(0)) & ";" & Attendees
                Else
                    ' A different user's calendar is used only when Email is non-empty and, after
                    ' trimming and lowercasing, differs from the current user's own address.
                    ' Otherwise the user's own default folder receives the item.
                    If Email.Length > 0 And Email.ToLower.Trim <> g_Permissions.User.Email.ToLower.Trim Then
                        Dim objRecip As Object = objNmsp.CreateRecipient(Email)
                        objFldr = objNmsp.GetSharedDefaultFolder(objRecip, 9)
                        objRecip = Nothing
                    Else
                        objFldr = objNmsp.GetDefaultFolder(9)
                    End If
                End If

                If Not objFldr Is Nothing Then
                    objMsg = objFldr.Items.Add("IPM.Appointment")
                    With objMsg
                        If IsMeeting Then .MeetingStatus = 1
                        .Importance = 2
                        .Categories = "EvvaLin"
                        .Subject = Subject
                        .Body = Body
                        .Start = DueDate
                        ' The end time is Start plus MLength minutes. With the default of 30, a
                        ' 09:00 start ends at 09:30.
                        .End = DateAdd(DateInterval.Minute, MLength, DueDate)
                        .Location = Location
                        .RequiredAttendees = Attendees
                        .ReminderSet = True
                        .ReminderMinutesBeforeStart = 30
                        ' A meeting is sent to its attendees, which also stores it; a plain
                        ' appointment is only saved.
                        If IsMeeting Then
                            .Send()
                        Else
                            .Save()
                        End If
                    End With
                End If
            Catch ex As Exception
            End Try

            objNmsp.Logoff()
        Catch
        End Try
        objFldr = Nothing
        objApp = Nothing
        objNmsp = Nothing
        objMsg = Nothing
    End Sub

    Sub OpenCalendar(ByVal Email As String)
        Dim ExchangeError As Boolean
        Dim objApp, objFldr, objNmsp As Object
        Try
            ' A profile of "none" or "disable" sets ExchangeError and leaves the Try block. The
            ' profile message is then shown once, after the block.
            If g_Permissions.User.MapiProfile.ToLower = "none" OrElse g_Permissions.User.MapiProfile.ToLower = "disable" Then
                ExchangeError = True
                Exit Try
            End If

            objApp = CreateObject("outlook.application")
            If objApp Is Nothing Then Exit Sub
            objNmsp = objApp.GetNamespace("MAPI")
            Dim strProfile As String
            If g_Permissions.User.MapiProfile.ToLower = "default" Or g_Permissions.User.MapiProfile.ToLower.Trim = "" Then
                strProfile = Nothing
            Else
                strProfile = g_Permissions.User.MapiProfile
            End If
            objNmsp.Logon(strProfile, Nothing, False, True)

            Dim strPwd As String = Nothing
            Try
                ' The shared calendar of the given address is opened in an Outlook window. If
                ' resolving or displaying it fails, nothing is shown to the user.
                Dim objRecip As Object = objNmsp.CreateRecipient(Email)
                objFldr = objNmsp.GetSharedDefaultFolder(objRecip, 9)
                objRecip = Nothing

                objFldr.Display()

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Reached when the COM application or the logon throws. The user then sees the same
            ' profile message as for a disabled profile.
            MsgBox("The MAPI Profile has not been set or is disabled for the selected user.", MsgBoxStyle.OkOnly, "MAPI Profile Error")
        End Try

        If ExchangeError Then MsgBox("The MAPI Profile has not been set or is disabled for the selected user.", MsgBoxStyle.OkOnly, "MAPI Profile Error")

        ExchangeError = Nothing
        objFldr = Nothing
        objApp = Nothing
        objNmsp = Nothing

    End Sub

    Function IsUserFree(ByVal strUser As String, ByVal datStart As Date, ByVal datTime As Date) As Boolean
        Dim objApp, objNmsp As Object
        Try
            ' Leaving here returns the Boolean default, False, so a "none" profile always reports
            ' the user as busy.
            If g_Permissions.User.MapiProfile.ToLower = "none" Then Exit Function

            objApp = CreateObject("outlook.application")
            If objApp Is Nothing Then Exit Function
            objNmsp = objApp.GetNamespace("MAPI")
            Dim strProfile As String
            If g_Permissions.User.MapiProfile.ToLower = "default" Or g_Permissions.User.MapiProfile.ToLower.Trim = "" Then
                strProfile = Nothing
            Else
                strProfile = g_Permissions.User.MapiProfile
            End If
            objNmsp.Logon(strProfile, Nothing, False, True)

            Try
                ' FreeBusy returns one character per 60-minute slot, and Mid is 1-based, so the
                ' slot for hour h sits at position h+1. For example, a datTime of 14:30 gives Hour
                ' 14, so the 15th character is read, covering the 14:00–15:00 hour of the returned
                ' period.
                Dim intLength As Integer = Hour(datTime) + 1
                ' A temporary appointment item is created only as a holder for a Recipients
                ' collection, so that the added recipient can be queried for free/busy data. The
                ' item is never saved.
                Dim objAppointment As Object = objApp.CreateItem(1)
                Dim objRecipient As Object = objNmsp.CreateRecipient(strUser)
                objRecipient = objAppointment.Recipients.Add(objRecipient)
                Dim blkStatus As Object = objRecipient.FreeBusy(datStart, 60, True)
                ' Only a "0" character counts as free; any other character, or a string too short
                ' to reach that position, leaves the result False.
                If Mid(CStr(blkStatus), intLength, 1) = "0" Then IsUserFree = True

                objRecipient = Nothing
                objAppointment = Nothing

            Catch ex As Exception
                ' Unlike the other routines, a failure while querying free/busy is shown to the
                ' user, and the function then returns False.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try

            objNmsp.Logoff()
        Catch
        End Try
        objApp = Nothing
        objNmsp = Nothing
    End Function

    Function CreateTicketMSG(ByVal ticketid As Integer, ByVal BodyData As String, ByRef objdb As db) As String
        ' Starts empty and is built up line by line. If an exception occurs, the text gathered so
        ' far is returned without BodyData.
        CreateTicketMSG = ""
        Try
            ' Column positions used below: 0 subject, 1–3 computer id/name/user, 4–9 client id,
            ' company, address, city, state, phone, 10–15 location id, name, address, city, state,
            ' phone, 16–19 computer contact id, first, last, phone, 20–23 requestor contact
            ' matched by email.
            Dim tDataSet As DataSet = objdb.ExecuteDataTable("Select Tickets.Subject,Computers.ComputerID,Computers.Name as computername,Computers.Username,Clients.ClientID,Clients.Company,Clients.Address1,Clients.City,Clients.State,Clients.Phone,Locations.LocationID,locations.name as locationname,Locations.Address,Locations.City,Locations.State,Locations.Phone,Contacts.ContactID,Contacts.Firstname,Contacts.Lastname,Contacts.Phone,Contacts2.ContactID,Contacts2.Firstname,Contacts2.Lastname,Contacts2.Phone From ((((Tickets Left Join Clients on Tickets.ClientID=Clients.ClientID) Left Join Computers on Tickets.ComputerID=Computers.ComputerID) Left Join Locations on Computers.LocationID=Locations.LocationID) Left Join Contacts on Computers.ContactID=Contacts.ContactID) Left Join Contacts Contacts2 on Tickets.RequestorEmail=Contacts2.Email Where Tickets.TicketID=" & ticketid)
            Dim qcolor As System.Drawing.Color = Color.WhiteSmoke
            If Not tDataSet Is Nothing AndAlso tDataSet.Tables(0).Rows.Count > 0 Then

                For Each rw As DataRow In tDataSet.Tables(0).Rows


                    If Not rw.IsNull(1) And Not rw.IsNull(1) And Not rw.IsNull(2) And Not rw.IsNull(3) Then

                        CreateTicketMSG &= rw(2).ToString & "\" & rw(3).ToString & vbCrLf
                    End If

                    If Not rw.IsNull(4) And Not rw.IsNull(5) Then
                        CreateTicketMSG &= rw(5).ToString & vbCrLf
                    End If
                    ' Location details take priority. Client address and phone are used only when
                    ' the computer has no location id or the location has no name.
                    If Not rw.IsNull(10) And Not rw.IsNull(11) Then

                        CreateTicketMSG &= rw(11).ToString & vbCrLf


                        If Not rw.IsNull(12) And Not rw.IsNull(13) And Not rw.IsNull(14) Then
                            CreateTicketMSG &= rw(12).ToString & ", " & rw(13).ToString & " " & rw(14).ToString & vbCrLf
                        End If
                        If Not rw.IsNull(15) Then
                            ' A phone number is added only when it is longer than one character,
                            ' so blank and single-character values are skipped.
                            If rw(15).ToString.Length > 1 Then
                                CreateTicketMSG &= rw(15).ToString & vbCrLf

                            End If
                        End If
                        ' location info
                    Else
                        'client info
                        If Not rw.IsNull(6) And Not rw.IsNull(7) And Not rw.IsNull(8) Then
                            CreateTicketMSG &= rw(6).ToString & ", " & rw(7).ToString & " " & rw(8).ToString & vbCrLf
                        End If
                        If Not rw.IsNull(9) Then
                            If rw(9).ToString.Length > 1 Then
                                CreateTicketMSG &= rw(9).ToString & vbCrLf
                            End If
                        End If
                    End If

                    ' The computer's contact is preferred. The contact whose email matches the
                    ' ticket's requestor is used only when the computer's contact is missing, and
                    ' a phone is appended after " - " when present.
                    If Not rw.IsNull(16) And Not rw.IsNull(17) And Not rw.IsNull(18) Then


                        CreateTicketMSG &= rw(17).ToString & " " & rw(18).ToString
                        If Not rw.IsNull(19) Then
                            CreateTicketMSG &= " - " & rw(19).ToString
                        End If
                        CreateTicketMSG &= vbCrLf




                    ElseIf Not rw.IsNull(20) And Not rw.IsNull(21) And Not rw.IsNull(22) Then

                        CreateTicketMSG &= rw(21).ToString & " " & rw(22).ToString

                        If Not rw.IsNull(23) Then
                            CreateTicketMSG &= " - " & rw(23).ToString
                        End If
                        CreateTicketMSG &= vbCrLf
                    End If

                    ' The subject line comes after the address and contact lines. Each joined row
                    ' repeats the whole block, so duplicate matches, such as several contacts
                    ' sharing the requestor email, repeat the text.
                    If Not rw.IsNull(0) Then
                        CreateTicketMSG &= "Subject: " & rw(0).ToString & vbCrLf
                    End If


                Next
            End If
            tDataSet = Nothing


            ' BodyData is appended even when the ticket query returns no rows, so the result is
            ' then just BodyData and a line break.
            CreateTicketMSG &= BodyData & vbCrLf

        Catch
        End Try
        Return CreateTicketMSG
    End Function

End Module
