Imports System.Reflection
Imports EvvaLin.Interfaces
Imports MySql.Data.MySqlClient
Imports System.Text
Imports EvvaLinCommon
Imports MireVia.EvvaLinConnection

''' <summary>
''' Serves plug-ins as their host. It implements the control-center interfaces by forwarding calls
''' to the application's shared modules (modMain, modTicket, modTunnels, modMessageParser) and by
''' reading and writing the database through objdbtmr. Its own instance state is the connection
''' factory and the auto-implemented flag properties. The audit-action caches are Shared, so every
''' instance sees the same ones.
''' </summary>
Friend Class clsPluginHost
    Implements IControlCenter6
    Implements ICoreFunctionality2
    Implements IServiceFactory

    ''' <summary>
    ''' Used only by ParameterizedNonQuery, ParameterizedQuery and ParameterizedScalarQuery. Each of
    ''' those opens a new connection from it for every statement instead of going through objdbtmr.
    ''' </summary>
    Private ReadOnly _connectionFactory As IEvvaLinConnectionFactory

    ''' <summary>
    ''' Lets a caller supply the factory that the three parameterized query methods use to create
    ''' their connections.
    ''' </summary>
    Public Sub New(connectionFactory As IEvvaLinConnectionFactory)
        _connectionFactory = connectionFactory
    End Sub

    Public Sub New()
        ' The parameterless form chains to the other constructor with a new
        ' EvvaLinConnectionFactory, so _connectionFactory is always set.
        Me.New(New EvvaLinConnectionFactory())
    End Sub

    ''' <summary>
    ''' These flag properties are plain auto-properties. Nothing in this class reads them; they hold
    ''' whatever a caller last set.
    ''' </summary>
    Public Property ClientExternalIDUsed As Boolean Implements IControlCenter6.ClientExternalIDUsed

    Public Property ClientGUIDUsed As Boolean Implements IControlCenter6.ClientGUIDUsed

    Public Property ContactExternalIDUsed As Boolean Implements IControlCenter6.ContactExternalIDUsed

    Public Property ContactGUIDUsed As Boolean Implements IControlCenter6.ContactGUIDUsed

    Public Property IndicationFlagUsed As Boolean Implements IControlCenter6.IndicationFlagUsed

    Public Property IndicationUsed As Boolean Implements IControlCenter6.IndicationUsed

    Public Property TicketSync As Boolean Implements IControlCenter6.TicketSync

    Public Function FormMain() As System.Windows.Forms.Form Implements IControlCenter6.FormMain
        ' Returns the same shared main form object that the OpenXxxScreen methods below call into.
        Return modMain.objFrmMain
    End Function

    Public Function WindowsList() As System.Collections.Hashtable Implements IControlCenter6.WindowsList
        ' Returns the List table of modMain.g_OpenWindows as it is.
        Return modMain.g_OpenWindows.List
    End Function


    Public Sub AlertMessage(Message As String) Implements IControlCenter6.AlertMessage
        ' When the loading form exists, it is lowered from TopMost before the message box is shown
        ' and raised again afterwards, so the box is not covered by it. The box always has the
        ' caption "Control Center Plugin".
        If modMain.objFrmLoading IsNot Nothing Then
            modMain.objFrmLoading.TopMost = False
        End If
        System.Windows.Forms.MessageBox.Show(Message, "Control Center Plugin")
        If modMain.objFrmLoading IsNot Nothing Then
            modMain.objFrmLoading.TopMost = True
        End If
    End Sub

    Public Sub LogMessage(LogMessage As String) Implements IControlCenter6.LogMessage
        ' Every plug-in log line is written through the shared logger as an Information event with
        ' event ID 100.
        modMain.g_Logger.LogEvent(LogMessage, EventLogEntryType.Information, 100, True)
    End Sub

    Public Sub ReadProperty(ByRef Prop As EvvaLinProperty) Implements IControlCenter6.ReadProperty
        ' A blank name is ignored. Otherwise the caller's current Value is passed as the default,
        ' so a name with no configuration entry comes back with the value the caller put in.
        If Prop.Name = "" Then Return
        Prop.Value = objConfig.Prop(Prop.Name, Prop.Value)
    End Sub

    Public Sub WriteProperty(ByRef Prop As EvvaLinProperty) Implements IControlCenter6.WriteProperty
        ' A blank name is ignored. Otherwise the value is saved through the configuration object,
        ' which is given the objdbtmr helper.
        If Prop.Name = "" Then Return
        objConfig.SaveProp(Prop.Name, Prop.Value, objdbtmr)
    End Sub

    Public Sub ReadStat(ByRef Stat As EvvaLinStat) Implements IControlCenter6.ReadStat
        ' A computer ID below 1 or a blank name returns with Stat untouched. The VB Or here does
        ' not short-circuit, so both tests are always evaluated.
        If Stat.ComputerID < 1 Or Stat.Name = "" Then
            Return
        End If
        Try
            ' The current Count, as text, is the default result, so a missing ScriptStats row
            ' leaves Stat.Count as it was. A database error is caught and ignored, and the
            ' assignment never happens, with the same effect.
            Stat.Count = objdbtmr.GetSQL("Select `Count` From ScriptStats Where " & _
                                         " ComputerID=" & Stat.ComputerID & _
                                         " and Name=" & CheckString(Stat.Name, ";", True), Stat.Count.ToString)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub WriteStat(ByRef Stat As EvvaLinStat) Implements IControlCenter6.WriteStat
        If Stat.ComputerID < 1 Or Stat.Name = "" Then
            Return
        End If
        Try

            ' The On Duplicate Key clause turns a write for an existing key into an update of
            ' Count rather than a second row. Errors are caught and ignored, so the caller gets no
            ' sign of failure.
            objdbtmr.Execute("Insert Into ScriptStats (ComputerID,Name,Count)" & _
                             " Values(" & _
                             Stat.ComputerID & "," & _
                             CheckString(Stat.Name, ",", True) & _
                             Stat.Count & ") On Duplicate Key update Count=VALUE(Count)")
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ReadState(ByRef State As EvvaLinState) Implements IControlCenter6.ReadState
        ' The script ID, the computer ID and the name must all be set. A non-positive ID or a
        ' blank name returns with State unchanged.
        If State.ComputerID < 1 Or State.ScriptID < 1 Or State.Name = "" Then
            Return
        End If
        Try
            ' The variable name is lowercased here and in WriteState, so "Counter" and "counter"
            ' address the same stored row. The current State.Value is the default when no row
            ' matches.
            State.Value = objdbtmr.GetSQL("Select Value From ScriptState Where " & _
                                          "ScriptID=" & State.ScriptID & _
                                          " and ComputerID=" & State.ComputerID & _
                                          " and Variable=" & CheckString(State.Name.ToLower, ";", True), State.Value)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub WriteState(ByRef State As EvvaLinState) Implements IControlCenter6.WriteState
        If State.ComputerID < 1 Or State.ScriptID < 1 Or State.Name = "" Then
            Return
        End If
        Try
            ' Any existing row for this script, computer and lowercased name is deleted first, so
            ' the insert that follows leaves a single row for that key. Both statements sit in one
            ' Try, so if the insert throws, the delete has already run and the error is ignored.
            objdbtmr.Execute("Delete From ScriptState Where " & _
                                         "ScriptID=" & State.ScriptID & _
                                         " and ComputerID=" & State.ComputerID & _
                                         " and Variable=" & CheckString(State.Name.ToLower, ";", True))
            ' The insert names no columns, so the four values are matched to the table's columns
            ' by position: script ID, computer ID, lowercased name, value.
            objdbtmr.Execute("Insert Into ScriptState Values(" & _
                                     State.ScriptID & "," & _
                                     State.ComputerID & "," & _
                                     CheckString(State.Name.ToLower, ",", True) & _
                                     CheckString(State.Value, ")", True))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ReadExtraData(ID As Integer, ByRef Data As EvvaLinExtraData) Implements IControlCenter6.ReadExtraData
        ' Extra data is read and written by ExtraDataFields using the objdbtmr helper. This class
        ' adds no check on ID.
        ExtraDataFields.ReadExtraDataInternal(objdbtmr, ID, Data)
    End Sub

    Public Sub WriteExtraData(ID As Integer, ByRef Data As EvvaLinExtraData) Implements IControlCenter6.WriteExtraData
        ExtraDataFields.WriteExtraDataInternal(objdbtmr, ID, Data)

    End Sub

    Public Function SendCommand(ComputerID As Integer, CmdID As Integer, Parameters As String) As Integer Implements IControlCenter6.SendCommand
        ' A computer ID or command ID below 1 returns -9999 without queuing a command. If
        ' sendCommand throws, the Try is left with no Return, and the function yields the Integer
        ' default 0.
        If ComputerID < 1 Or CmdID < 1 Then Return -9999
        Try
            ' rc starts at -9999, and whatever it holds after modCommands.sendCommand is returned.
            ' Every option other than computer, command and parameters is passed as a fixed
            ' literal.
            Dim rc As Integer = -9999
            modCommands.sendCommand(ComputerID, CmdID, Parameters, -1, False, 0, "", False, False, False, 0, 0, "", "", rc)
            Return rc
        Catch ex As Exception
        End Try
    End Function

    Public Function SQLConnection() As String Implements IControlCenter6.SQLConnection
        ' Gives plug-ins the connection string as stored in objConfig.
        Return objConfig.ConnectionString
    End Function

    Public Function GetCommandOutput(CmdID As Integer) As String Implements IControlCenter6.GetCommandOutput
        Try
            Dim strOutput As String
            ' A command with Status above 2 yields its Output; a lower status yields the text
            ' 'Waiting'. A CmdID with no row yields "-9999". For example, Status 3 returns the
            ' output and Status 1 returns "Waiting".
            strOutput = objdbtmr.GetValue("Select IF(Status>2,Output,'Waiting') from commands Where CMDID=" & CmdID, "-9999")
            Return strOutput
        Catch ex As Exception
            ' A database error is reported as an empty string, which a caller can tell apart from
            ' "-9999" for a missing command.
            Return ""
        End Try
    End Function

    Public Function GetClient(ID As Integer) As ClientInfo Implements IControlCenter6.GetClient
        ' An ID below 1, or a user without system access to the client table, gets Nothing instead
        ' of data.
        If ID < 1 Then Return Nothing
        If modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ClientTable) = False Then Return Nothing
        Return modMain.objPlugin.GetClientInfo(ID)
    End Function

    Public Function GetContact(ID As Integer) As ContactInfo Implements IControlCenter6.GetContact
        If ID < 1 Then Return Nothing
        ' Same rule as GetClient, checked against the contacts-table permission.
        If modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ContactsTable) = False Then Return Nothing
        Return modMain.objPlugin.GetContactInfo(ID)
    End Function

    Public Function GetUser(ID As Integer) As UserInfo Implements IControlCenter6.GetUser
        ' ID 0 stands for the signed-in user, whose UserID is taken from the permissions manager.
        ' No permission check is made for user lookups.
        If ID = 0 Then
            Return modMain.objPlugin.GetUserInfo(modMain.g_Permissions.User.UserID)
        End If

        Return modMain.objPlugin.GetUserInfo(ID)

    End Function

    Public Function GetTicket(ID As Integer) As TicketInfo Implements IControlCenter6.GetTicket
        ' Only 0 is rejected here; a negative ID goes on to the permission check and the lookup.
        If ID = 0 Then Return Nothing
        If modMain.g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketTable) = False Then Return Nothing
        Return modMain.objPlugin.GetTicketInfo(ID)
    End Function

    Public Function GetLocation(ID As Integer) As LocationInfo Implements IControlCenter6.GetLocation
        If ID = 0 Then Return Nothing
        ' Access is checked per client. The location's client ID is taken from the cache's
        ' LocationClientID map and tested for Locations permission before the location is loaded.
        If Not modMain.g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Locations, modMain.objCache.LocationClientID.Item(ID)) Then Return Nothing
        Return modMain.objPlugin.GetLocationInfo(ID)
    End Function

    Public Function GetComputer(ID As Integer) As ComputerInfo Implements IControlCenter6.GetComputer
        ' Computers, groups and devices are returned with no permission check. Only ID 0 is
        ' rejected, as in GetGroup and GetDevice.
        If ID = 0 Then Return Nothing
        Return modMain.objPlugin.GetComputerInfo(ID)
    End Function

    Public Function GetGroup(ID As Integer) As GroupInfo Implements IControlCenter6.GetGroup
        If ID = 0 Then Return Nothing
        Return modMain.objPlugin.GetGroupInfo(ID)
    End Function

    Public Function GetDevice(ID As Integer) As DeviceInfo Implements IControlCenter6.GetDevice
        If ID = 0 Then Return Nothing
        Return modMain.objPlugin.GetDeviceInfo(ID)
    End Function

    Public Function GetSQL(SQL As String) As String Implements IControlCenter6.GetSQL
        Try
            ' Runs the text as given and returns the first value it yields. The result is "-9999"
            ' when the query yields no row and Nothing when the call throws.
            Return objdbtmr.GetValue(SQL, "-9999")
        Catch Ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub SetSQL(SQL As String) Implements IControlCenter6.SetSQL
        Try
            ' Runs any statement as given. An error is caught and nothing is reported to the
            ' caller.
            objdbtmr.Execute(SQL)
        Catch Ex As Exception
        End Try
    End Sub

    Public Function SetSQLWithID(SQL As String) As Integer Implements IControlCenter6.SetSQLWithID
        Try
            ' Returns what ExecuteSQLL gives for the statement. If it throws, the function ends
            ' with no Return and yields 0.
            Return objdbtmr.ExecuteSQLL(SQL)
        Catch Ex As Exception
        End Try
    End Function


    Public Sub QueueScript(ID As Integer, DataType As IDDataTypes, ScriptID As Integer, Parameters As String, RunTime As Date, runNow As Boolean) Implements IControlCenter6.QueueScript
        ' A non-positive ID or script ID is logged and the call returns without an exception.
        If ID <= 0 Or ScriptID <= 0 Then
            LogEvent("QueueScript Error - invalid ID " + ID.ToString + " or scriptId " + ScriptID.ToString)
            Return
        End If

        ' The DataType picks which scheduledscripts column receives ID. Every branch writes
        ' Interval 0 and Repeat false, and sets Priority to 10 when runNow is set and to 8
        ' otherwise. RunTime goes through ToServerDate and is then formatted as yyyy-MM-dd
        ' HH:mm:ss.
        Select Case DataType
            Case IDDataTypes.ComputerID
                ' The statement is built in objdbtmr.SQLString, which lives on the shared helper,
                ' and then executed. Each branch starts it with "=" so no earlier text carries
                ' over.
                objdbtmr.SQLString = "Insert Into scheduledscripts (ComputerID,ScriptID,NextRun,`Interval`,`Repeat`,`Priority`,Parameters) "
                objdbtmr.SQLString &= " Values("
                objdbtmr.SQLString &= CheckString(ID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ScriptID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ToServerDate(RunTime).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                objdbtmr.SQLString &= "0,false"
                objdbtmr.SQLString &= "," & If(runNow, "10", "8") & "," & CheckString(Parameters, ");", True)
                objdbtmr.Execute(objdbtmr.SQLString)
            Case IDDataTypes.ClientID
                objdbtmr.SQLString = "Insert Into scheduledscripts (ClientID,ScriptID,NextRun,`Interval`,`Repeat`,`Priority`,Parameters) "
                objdbtmr.SQLString &= " Values("
                objdbtmr.SQLString &= CheckString(ID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ScriptID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ToServerDate(RunTime).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                objdbtmr.SQLString &= "0,false"
                objdbtmr.SQLString &= "," & If(runNow, "10", "8") & "," & CheckString(Parameters, ");", True)
                objdbtmr.Execute(objdbtmr.SQLString)
            Case IDDataTypes.LocationID
                objdbtmr.SQLString = "Insert Into scheduledscripts (LocationID,ScriptID,NextRun,`Interval`,`Repeat`,`Priority`,Parameters) "
                objdbtmr.SQLString &= " Values("
                objdbtmr.SQLString &= CheckString(ID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ScriptID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ToServerDate(RunTime).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                objdbtmr.SQLString &= "0,false"
                objdbtmr.SQLString &= "," & If(runNow, "10", "8") & "," & CheckString(Parameters, ");", True)
                objdbtmr.Execute(objdbtmr.SQLString)
            Case IDDataTypes.SensorID
                ' The sensor branch does not insert a single row. It reuses the sensor's own
                ' stored query to insert one scheduled row per computer that the query selects. An
                ' empty or missing query is logged and nothing is queued.
                Dim SensSQL As String = objdbtmr.GetSQL("Select `SQL` FROM SensorChecks where SensId=" & ID.ToString, "")
                If SensSQL.Length < 1 Then
                    LogEvent("QueueScript Error - invalid sensor id:" & ID.ToString())
                    Return
                End If
                ' The stored query is cut down to its FROM part: everything before the first "from
                ' " is dropped, and then everything from the first "group by" on. For example,
                ' "Select computerid, name from computers where os like '%x%' group by computerid"
                ' becomes "from computers where os like '%x%' ". Positions are found in a
                ' lowercased copy and applied to the original text. With no "from ", the text is
                ' used unchanged.
                If SensSQL.ToLower().IndexOf("from ") > -1 Then
                    SensSQL = SensSQL.Substring(SensSQL.ToLower().IndexOf("from "))
                    If SensSQL.ToLower().IndexOf("group by") > -1 Then
                        SensSQL = SensSQL.Substring(0, SensSQL.ToLower().IndexOf("group by"))

                    End If
                End If
                objdbtmr.SQLString = "Insert Into scheduledscripts (ComputerID,ScriptID,NextRun,`Interval`,`Repeat`,`Priority`,Parameters) "
                ' The rows come from a SELECT of computerid plus the same constants used in the
                ' other branches, followed by the trimmed FROM text. The tables in the sensor's
                ' query must therefore supply a computerid column.
                objdbtmr.SQLString &= " Select computerid, "
                objdbtmr.SQLString &= CheckString(ScriptID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ToServerDate(RunTime).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                objdbtmr.SQLString &= "0,false"
                objdbtmr.SQLString &= "," & If(runNow, "10", "8") & "," & CheckString(Parameters)
                objdbtmr.SQLString &= SensSQL
                objdbtmr.SQLString &= ";"
                ' The full generated statement is logged before it runs, so the SQL built from the
                ' sensor can be checked in the log.
                LogEvent("QueueScript Information - search constructed SQL:" & objdbtmr.SQLString)
                objdbtmr.Execute(objdbtmr.SQLString)
            Case IDDataTypes.GroupID
                objdbtmr.SQLString = "Insert Into scheduledscripts (GroupID,ScriptID,NextRun,`Interval`,`Repeat`,`Priority`,Parameters) "
                objdbtmr.SQLString &= " Values("
                objdbtmr.SQLString &= CheckString(ID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ScriptID.ToString, ",", True)
                objdbtmr.SQLString &= CheckString(ToServerDate(RunTime).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                objdbtmr.SQLString &= "0,false"
                objdbtmr.SQLString &= "," & If(runNow, "10", "8") & "," & CheckString(Parameters, ");", True)
                objdbtmr.Execute(objdbtmr.SQLString)
            Case Else
                ' Any other DataType is only logged; nothing is queued.
                LogEvent("QueueScript Error - invalid DataType:" & DataType.ToString())
        End Select

    End Sub

    Public Function SetClient(CI As ClientInfo) As Boolean Implements IControlCenter6.SetClient
        Try
            ' A ClientID below 1 returns False. Text fields left as Nothing and numeric fields
            ' left at -9999 are not written, so only the fields a caller sets are changed.
            If CI.ClientID < 1 Then Return False
            Dim strSQL As String = "Update clients SET "
            ' Each given text field is appended followed by a comma. Comment is always last and is
            ' passed " " instead. TrimEnd then removes a trailing comma before the WHERE clause is
            ' added.
            If CI.FirstName IsNot Nothing Then strSQL = strSQL & "FirstName=" & CheckString(CI.FirstName, ",", True)
            If CI.Name IsNot Nothing Then strSQL = strSQL & "Name=" & CheckString(CI.Name, ",", True)
            If CI.LastName IsNot Nothing Then strSQL = strSQL & "LastName=" & CheckString(CI.LastName, ",", True)
            If CI.Company IsNot Nothing Then strSQL = strSQL & "Company=" & CheckString(CI.Company, ",", True)
            If CI.Address1 IsNot Nothing Then strSQL = strSQL & "Address1=" & CheckString(CI.Address1, ",", True)
            If CI.Address2 IsNot Nothing Then strSQL = strSQL & "Address2=" & CheckString(CI.Address2, ",", True)
            If CI.City IsNot Nothing Then strSQL = strSQL & "City=" & CheckString(CI.City, ",", True)
            If CI.State IsNot Nothing Then strSQL = strSQL & "State=" & CheckString(CI.State, ",", True)
            If CI.Zipcode IsNot Nothing Then strSQL = strSQL & "Zip=" & CheckString(CI.Zipcode, ",", True)
            If CI.Country IsNot Nothing Then strSQL = strSQL & "Country=" & CheckString(CI.Country, ",", True)
            If CI.ExternalID <> -9999 Then strSQL = strSQL & "ExternalID=" & CI.ExternalID & ","
            If CI.Phone IsNot Nothing Then strSQL = strSQL & "Phone=" & CheckString(CI.Phone, ",", True)
            If CI.Fax IsNot Nothing Then strSQL = strSQL & "Fax=" & CheckString(CI.Fax, ",", True)
            If CI.GUID IsNot Nothing Then strSQL = strSQL & "`GUID`=" & CheckString(CI.GUID, ",", True)
            If CI.SupportMins <> -9999 Then strSQL = strSQL & "SupportMins=" & CI.SupportMins & ","
            If CI.Flags <> -9999 Then strSQL = strSQL & "Flags=" & CI.Flags & ","
            If CI.Comment IsNot Nothing Then strSQL = strSQL & "Comment=" & CheckString(CI.Comment, " ", True)
            strSQL = strSQL.TrimEnd(",") & " Where ClientID=" & CI.ClientID
            ' An Execute result of -1 is treated as failure. Any other count, including 0 rows
            ' matched, goes on to return True.
            If objdbtmr.Execute(strSQL) = -1 Then Return False
            Try
                ' The plug-in loop sits in its own Try, so an exception there is ignored and
                ' cannot change the result once the update has run.
                For Each objClientChange As IClient In objPlugin.ClientPlugin
                Next
            Catch
            End Try
        Catch Ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function SetContact(ci As ContactInfo) As Boolean Implements IControlCenter6.SetContact
        Try
            ' A ContactID below 1 returns False. As in SetClient, Nothing text and -9999 numbers
            ' are left out of the update.
            If ci.ContactID < 1 Then Return False
            Dim strSQL As String = "Update Contacts SET "
            If ci.ClientID <> -9999 Then strSQL = strSQL & "ClientID=" & ci.ClientID & ","
            If ci.LocationID <> -9999 Then strSQL = strSQL & "LocationID=" & ci.LocationID & ","
            If ci.FirstName IsNot Nothing Then strSQL = strSQL & "firstname=" & CheckString(ci.FirstName, ",", True)
            If ci.LastName IsNot Nothing Then strSQL = strSQL & "lastname=" & CheckString(ci.LastName, ",", True)
            If ci.Address1 IsNot Nothing Then strSQL = strSQL & "address1=" & CheckString(ci.Address1, ",", True)
            If ci.Address2 IsNot Nothing Then strSQL = strSQL & "address2=" & CheckString(ci.Address2, ",", True)
            If ci.City IsNot Nothing Then strSQL = strSQL & "city=" & CheckString(ci.City, ",", True)
            If ci.State IsNot Nothing Then strSQL = strSQL & "state=" & CheckString(ci.State, ",", True)
            If ci.Zipcode IsNot Nothing Then strSQL = strSQL & "zip=" & CheckString(ci.Zipcode, ",", True)
            If ci.Phone IsNot Nothing Then strSQL = strSQL & "phone=" & CheckString(ci.Phone, ",", True)
            If ci.Cell IsNot Nothing Then strSQL = strSQL & "cell=" & CheckString(ci.Cell, ",", True)
            If ci.Fax IsNot Nothing Then strSQL = strSQL & "fax=" & CheckString(ci.Fax, ",", True)
            If ci.Pager IsNot Nothing Then strSQL = strSQL & "pager=" & CheckString(ci.Pager, ",", True)
            If ci.Email IsNot Nothing Then strSQL = strSQL & "email=" & CheckString(ci.Email, ",", True)
            If ci.MSN IsNot Nothing Then strSQL = strSQL & "msn=" & CheckString(ci.MSN, ",", True)
            If ci.ExternalID <> -9999 Then strSQL = strSQL & "ExternalID=" & ci.ExternalID & ","
            If ci.AIM IsNot Nothing Then strSQL = strSQL & "aim=" & CheckString(ci.AIM, ",", True)
            If ci.ICQ IsNot Nothing Then strSQL = strSQL & "icq=" & CheckString(ci.ICQ, ",", True)
            If ci.GUID IsNot Nothing Then strSQL = strSQL & "GUID=" & CheckString(ci.GUID, ",", True)
            ' NetBiosName is the last field and carries a space instead of a comma, like Comment
            ' in SetClient.
            If ci.NetBiosName IsNot Nothing Then strSQL = strSQL & "netbiosname=" & CheckString(ci.NetBiosName, " ", True)
            strSQL = strSQL.TrimEnd(",") & " WHERE ContactID=" & ci.ContactID
            If objdbtmr.Execute(strSQL) = -1 Then Return False

            Try
                For Each objContactChange As IContact In objPlugin.ContactPlugin
                Next
            Catch
            End Try
            ' True is returned only after the update has run and not returned -1. An exception
            ' that reaches the outer Catch falls through to the end of the function, which then
            ' yields the Boolean default False.
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Function SetTicket(Ticket As TicketInfo) As Boolean Implements IControlCenter6.SetTicket
        ' Unlike SetClient and SetContact, there is no ID check and no Try, so errors from Execute
        ' or from the plug-in loop reach the caller.
        Dim strSQL As String = "Update Tickets set "
        If Ticket.Priority <> -9999 Then strSQL = strSQL & "Priority=" & Ticket.Priority & ","
        If Ticket.ClientID <> -9999 Then strSQL = strSQL & "ClientID=" & Ticket.ClientID & ","
        If Ticket.LocationID <> -9999 Then strSQL = strSQL & "LocationID=" & Ticket.LocationID & ","
        If Ticket.Level <> -9999 Then strSQL = strSQL & "Level=" & Ticket.Level & ","
        If Ticket.ExternalID <> -9999 Then strSQL = strSQL & "ExternalID=" & Ticket.ExternalID & ","
        If Ticket.ComputerID <> -9999 Then strSQL = strSQL & "ComputerID=" & Ticket.ComputerID & ","
        If Ticket.Category <> -9999 Then strSQL = strSQL & "Category=" & Ticket.Category & ","
        If Ticket.ProjectID <> -9999 Then strSQL = strSQL & "ProjectID=" & Ticket.ProjectID & ","
        ' DueDate is written only when it is later than StartedDate. For example, a ticket whose
        ' DueDate equals StartedDate keeps its stored due date. The text fields here are wrapped
        ' in quotes by hand, around CheckString called with an empty second argument.
        If Ticket.DueDate > Ticket.StartedDate Then strSQL = strSQL & "DueDate='" & CheckString(Ticket.DueDate.ToString("yyyy-MM-dd HH:mm:ss"), "", True) & "',"
        If Ticket.GUID IsNot Nothing Then strSQL = strSQL & "GUID='" & CheckString(Ticket.GUID, "", True) & "',"
        If Ticket.Subject IsNot Nothing Then strSQL = strSQL & "Subject='" & CheckString(Ticket.Subject, "", True) & "',"
        If Ticket.RequestorEmail IsNot Nothing Then strSQL = strSQL & "RequestorEmail='" & CheckString(Ticket.RequestorEmail, "", True) & "',"
        If Ticket.Status <> -9999 Then strSQL = strSQL & "Status=" & Ticket.Status & ","
        ' CCEmail ends with a space rather than a comma, so the TrimEnd that follows only strips a
        ' comma left by an earlier field.
        If Ticket.CCEmail IsNot Nothing Then strSQL = strSQL & "CCEmail='" & CheckString(Ticket.CCEmail, "", True) & "' "
        strSQL = strSQL.TrimEnd(",") & " where TicketID=" & Ticket.TicketID
        If objdbtmr.Execute(strSQL) = -1 Then Return False
        For Each objTicketChange As ITicket In modMain.objPlugin.TicketPlugin
        Next
        Return True
    End Function

    Public Function SetLocation(Location As LocationInfo) As Boolean Implements IControlCenter6.SetLocation
        ' Location fields go through UpdateGiven as column/value pairs, with Zipcode written to
        ' the Zip column. The update result is kept in done, so the client plug-in loop that
        ' follows cannot change what is returned.
        Dim done As Boolean = UpdateGiven("locations", "LocationID", Location.LocationID, {"ClientID", Location.ClientID, "Name", Location.Name, "Address", Location.Address,
            "Address2", Location.Address2, "City", Location.City, "State", Location.State, "Zip", Location.Zipcode, "Country", Location.Country, "Phone", Location.Phone,
            "Fax", Location.Fax, "ContactID", Location.ContactID, "PasswordID", Location.PasswordID, "Comments", Location.Comments, "Router", Location.Router, "RouterPort", Location.RouterPort})
        Try
            For Each objClientChange As IClient In objPlugin.ClientPlugin
            Next
        Catch ex As Exception
        End Try
        Return done
    End Function

    Public Function SetComputer(Computer As ComputerInfo) As Boolean Implements IControlCenter6.SetComputer
        ' Computer.Tools is written to the DistributedApps column; the other pairs map each field
        ' to the column named beside it.
        Return UpdateGiven("computers", "ComputerID", Computer.ComputerID, {"ClientID", Computer.ClientID, "LocationID", Computer.LocationID, "ContactID", Computer.ContactID,
            "Name", Computer.Name, "AssetDate", Computer.AssetDate, "AssetTag", Computer.AssetTag, "Comment", Computer.Comment, "LastContact", Computer.LastContact, "MAC", Computer.MAC,
            "OS", Computer.OS, "Domain", Computer.Domain, "Username", Computer.Username, "WinDir", Computer.Windir, "BiosFlash", Computer.BiosFlash,
            "DistributedApps", Computer.Tools, "VirusScanner", Computer.VirusScanner, "Flags", Computer.Flags})
    End Function

    Public Function SetGroup(Group As GroupInfo) As Boolean Implements IControlCenter6.SetGroup
        ' Group.SearchID is written to AutoJoinScript and TemplateID to Template.
        Return UpdateGiven("mastergroups", "GroupID", Group.ID, {"Master", Group.Master, "Name", Group.Name, "Notes", Group.Notes, "AutoJoinScript", Group.SearchID, "Template", Group.TemplateID})
    End Function

    Public Function SetDevice(ByVal Device As DeviceInfo) As Boolean Implements IControlCenter6.SetDevice
        ' SNMP is nullable: True becomes 1, False becomes 0, and an unset value becomes Nothing so
        ' that UpdateGiven leaves the column alone. IP is written to IPAddress and Community to
        ' SNMPComm.
        Return UpdateGiven("networkdevices", "DeviceID", Device.ID, {"Name", Device.Name, "IPAddress", Device.IP, "MAC", Device.MAC, "OS", Device.OS, "SNMPComm", Device.Community,
            "DeviceType", Device.DeviceType, "SNMP", If(Device.SNMP.HasValue, CObj(If(Device.SNMP.Value, 1, 0)), Nothing), "AssetDate", Device.AssetDate})
    End Function

    ''' <summary>
    ''' Updates the row keyed id of table with the columns a plug-in gave (pairs of column name and
    ''' value); Nothing text, -9999 numbers and empty dates are not given and stay as they are, as
    ''' SetClient reads them. False for a key below 1, nothing given or a failed update.
    ''' </summary>
    Private Function UpdateGiven(table As String, keyColumn As String, id As Integer, pairs As Object()) As Boolean
        ' A non-positive key fails before any SQL is built.
        If id < 1 Then Return False
        Dim q As New ParameterizedQuery
        Dim columns As New List(Of String)
        ' pairs alternate column name and value, so i steps over the names and i + 1 holds each
        ' value. The parameter is named after the index of the name. For example, {"ClientID",
        ' -9999, "Name", "HQ"} skips ClientID and produces "`Name`=@p2" with @p2 = "HQ".
        For i As Integer = 0 To pairs.Length - 1 Step 2
            Dim value As Object = pairs(i + 1)
            ' A pair is skipped when its value is Nothing, an Integer equal to -9999, or
            ' Date.MinValue. The -9999 test matches only a boxed Integer, so the same number boxed
            ' as another numeric type is written.
            If value Is Nothing OrElse (TypeOf value Is Integer AndAlso CInt(value) = -9999) OrElse (TypeOf value Is Date AndAlso CDate(value) = Date.MinValue) Then Continue For
            ' Dates are sent as yyyy-MM-dd HH:mm:ss text. Every value, whatever its type, is bound
            ' to the query as its ToString.
            If TypeOf value Is Date Then value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
            ' Column names are wrapped in backticks and come from the pairs list written in the
            ' callers; only the values are bound as parameters.
            columns.Add(String.Format("`{0}`=@p{1}", pairs(i), i))
            q.Parameters.Add(New QueryParameter("@p" & i, value.ToString()))
        Next
        ' If every pair was skipped there is nothing to set, and False is returned without
        ' touching the database.
        If columns.Count = 0 Then Return False
        ' For example, table "locations" with key "LocationID" and one given column produces
        ' "UPDATE `locations` SET `Name`=@p2 WHERE `LocationID`=@id;".
        q.Query = String.Format("UPDATE `{0}` SET {1} WHERE `{2}`=@id;", table, String.Join(",", columns), keyColumn)
        q.Parameters.Add(New QueryParameter("@id", id.ToString()))
        Return objdbtmr.ParameterizedNonQuery(q)
    End Function

    Public Function GetID(Name As String, DataType As IDDataTypes, StrictMode As Boolean) As Integer Implements IControlCenter6.GetID
        ' An empty name returns -9999 at once, the same value GetValue gives below when no row
        ' matches.
        If Name = "" Then Return -9999
        Dim ID As Integer
        Try
            Dim isLike As String = " Like "
            ' StrictMode compares with "=" instead of "Like", so wildcards in Name only take
            ' effect in non-strict mode. For example, "Acme%" finds "Acme Ltd" only when
            ' StrictMode is False.
            If StrictMode = True Then isLike = " = "
            Select Case DataType
                Case IDDataTypes.ClientID
                    ID = objdbtmr.GetValue("Select ClientID From Clients Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ComputerID
                    ID = objdbtmr.GetValue("Select ComputerID From Computers Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ContactID
                    ID = objdbtmr.GetValue("Select ContactID From Contacts Where lastName" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.CustomCmdID
                    ID = objdbtmr.GetValue("Select ID From Customcommands Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.GroupID
                    ID = objdbtmr.GetValue("Select GroupID From mastergroups Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.LocationID
                    ' Locations are resolved from the cached RSLocations table with
                    ' DataTable.Select rather than with a database query.
                    ID = objCache.GetValue(objCache.RSLocations.Tables(0).Select("Name" & isLike & CheckString(Name, " ", True)), "LocationID")
                Case IDDataTypes.ScheduleID
                    ID = objdbtmr.GetValue("Select ScheduleID From Schedules Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ScriptID
                    ID = objdbtmr.GetValue("Select ScriptID From LT_Scripts Where ScriptName" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.SensorID
                    ID = objdbtmr.GetValue("Select SensID From SensorChecks Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.TemplateID
                    ID = objdbtmr.GetValue("Select TemplateID From Templates Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.TicketID
                    ID = objdbtmr.GetValue("Select TicketID From Tickets Where Subject" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.UpdateID
                    ID = objdbtmr.GetValue("Select AppID From AvailableApps Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.UserID
                    ID = objdbtmr.GetValue("Select UserID From Users Where Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ComputerExtraField
                    ' The extra-field cases differ only in the Form value they filter on: 1 for
                    ' computer, 2 for contact, 3 for client, 4 for script, 5 for user and 6 for
                    ' location.
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=1 and Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ContactExtraField
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=2 and Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ClientExtraField
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=3 and Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.ScriptExtraField
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=4 and Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.UserExtraField
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=5 and Name" & isLike & CheckString(Name, ";", True), "-9999")
                Case IDDataTypes.LocationExtraField
                    ID = objdbtmr.GetValue("Select ID From ExtraField Where Form=6 and Name" & isLike & CheckString(Name, ";", True), "-9999")
            End Select
        Catch Ex As Exception
        End Try
        ' ID is never given a starting value. A DataType with no matching case, or an exception
        ' during the lookup, therefore returns 0 rather than -9999.
        Return ID
    End Function

    Public Function GetDataSet(SQL As String) As System.Data.DataSet Implements IControlCenter6.GetDataSet
        Try
            ' Runs the text as given through ExecuteDataTable and returns Nothing on any error;
            ' GetValues follows the same rule.
            Return modMain.objdbtmr.ExecuteDataTable(SQL)
        Catch
            Return Nothing
        End Try
    End Function

    Public Function GetValues(SQL As String) As System.Collections.ArrayList Implements IControlCenter6.GetValues
        Try
            Return modMain.objdbtmr.GetValues(SQL)
        Catch
            Return Nothing
        End Try
    End Function

    Public Function GetReadingView(ID As Integer, HTML As Boolean) As String Implements IControlCenter6.GetReadingView
        ' The reading view is built from objdbtmr's open connection, with Nothing and False for
        ' the last two arguments.
        Return modTicket.ReadingView(ID, modMain.objdbtmr.Conn, HTML, Nothing, False)
    End Function

    Public Sub AuditAction(Msg As String, Action As Integer, ID As Integer, Undo As String) Implements IControlCenter6.AuditAction
        ' The ID-based overload passes objdbtmr to the audit module. The IAuditAction overloads
        ' further down pass 0 and Nothing instead.
        modMain.g_Audit.AuditAction(Msg, Action, ID, modMain.objdbtmr, Undo)
    End Sub

    Public Function getFile(computerID As Integer, Filename As Integer) As Byte() Implements IControlCenter6.getFile
        Return Nothing
    End Function

    Public Function getScreenShot(computerID As Integer, userID As Integer) As Byte() Implements IControlCenter6.getScreenShot
        Try
            ' A ServerName beginning with "http" makes the screenshot come from a web service; any
            ' other server name makes it come from a file on disk.
            If modMain.objConfig.ServerName.ToLower.StartsWith("http") Then
                ' With no ALTSCREENSHOTURL property set, the default WebDB call is used. Otherwise
                ' a WebControlCenter client is pointed at that URL with
                ' "/Evvalin/ControlCenter.asmx" appended, given a cookie container and
                ' decompression, and disposed after its one call.
                If modMain.objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                    Return db.WebDB.GetScreenShot(modMain.objConfig.WebUsername, modMain.objConfig.WebPassword, computerID.ToString, userID.ToString)
                Else
                    Dim objWebCC As WebControlCenter.WebControlCenter = Nothing
                    objWebCC = New WebControlCenter.WebControlCenter()
                    objWebCC.Url = modMain.objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx"
                    objWebCC.CookieContainer = New System.Net.CookieContainer
                    objWebCC.EnableDecompression = True
                    Dim ScreenShot As Byte() = objWebCC.GetScreenShot(modMain.objConfig.WebUsername, modMain.objConfig.WebPassword, computerID.ToString, userID.ToString)
                    objWebCC.Dispose()
                    objWebCC = Nothing
                    Return ScreenShot
                End If
            Else
                ' In file mode the name is ltss-<computerID>-<userID>.jpg in the ScreenShots
                ' folder under the configured ElnoLin path. For example, computer 42 and user 7
                ' give ...\ScreenShots\ltss-42-7.jpg.
                Dim strfile As String = modMain.objConfig.Main.Item("ElnoLin").ToString & "\ScreenShots\ltss-" & computerID & "-" & userID & ".jpg"
                Try
                    If Not System.IO.File.Exists(strfile) Then
                        'Try bmp
                        strfile = strfile.Substring(0, strfile.Length - 3) & "bmp"
                        ' When the .jpg is missing, its last three characters are replaced with
                        ' bmp and that file is tried instead. If neither file exists, the result
                        ' is Nothing.
                        If Not System.IO.File.Exists(strfile) Then
                            Return Nothing
                        End If
                    End If
                    ' FileShare.ReadWrite lets the file be opened even while another process still
                    ' has it open for writing.
                    Dim objFile As System.IO.FileStream = System.IO.File.Open(strfile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Dim arrFileData(objFile.Length) As Byte
                    objFile.Read(arrFileData, 0, objFile.Length)
                    objFile.Close()
                    objFile = Nothing
                    Return arrFileData
                Catch
                    Return Nothing
                End Try
            End If
        Catch ex As Exception
        End Try

    End Function

    Public Sub RunRedirector(ID As Integer, ComputerID As Integer, IP As String, Console As Integer, TargetComputerID As Integer) Implements IControlCenter6.RunRedirector
        ' Passes the call straight to modTunnels and drops its result; CreateRedirector is the
        ' method that returns it.
        modTunnels.RunRedirector(ID, ComputerID, IP, Console, TargetComputerID)
    End Sub

    Public Property Tunnels() As System.Collections.Hashtable Implements IControlCenter6.Tunnels
        Get
            ' Reads and replaces the shared modTunnels.Tunnels table. CloseRedirector,
            ' RedirectorRunning and RedirectorStatus look tunnels up in it by string key.
            Return modTunnels.Tunnels
        End Get
        Set(value As System.Collections.Hashtable)
            modTunnels.Tunnels = value
        End Set
    End Property

    Public Function UploadFile(Filename As String, filedata() As Byte) As Boolean Implements IControlCenter6.UploadFile
        Try

        Catch Ex As Exception
        End Try
        Return Nothing
    End Function

    Public Function UserCheckCommandSecurity(Command As Integer) As Boolean Implements IControlCenter6.UserCheckCommandSecurity
        ' Checked by the shared command-security object for the signed-in user.
        Return modMain.g_CommandSec.CheckCommand(Command)
    End Function

    Public ReadOnly Property UserClasses As String Implements IControlCenter6.UserClasses
        Get
            ' Returns the current user's class IDs joined into one comma-separated string.
            Return SqlHelper.IntegerListToCSV(modMain.g_Permissions.User.UserClasses())
        End Get
    End Property

    Public Function UserClientAccess(Perm As ClientPermissions, ClientID As Integer) As Boolean Implements IControlCenter6.UserClientAccess
        ' The User*Access members are thin pass-throughs to the shared permissions manager for the
        ' signed-in user.
        Return modMain.g_Permissions.ClientAccess(Perm, ClientID)
    End Function

    Public Function UserComputerAccess(Perm As ComputerPermissions, ComputerID As Integer) As Boolean Implements IControlCenter6.UserComputerAccess
        Return modMain.g_Permissions.ComputerAccess(Perm, ComputerID)
    End Function

    Public ReadOnly Property UserEmailAddress As String Implements IControlCenter6.UserEmailAddress
        Get
            Return modMain.g_Permissions.User.Email
        End Get
    End Property

    Public ReadOnly Property UserGetAccessGroups As String Implements IControlCenter6.UserGetAccessGroups
        Get
            Return modMain.g_Permissions.GetAccessGroups()
        End Get
    End Property

    Public Function UserGroupAccess(Perm As ComputerPermissions, GroupID As Integer) As Boolean Implements IControlCenter6.UserGroupAccess
        Return modMain.g_Permissions.GroupAccess(Perm, GroupID)
    End Function

    Public ReadOnly Property UserID As String Implements IControlCenter6.UserID
        Get
            ' Returns the current user's numeric ID as text.
            Return modMain.g_Permissions.User.UserID.ToString
        End Get
    End Property

    Public Function UserSystemAccess(Perm As UserPermissions) As Boolean Implements IControlCenter6.UserSystemAccess
        Return modMain.g_Permissions.SystemAccess(Perm)
    End Function

    ''' <summary>
    ''' request access to plugins from the bases
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Plugins() As IPluginAccess Implements IControlCenter6.Plugins
        Get
            Return modMain.objPlugin
        End Get
    End Property

    ''' <summary>
    '''  Open or Go to the Detail Screen of Clients based on the Client ID
    ''' </summary>
    ''' <param name="clientId"></param>
    ''' <remarks></remarks>
    Public Sub OpenClientScreen(clientId As Integer) Implements IControlCenter6.OpenClientScreen
        ' Each of these screen openers passes Nothing for the first two arguments of the main
        ' form's OpenWindow_ method and the ID last. The overloads further down that take a
        ' section name also return the opened form.
        objFrmMain.OpenWindow_Clients(Nothing, Nothing, clientId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of Computers based on the Computer ID
    ''' </summary>
    ''' <param name="compId"></param>
    ''' <remarks></remarks>
    Public Sub OpenComputerScreen(compId As Integer) Implements IControlCenter6.OpenComputerScreen
        objFrmMain.OpenWindow_Computer(Nothing, Nothing, compId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of DigitalAgent based on the Monitor ID
    ''' </summary>
    ''' <param name="monId"></param>
    ''' <remarks></remarks>
    Public Sub OpenInternalMonitorScreen(monId As Integer) Implements IControlCenter6.OpenInternalMonitorScreen
        objFrmMain.OpenWindow_DAgent(Nothing, Nothing, monId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of Locations based on the Locations ID
    ''' </summary>
    ''' <param name="locId"></param>
    ''' <remarks></remarks>
    Public Sub OpenLocationScreen(locId As Integer) Implements IControlCenter6.OpenLocationScreen
        objFrmMain.OpenWindow_Location(Nothing, Nothing, locId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of NetDevice based on the NetDevice ID
    ''' </summary>
    ''' <param name="netDevId"></param>
    ''' <remarks></remarks>
    Public Sub OpenNetworkDeviceScreen(netDevId As Integer) Implements IControlCenter6.OpenNetworkDeviceScreen
        objFrmMain.OpenWindow_NetDevice(Nothing, Nothing, netDevId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of Ticket based on the Ticket ID
    ''' </summary>
    ''' <param name="ticketId"></param>
    ''' <remarks></remarks>
    Public Sub OpenTicketScreen(ticketId As Integer) Implements IControlCenter6.OpenTicketScreen
        objFrmMain.OpenWindow_Ticket(Nothing, Nothing, ticketId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of Group based on the Group ID
    ''' </summary>
    ''' <param name="monId"></param>
    ''' <remarks></remarks>
    Public Sub OpenGroupScreen(monId As Integer) Implements IControlCenter6.OpenGroupScreen
        objFrmMain.OpenWindow_Group(Nothing, Nothing, monId)
    End Sub

    ''' <summary>
    '''  Open or Go to the Detail Screen of Remote agents based on the agent ID
    ''' </summary>
    ''' <param name="monId"></param>
    ''' <remarks></remarks>
    Public Sub OpenRemoteMonitorScreen(monId As Integer) Implements IControlCenter6.OpenRemoteMonitorScreen
        objFrmMain.OpenWindow_Agent(Nothing, Nothing, monId)
    End Sub
    ''' <summary>
    ''' opens the Evvalin URL in external or internally
    ''' </summary>
    ''' <param name="url">Evvalin URL</param>
    ''' <param name="external"></param>
    ''' <remarks>this can be evvalin url or regular URL</remarks>
    Public Sub OpenEvvaLinUrl(url As String, Optional external As Boolean = False) Implements IControlCenter6.OpenEvvaLinUrl
        If external Then
            ' An external URL goes to Process.Start, which hands it to the shell. Otherwise the
            ' text is passed to the main form's ProcessMessages.
            Process.Start(url)
        Else
            modMain.objFrmMain.ProcessMessages(url)
        End If
    End Sub

    Public Sub ParameterizedNonQuery(stmt As IParameterizedQuery) Implements IControlCenter6.ParameterizedNonQuery
        ' Each call creates a new connection from the factory with objConfig and runs the
        ' statement on it, unlike most members here, which share objdbtmr.
        _connectionFactory.CreateConnection(objConfig).ExecuteNonQuery(stmt)
    End Sub

    Public Function ParameterizedQuery(stmt As IParameterizedQuery) As System.Data.DataSet Implements IControlCenter6.ParameterizedQuery
        Return _connectionFactory.CreateConnection(objConfig).ExecuteQuery(stmt)
    End Function

    Public Function ParameterizedScalarQuery(stmt As IParameterizedQuery) As String Implements IControlCenter6.ParameterizedScalarQuery
        Return _connectionFactory.CreateConnection(objConfig).ExecuteScalarQuery(stmt)
    End Function

    Public Sub SendEmail(body As String, subject As String, fromEmail As String, toEmail As String, Optional CCEmails() As String = Nothing, _
                         Optional attachmentName As String = "", Optional attachment() As Byte = Nothing) Implements IControlCenter6.SendEmail
        ' A blank subject, or a missing or empty To address, throws before anything is written.
        ' The exception messages name IControlCenter4.
        If subject = "" Then
            Throw New Exception("IControlCenter4 - SendEmail - Subject Cannot be blank")
        End If
        If toEmail Is Nothing OrElse toEmail.Length = 0 Then
            Throw New Exception("IControlCenter4 - SendEmail - There must be at least one TO email address")
        End If

        Dim ccEmailList As New StringBuilder
        Dim att As String
        Dim value As String
        'convert CC to string
        If CCEmails IsNot Nothing Then
            ' CC addresses are joined with ";" and the trailing separator is removed, so {"a","b"}
            ' becomes "a;b". An empty or Nothing array gives an empty CC.
            For Each cc As String In CCEmails
                ccEmailList.Append(String.Format(cc)).Append(";")
            Next
        End If
        If ccEmailList.Length > 0 Then
            ccEmailList.Remove(ccEmailList.Length - 1, 1)
        End If
        'set attachment

        att = If(attachmentName = "", "", ",`AttachmentName`,`Attachment`")
        value = If(attachmentName = "", "", String.Format("'{0}',?", StringUtilities.CheckString(attachmentName, "")))
        Dim query = String.Format("INSERT INTO outgoingemails(`From`,`To`,`CC`,`Subject`,`Body`{0}) VALUES('{1}','{2}','{3}','{4}','{5}'{6})", att, StringUtilities.CheckString(fromEmail, ""), StringUtilities.CheckString(toEmail, ""), StringUtilities.CheckString(ccEmailList.ToString(), ""), StringUtilities.CheckString(subject, ""), StringUtilities.CheckString(body, ""), value)

        If attachmentName = "" Then
            objdbtmr.Execute(query)
        Else
            objdbtmr.CommandExecute(query, "attachment", attachment)
        End If
    End Sub

    'ALERT TEMPLATE
    Public Function RaiseAlertTemplate(templateId As Integer, deviceType As Integer, deviceId As Integer, message As String, replacements As String, Optional clientId As Integer = 0, Optional contactId As Integer = 0, Optional locId As Integer = 0) As String Implements IControlCenter6.RaiseAlertTemplate
        ' Inserts one pluginalerts row; the client, contact and location IDs default to 0.
        ' "SUCCESS" is returned whenever Execute does not throw.
        objdbtmr.Execute(String.Format("INSERT INTO pluginalerts(TemplateId, DeviceType, DeviceId, message, replacements, clientid, contactid, locationid) VALUES({0},{1},{2},'{3}','{4}',{5},{6},{7})", templateId, deviceType, deviceId, StringUtilities.CheckString(message, ""), StringUtilities.CheckString(replacements, ""), clientId, contactId, locId))
        Return "SUCCESS"
    End Function

    'CREATE TICKET
    Public Function CreateTicket(clientid As Integer, ComputerID As Integer, ProjectID As Integer, Email As String, CCEmails As String, Subject As String, Priority As Integer, Optional level As Integer = 0, Optional UserID As Integer = 0,
                Optional Category As Integer = 0, Optional argMonitorId As Integer = 0, Optional argGroupId As Integer = 0) As Integer Implements IControlCenter6.CreateTicket
        ' The ticket is created by modTicket on objdbtmr's connection, and its return value is
        ' passed back.
        Return modTicket.CreateTicket(clientid, ComputerID, ProjectID, Email, CCEmails, Subject, Priority, modMain.objdbtmr.Conn, level, UserID, Category, argMonitorId, argGroupId)
    End Function

    Public Function CreateTicketDataItem(mTicketID As Integer, mType As Integer, mData As String, m_Filename As String, UserID As Integer,
                    mClientID As Integer, mMins As Integer, Optional attach() As Byte = Nothing, Optional Address As String = "", Optional Headers As String = "",
                    Optional TimeCategory As Integer = 1, Optional TimeWhen As String = "NOW()", Optional SENDEMAIL As Boolean = True) As Integer Implements IControlCenter6.CreateTicketDataItem
        ' TimeWhen defaults to the SQL text NOW(), and SENDEMAIL defaults to True. Item creation
        ' is handed to modTicket on objdbtmr's connection.
        Return modTicket.CreateTicketItem(mTicketID, mType, mData, m_Filename, UserID, mClientID, mMins, modMain.objdbtmr.Conn, attach, Address, Headers, TimeCategory, TimeWhen, SENDEMAIL, 0)
    End Function

    Public Function OpenClientScreen(clientId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenClientScreen
        ' These overloads open the screen at the named section and return the form that the main
        ' form's ...ToSection method gives back.
        Return modMain.objFrmMain.OpenWindow_ClientsToSection(Nothing, Nothing, clientId, sectionName)
    End Function

    Public Function OpenComputerScreen(computerId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenComputerScreen
        Return modMain.objFrmMain.OpenWindow_ComputerToSection(Nothing, Nothing, computerId, sectionName)
    End Function

    Public Function OpenGroupScreen(groupId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenGroupScreen
        Return modMain.objFrmMain.OpenWindow_GroupToSection(Nothing, Nothing, groupId, sectionName)
    End Function

    Public Function OpenInternalMonitorScreen(monitorId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenInternalMonitorScreen
        Return modMain.objFrmMain.OpenWindow_DAgentToSection(Nothing, Nothing, monitorId, sectionName)
    End Function

    Public Function OpenLocationScreen(locationId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenLocationScreen
        Return modMain.objFrmMain.OpenWindow_LocationToSection(Nothing, Nothing, locationId, sectionName)
    End Function

    Public Function OpenNetworkDeviceScreen(networkDeviceId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenNetworkDeviceScreen
        Return modMain.objFrmMain.OpenWindow_NetDeviceToSection(Nothing, Nothing, networkDeviceId, sectionName)
    End Function

    Public Function OpenRemoteMonitorScreen(monitorId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenRemoteMonitorScreen
        Return modMain.objFrmMain.OpenWindow_AgentToSection(Nothing, Nothing, monitorId, sectionName)
    End Function

    Public Function OpenTicketScreen(ticketId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenTicketScreen
        Return modMain.objFrmMain.OpenWindow_TicketToSection(Nothing, Nothing, ticketId, sectionName)
    End Function

    Public Function OpenContactScreen(contactID As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenContactScreen
        Return modMain.objFrmMain.OpenWindow_ContactsToSection(Nothing, Nothing, contactID, sectionName)
    End Function

    Public Function OpenTemplateConfigScreen(templateId As Integer, computerId As Integer, sectionName As String) As System.Windows.Forms.Form Implements IControlCenter6.OpenTemplateConfigScreen
        Return modMain.objFrmMain.OpenWindow_TemplatesToSection(Nothing, Nothing, templateId, computerId, sectionName)
    End Function

    Public Sub LoadEvvaLinReplacementVariables(variableTable As Hashtable, id As Integer, idType As ReplacementVariableIdType, indicator As String) Implements IControlCenter6.LoadEvvaLinReplacementVariables
        ' Replacement variables are loaded through objdbCMD's connection, not objdbtmr. The
        ' overload without an indicator uses "%".
        modMessageParser.LoadVariables(variableTable, id, idType, modMain.objdbCMD.Conn, indicator)
    End Sub

    Public Sub LoadEvvaLinReplacementVariables(variableTable As Hashtable, id As Integer, idType As ReplacementVariableIdType) Implements IControlCenter6.LoadEvvaLinReplacementVariables
        modMessageParser.LoadVariables(variableTable, id, idType, modMain.objdbCMD.Conn, "%")
    End Sub

    Public Sub LoadEvvaLinComputerClientReplacementVariables(variableTable As Hashtable, computerId As Integer) Implements IControlCenter6.LoadEvvaLinComputerClientReplacementVariables
        modMessageParser.LoadComputerClientVars(variableTable, computerId, modMain.objdbCMD.Conn)
    End Sub

    Public Sub LoadEvvaLinMobileClientReplacementVariables(variableTable As Hashtable, mobileId As Integer) Implements IControlCenter6.LoadEvvaLinMobileClientReplacementVariables
        modMessageParser.LoadMobileClientVars(variableTable, mobileId, modMain.objdbCMD.Conn)
    End Sub

    Public Function ReplaceVariables(input As String, variableTable As Hashtable) As String Implements IControlCenter6.ReplaceVariables
        Return modMessageParser.ReplaceVariables(input, variableTable)
    End Function

    Public Function CreateRedirector(ID As Integer, ComputerID As Integer, IP As String, Console As Integer, TargetComputerID As Integer) As String Implements IControlCenter6.CreateRedirector
        ' An ID of -1 starts a new tunnel through StartTunnel with False. Any other ID runs a
        ' redirector. Both paths return their string result.
        If ID = -1 Then
            Return modTunnels.StartTunnel(ID, False)
        End If
        Return modTunnels.RunRedirector(ID, ComputerID, IP, Console, TargetComputerID)
    End Function

    Public Function CloseRedirector(ID As String) As Boolean Implements IControlCenter6.CloseRedirector
        ' A numeric ID is not looked up, and closing it always reports True. A string key found in
        ' Tunnels is closed as a frmTunnel form or stopped as a clsTunnel. An unknown key, or an
        ' entry of another type, gives False.
        If IsNumeric(ID) Then
            Return True
        ElseIf Tunnels.ContainsKey(ID) Then
            If (TypeOf Tunnels(ID) Is MireVia.frmTunnel) Then
                CType(Tunnels(ID), MireVia.frmTunnel).Close()
                Return True
            ElseIf (TypeOf Tunnels(ID) Is MireVia.clsTunnel) Then
                CType(Tunnels(ID), MireVia.clsTunnel).Stop()
                Return True
            End If
        End If
        Return False
    End Function

    Public Function RedirectorRunning(ID As String) As Boolean Implements IControlCenter6.RedirectorRunning
        ' A numeric ID always counts as running. A keyed entry reports its own Connected state,
        ' and anything else gives False.
        If IsNumeric(ID) Then
            Return True
        ElseIf Tunnels.ContainsKey(ID) Then
            If (TypeOf Tunnels(ID) Is MireVia.frmTunnel) Then
                Return CType(Tunnels(ID), MireVia.frmTunnel).Connected
            ElseIf (TypeOf Tunnels(ID) Is MireVia.clsTunnel) Then
                Return CType(Tunnels(ID), MireVia.clsTunnel).Connected
            End If
        End If
        Return False
    End Function

    'REDIRECTOR STATUS
    Public Function RedirectorStatus(ID As String) As String Implements IControlCenter6.RedirectorStatus
        ' A numeric ID is echoed back. A frmTunnel entry reports "Old Tunnel", a clsTunnel entry
        ' reports its TunnelStatus, and anything else reports "No Tunnel".
        If IsNumeric(ID) Then
            Return ID.ToString
        ElseIf Tunnels.ContainsKey(ID) Then
            If (TypeOf Tunnels(ID) Is MireVia.frmTunnel) Then
                Return "Old Tunnel"
            ElseIf (TypeOf Tunnels(ID) Is MireVia.clsTunnel) Then
                Return CType(Tunnels(ID), MireVia.clsTunnel).TunnelStatus
            End If
        End If
        Return "No Tunnel"
    End Function
    ''' <summary>
    ''' check the availability of web redirector
    ''' </summary>
    ''' <param name="ComputerID">computer id</param>
    ''' <returns>true if avaiable. Else false</returns>
    Public Function WebRedirectorAvailable(ComputerID As Integer) As Boolean Implements IControlCenter6.WebRedirectorAvailable
        ' Reads the computer's Flags value through objdbCMD; the value is "-9999" when no row is
        ' found.
        Dim flag As Integer = objdbCMD.GetValue("Select Flags From Computers Where ComputerID=" & ComputerID.ToString, "-9999")
        ' All four conditions must hold: DISABLETUNNELS is not True (its default is "False"), the
        ' user has Channels access to the computer, modTunnels.TunnelAvailable is set, and bit
        ' 16384 is set in Flags. CBool throws if the property holds text that is not a Boolean.
        If Not CBool(objConfig.Prop("DISABLETUNNELS", "False")) AndAlso _
            modMain.g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Channels, ComputerID) AndAlso _
            modTunnels.TunnelAvailable AndAlso (flag And 16384) = 16384 Then
            Return True
        End If
        Return False
    End Function

#Region "Audit"
    ''' <summary>
    ''' These maps are Shared, so every clsPluginHost instance uses one cache. They stay Nothing
    ''' until checkAndPopulateAuditActions fills them, and _auditLockObject guards them.
    ''' </summary>
    Private Shared _auditActionsById As Dictionary(Of Integer, IAuditAction) = Nothing
    Private Shared _auditActionByName As Dictionary(Of String, IAuditAction) = Nothing
    Private Shared _auditActionSourceByName As Dictionary(Of String, String) = Nothing
    Private Shared _auditLockObject As New Object()

    ''' <summary>
    ''' Works out which plug-in assembly made the call that registers an audit action.
    ''' </summary>
    Private Function getPluginIdentifier() As String
        Dim sourceIdentifier As String
        Dim callerFrame As StackFrame
        Dim callerAssembly As Assembly
        Dim plugin As IPlugin

        ' The trace skips two frames and then takes frame index 1, which is the fourth frame
        ' counting this method as the first. That frame's declaring type gives the assembly
        ' treated as the caller.
        callerFrame = New Diagnostics.StackTrace(2, True).GetFrame(1)
        callerAssembly = callerFrame.GetMethod().DeclaringType.Assembly

        ' A call from this application's own assembly gets the empty Guid as text.
        If callerAssembly.GetName().Name = Reflection.Assembly.GetExecutingAssembly.GetName.Name Then Return Guid.Empty.ToString()

        ' Otherwise the first loaded plug-in whose assembly name matches supplies that name. When
        ' none matches, sourceIdentifier stays Nothing and an empty string is returned.
        For Each plugin In objPlugin.IPlugins
            If Not plugin.GetType().Assembly.GetName().Name = callerAssembly.GetName().Name Then Continue For
            sourceIdentifier = plugin.GetType().Assembly.GetName.Name
            Exit For
        Next

        If String.IsNullOrEmpty(sourceIdentifier) Then
            Return String.Empty
        End If

        Return sourceIdentifier
    End Function

    ''' <summary>
    ''' The immutable object handed to plug-ins for an audit action; its ID, level and name are
    ''' fixed at construction.
    ''' </summary>
    Private Class AuditActionImplementation
        Implements IAuditAction

        Private _actionId As Integer
        Private _level As AuditActionLevel
        Private _name As String

        Public Sub New(id As Integer, level As AuditActionLevel, name As String)
            _actionId = id
            _level = level
            _name = name
        End Sub

        Public ReadOnly Property ActionId As Integer Implements IAuditAction.ActionId
            Get
                Return _actionId
            End Get
        End Property

        Public ReadOnly Property Level As AuditActionLevel Implements IAuditAction.Level
            Get
                Return _level
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IAuditAction.Name
            Get
                Return _name
            End Get
        End Property
    End Class

    ' Populates the in-memory dictionaries with audit actions and keyed identifiers
    ' as required
    Private Sub checkAndPopulateAuditActions()
        Dim identifier As String
        Dim implementation As AuditActionImplementation
        Dim name As String
        Dim result As DataSet
        Dim row As DataRow

        ' The first call whose query returns a table loads every action under the lock, and later
        ' calls return at once. If the query returns nothing, the maps stay Nothing and the next
        ' call tries again.
        SyncLock _auditLockObject
            If _auditActionByName IsNot Nothing Then Return

            result = objdbtmr.ExecuteDataTable("SELECT `a`.`ActionID`, `a`.`Name`, `a`.`Level`, `ap`.`SourceIdentifier` FROM `auditactions` `a` LEFT JOIN `auditactions_plugins` `ap` ON `a`.`ActionID` = `ap`.`ActionID`;")
            If result Is Nothing OrElse result.Tables.Count = 0 Then Return

            _auditActionByName = New Dictionary(Of String, IAuditAction)
            _auditActionsById = New Dictionary(Of Integer, IAuditAction)
            _auditActionSourceByName = New Dictionary(Of String, String)

            For Each row In result.Tables(0).Rows
                ' An action with no auditactions_plugins row gets the empty Guid as its source,
                ' the same value getPluginIdentifier gives to calls from this application.
                identifier = If(IsDBNull(row("SourceIdentifier")), Guid.Empty, row("SourceIdentifier")).ToString

                name = row("Name").ToString
                implementation = New AuditActionImplementation(CInt(row("ActionID")),
                                                               CInt(row("Level")),
                                                               name)
                ' Each row is added by ID before the name check. A duplicate name is therefore
                ' logged and keeps its first entry in the name maps, while its own ID can still be
                ' looked up. Dictionary.Add throws if the same ActionID appears twice in the
                ' result.
                _auditActionsById.Add(implementation.ActionId, implementation)
                If _auditActionByName.ContainsKey(name) Then
                    g_Logger.Error("Duplicate audit action: " & name)

                    Continue For
                Else
                    _auditActionByName.Add(name, implementation)
                    _auditActionSourceByName.Add(name, identifier)
                End If
            Next
        End SyncLock
    End Sub

    Public Function RegisterAuditAction(auditActionName As String, auditActionLevel As AuditActionLevel) As IAuditAction Implements IControlCenter6.RegisterAuditAction
        checkAndPopulateAuditActions()

        ' A name that is already known is returned as it is, whatever level is requested now, and
        ' nothing is written to the database.
        If _auditActionByName.ContainsKey(auditActionName) Then
            Return _auditActionByName(auditActionName)
        End If

        SyncLock _auditLockObject

            Dim identifier As String
            Dim result As DataSet
            identifier = getPluginIdentifier()

            ' New IDs start at 100000: the next ID is MAX + 1 once the maximum exceeds 99999, and
            ' 100000 otherwise. For example, a maximum of 250 gives 100000, and a maximum of
            ' 100004 gives 100005.
            result = objdbtmr.ExecuteDataTable("SELECT IF( MAX(ActionID) > 99999, MAX(ActionID) + 1, 100000 ) FROM auditactions;")
            If result Is Nothing OrElse result.Tables.Count = 0 Then Throw New InvalidOperationException("Unable to retrieve max audit action id.")

            Dim maxId, affectedRows As Integer
            maxId = CInt(result.Tables(0).Rows(0).ItemArray.GetValue(0))

            ' The level is written as its numeric value through the {2:D} format.
            affectedRows = objdbtmr.Execute(String.Format("INSERT INTO auditactions (`ActionID`, `Name`, `Level`) values ({0}, '{1}', {2:D})", maxId, CheckString(auditActionName, "", True), auditActionLevel))
            If affectedRows = -1 Then Throw New DataException("Insertion of audit action failed.")

            affectedRows = objdbtmr.Execute(String.Format("INSERT INTO auditactions_plugins (`ActionID`, `Name`, `SourceIdentifier`) values ({0}, '{1}', '{2}')", maxId, CheckString(auditActionName, "", True), CheckString(identifier, "", True)))
            ' If the plug-in row fails, the auditactions row just added is deleted, so no action
            ' is left without its source row, and then a DataException is thrown.
            If affectedRows = -1 Then
                objdbtmr.Execute(String.Format("DELETE FROM auditactions WHERE `ActionID`={0}", maxId))
                Throw New DataException("Insertion of audit action plugin details failed.")
            End If

            ' The new action goes into the name and ID maps so that later lookups need no query.
            ' _auditActionSourceByName is not updated here.
            Dim implementation As New AuditActionImplementation(maxId, auditActionLevel, auditActionName)
            _auditActionByName.Add(auditActionName, implementation)
            _auditActionsById.Add(maxId, implementation)

            Return implementation
        End SyncLock
    End Function

    Public Function GetAuditAction(ByVal auditActionName As String) As IAuditAction Implements IControlCenter6.GetAuditAction
        checkAndPopulateAuditActions()

        SyncLock _auditLockObject
            ' An unknown name, or an unknown ID in the overload below, throws KeyNotFoundException
            ' from the dictionary.
            Return _auditActionByName(auditActionName)
        End SyncLock
    End Function

    Public Function GetAuditAction(ByVal auditActionId As Integer) As IAuditAction Implements IControlCenter6.GetAuditAction
        checkAndPopulateAuditActions()

        SyncLock _auditLockObject
            Return _auditActionsById(auditActionId)
        End SyncLock
    End Function

    Public Sub AuditAction(auditMessage As String, auditAction As IAuditAction, Undo As String) Implements IControlCenter6.AuditAction
        ' These overloads record with ID 0 and no database helper. The two-argument form passes an
        ' empty undo text.
        g_Audit.AuditAction(auditMessage, auditAction.ActionId, 0, Nothing, Undo)
    End Sub


    Public Sub AuditAction(auditMessage As String, auditAction As IAuditAction) Implements IControlCenter6.AuditAction
        g_Audit.AuditAction(auditMessage, auditAction.ActionId, 0, Nothing, "")
    End Sub
#End Region


    ''' <summary>
    ''' Check if the user is enabled for a plugin
    ''' </summary>
    ''' <param name="flag">represent read, add , update and delete </param>
    ''' <param name="pluginGuid">guid of the plugin</param>
    ''' <returns>true or false</returns>
    ''' <remarks>provide access to all plugins right </remarks>
    Public Function UserPluginAccess(flag As Integer, pluginGuid As System.Guid) As Boolean Implements IControlCenter6.UserPluginAccess
        ' Passes the plug-in GUID and the flag to the permissions manager's Plugin check for the
        ' signed-in user.
        Return g_Permissions.Plugin(pluginGuid, flag)
    End Function

#Region "Localization"

    Public Function GetLocalizationService() As Global.EvvaLin.Interfaces.Localization.ILocalizationService Implements IControlCenter6.GetLocalizationService
        ' Returns the LocalizationService.Instance object.
        Return Global.MireVia.Localization.LocalizationService.Instance
    End Function

#End Region
End Class
