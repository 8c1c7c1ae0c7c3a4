Imports MySql.Data.MySqlClient

''' <summary>
''' Database helpers: quoting values into SQL text, name and id look-ups of clients, locations,
''' computers, groups and users, and files kept in the database.
''' </summary>
Module modDBaseHelper

    ''' <summary>
    ''' A value made safe for SQL text (escaped), followed by separator. With a separator, or with
    ''' none given, it is one quoted string: CheckString("O'Neil", ",", True) gives 'O\'Neil', and
    ''' CheckString(x) gives 'x'. An empty separator gives the escaped text alone, for the callers
    ''' that write the quotes around it: "Name='" & CheckString(x, "", True) & "'". The third
    ''' argument (True at nearly every caller, False where a monitor's DataOut is written) changes
    ''' neither: both callers place the value as one string.
    ''' </summary>
    Public Function CheckString(value As Object, Optional separator As String = Nothing, Optional asText As Boolean = True) As String
        Dim s As String = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
        s = MySqlHelper.EscapeString(s)
        If separator Is Nothing OrElse separator.Length > 0 Then s = "'" & s & "'"
        Return s & separator
    End Function

    ''' <summary>
    ''' True when the data set is missing or its first table has no rows.
    ''' </summary>
    Public Function IsDataSetEmpty(ds As DataSet) As Boolean
        Return ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0
    End Function

    Public Function IsDataSetEmpty(dt As DataTable) As Boolean
        Return dt Is Nothing OrElse dt.Rows.Count = 0
    End Function

    ''' <summary>
    ''' First column of the first row of sql, whose @id is id, as text (defaultValue when there is
    ''' no row, the value is NULL or the query failed; failures are not logged).
    ''' </summary>
    Private Function Lookup(sql As String, id As Integer, defaultValue As String, objdb As db) As String
        Dim target As db = If(objdb, objdbfrm)
        If target Is Nothing Then Return defaultValue
        Dim q As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Using ds As DataSet = target.ParameterizedQuery(q, False)
            If IsDataSetEmpty(ds) OrElse ds.Tables(0).Columns.Count = 0 Then Return defaultValue
            Dim v As Object = ds.Tables(0).Rows(0)(0)
            If v Is Nothing OrElse IsDBNull(v) Then Return defaultValue
            If TypeOf v Is Byte() Then Return System.Text.Encoding.UTF8.GetString(DirectCast(v, Byte()))
            Return v.ToString()
        End Using
    End Function

    Public Function getClientName(clientId As Integer, Optional defaultValue As String = "", Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM clients WHERE ClientID=@id", clientId, defaultValue, objdb)
    End Function

    Public Function getLocationName(locationId As Integer, Optional defaultValue As String = "", Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM locations WHERE LocationID=@id", locationId, defaultValue, objdb)
    End Function

    Public Function getComputerName(computerId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM computers WHERE ComputerID=@id", computerId, "", objdb)
    End Function

    Public Function getGroupName(groupId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM mastergroups WHERE GroupID=@id", groupId, "", objdb)
    End Function

    Public Function getContactName(contactId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT TRIM(CONCAT(FirstName, ' ', LastName)) FROM contacts WHERE ContactID=@id", contactId, "", objdb)
    End Function

    Public Function getUserName(userId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM users WHERE UserID=@id", userId, "", objdb)
    End Function

    ''' <summary>
    ''' The client of a computer (0 when unknown).
    ''' </summary>
    Public Function getClientID(computerId As Integer, Optional objdb As db = Nothing) As Integer
        Return CInt(Val(Lookup("SELECT ClientID FROM computers WHERE ComputerID=@id", computerId, "0", objdb)))
    End Function

    ''' <summary>
    ''' The location of a computer (0 when unknown).
    ''' </summary>
    Public Function getLocationID(computerId As Integer, Optional objdb As db = Nothing) As Integer
        Return CInt(Val(Lookup("SELECT LocationID FROM computers WHERE ComputerID=@id", computerId, "0", objdb)))
    End Function

    ''' <summary>
    ''' Writes the first column of the query's first row (a file kept in the database) to path.
    ''' </summary>
    Public Function SaveFileFromSql(path As String, sql As String, objdb As db) As Boolean
        Using ds As DataSet = objdb.ExecuteDataTable(sql)
            If IsDataSetEmpty(ds) OrElse IsDBNull(ds.Tables(0).Rows(0)(0)) Then Return False
            Dim v As Object = ds.Tables(0).Rows(0)(0)
            Dim data As Byte() = If(TypeOf v Is Byte(), DirectCast(v, Byte()), System.Text.Encoding.GetEncoding(1252).GetBytes(v.ToString()))
            Dim folder As String = IO.Path.GetDirectoryName(path)
            If folder <> "" AndAlso Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
            IO.File.WriteAllBytes(path, data)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Runs a query on a db's MySQL connection (db.Conn); through objdbfrm when there is none
    ''' (web connection).
    ''' </summary>
    Public Function MySqlHelperExecuteDataset(conn As MySqlConnection, sql As String) As DataSet
        If conn Is Nothing Then Return objdbfrm.ExecuteDataTable(sql)
        SyncLock conn
            Return MySqlHelper.ExecuteDataset(conn, sql)
        End SyncLock
    End Function

    ''' <summary>
    ''' The limit of a query to the user's preferred clients: prefix &amp; " table.ClientID IN (...)",
    ''' or "" when the user has no such limit. Ticket routers also see ClientID 0 on tickets.
    ''' </summary>
    Public Function ClientWhere(prefix As String, includeZero As Boolean, table As String, negate As Boolean, Optional objdb As db = Nothing) As String
        Dim clients As String = SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients)
        If clients = "0" Then Return ""
        If includeZero OrElse (g_Permissions.User.TicketRouter <> 0 AndAlso table.Equals("tickets", StringComparison.OrdinalIgnoreCase)) Then clients = "0," & clients
        Return prefix & " " & table & ".ClientID " & If(negate, "NOT IN", "IN") & " (" & clients & ") "
    End Function

    ''' <summary>
    ''' The master agent of a location (of the computer's location when locationId is 0); 0 when
    ''' the location has none.
    ''' </summary>
    Public Function GetMasterComputer(locationId As Integer, objdb As db, Optional computerId As Integer = 0) As Integer
        Dim target As db = If(objdb, objdbfrm)
        If locationId = 0 Then locationId = getLocationID(computerId, target)
        Return CInt(Val(Lookup("SELECT computers.ComputerID FROM computers JOIN agentcomputerdata USING (ComputerID) WHERE computers.LocationID=@id AND agentcomputerdata.Master=1 ORDER BY computers.LastContact DESC LIMIT 1", locationId, "0", target)))
    End Function

    ''' <summary>
    ''' The navigation tree key of a computer: "Clients\client\location\computer".
    ''' </summary>
    Public Function getnodekey(computerId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT CONCAT('Clients\\',clients.Name,'\\',locations.Name,'\\',computers.Name) FROM computers JOIN clients ON clients.ClientID=computers.ClientID JOIN locations ON locations.LocationID=computers.LocationID WHERE computers.ComputerID=@id", computerId, "", objdb)
    End Function

    Public Function getNetworkDeviceName(deviceId As Integer, Optional objdb As db = Nothing) As String
        Return Lookup("SELECT Name FROM networkdevices WHERE DeviceID=@id", deviceId, "", objdb)
    End Function

    ''' <summary>
    ''' Writes the result of a query to an Excel workbook (asks for the file when fileName is "")
    ''' and opens it when openAfter.
    ''' </summary>
    Public Function SaveAsExcel(sql As String, fileName As String, objdb As db, openAfter As Boolean) As Boolean
        If fileName = "" Then
            Using dlg As New SaveFileDialog With {.Filter = "Excel workbook (*.xlsx)|*.xlsx", .DefaultExt = "xlsx"}
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
                fileName = dlg.FileName
            End Using
        End If
        Using ds As DataSet = objdb.ExecuteDataTable(sql)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return False
            Using package As New OfficeOpenXml.ExcelPackage()
                Dim sheet As OfficeOpenXml.ExcelWorksheet = package.Workbook.Worksheets.Add("Data")
                sheet.Cells("A1").LoadFromDataTable(ds.Tables(0), True)
                package.SaveAs(New IO.FileInfo(fileName))
            End Using
        End Using
        If openAfter Then modUtil.RunProcess(fileName, "")
        Return True
    End Function

    ''' <summary>
    ''' The client of a network device (through its location); 0 when the device or its location
    ''' is not found.
    ''' </summary>
    Public Function GetClientIDFromNetworkDevice(deviceId As Integer, Optional objdb As db = Nothing) As Integer
        Dim clientId As Integer
        If Integer.TryParse(Lookup("SELECT l.ClientID FROM networkdevices n JOIN locations l ON l.LocationID = n.LocationID WHERE n.DeviceID=@id", deviceId, "0", objdb), clientId) Then Return clientId
        Return 0
    End Function

#Region "Parameterized look-ups"
    ''' <summary>
    ''' A query with its parameters (an empty list when Nothing) for an IEvvaLinConnection.
    ''' </summary>
    Public Function CreateParameterizedQuery(query As String, Optional parameters As IList(Of EvvaLin.Interfaces.IQueryParameter) = Nothing) As EvvaLin.Interfaces.ParameterizedQuery
        Return New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = query, .Parameters = If(parameters, New List(Of EvvaLin.Interfaces.IQueryParameter)())}
    End Function

    ''' <summary>
    ''' True when the data set has a first table with rows.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function IsDataSetPopulated(ds As DataSet) As Boolean
        Return SqlHelper.IsDataSetPopulated(ds)
    End Function

    Private Function ScalarById(sql As String, id As Integer, defaultValue As String, objdb As db) As String
        Dim target As db = If(objdb, objdbfrm)
        If target Is Nothing Then Return defaultValue
        Dim parameters As New List(Of EvvaLin.Interfaces.IQueryParameter) From {New EvvaLin.Interfaces.QueryParameter("@ID", id.ToString())}
        Return target.ParameterizedScalar(CreateParameterizedQuery(sql, parameters), defaultValue)
    End Function

    ''' <summary>
    ''' The e-mail address of a user ("" when there is none).
    ''' </summary>
    Public Function getUserEmail(userId As Integer, Optional objdb As db = Nothing) As String
        Return ScalarById("SELECT `Email` FROM `users` WHERE `UserID` = @ID;", userId, "", objdb)
    End Function

    ''' <summary>
    ''' The client a location belongs to (0 when the location is unknown).
    ''' </summary>
    Public Function GetClientIdFromLocation(locationId As Integer, Optional objdb As db = Nothing) As Integer
        Dim clientId As Integer
        Integer.TryParse(ScalarById("SELECT `ClientID` FROM `locations` WHERE `LocationID` = @ID;", locationId, "0", objdb), clientId)
        Return clientId
    End Function

    ''' <summary>
    ''' The name of a saved search (sensorchecks), "" when there is none.
    ''' </summary>
    Public Function getSearchName(searchId As Integer, Optional objdb As db = Nothing) As String
        Return ScalarById("SELECT `Name` FROM `sensorchecks` WHERE `SensID` = @ID;", searchId, "", objdb)
    End Function

#End Region

End Module
