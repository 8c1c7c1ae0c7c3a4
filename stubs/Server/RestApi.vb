' Part of the stand-in for the product's server: its REST API as the Control Center's repositories
' use it (004 EvvaLin.Repositories.REST, 001 ControlCenterREST*.vb):
'   GET    {resource}?condition=&includefields=&orderby=&expand=&page=&pagesize=   JSON array, total-count header
'   GET    {resource}/{id}          one object (404 when there is none)
'   POST   {resource}               adds a row, answers the object
'   PUT    {resource}/{id}          writes the fields of the object
'   PATCH  {resource}/{id}          JSON patch (op, path, value)
'   DELETE {resource}/{id}          deletes the row
'   DELETE groups/{g}/{computers|contacts|networkdevices}/{id}   ends a group membership
'   GET/DELETE locations/{id}/probeconfiguration
'   GET    users/{id}/avatar
'   GET    computers/{id}/roledefinitions
'   computers/{id}/files, computers/{id}/screenshots, tftpfiles (RestFiles.vb)
' The rows are those of the database, read and written with the same tables the direct (SQL)
' path of the Control Center uses (ControlCenterDAL*.vb).
Imports System.Collections.Concurrent
Imports Newtonsoft.Json

''' <summary>
''' Answers the REST requests from the database.
''' </summary>
Public Class RestApi
    Private ReadOnly _settings As ServerSettings
    Private ReadOnly _accounts As Accounts
    Private ReadOnly _resources As Dictionary(Of String, RestResource)
    ''' <summary>
    ''' Access tokens handed out by /token, with the account they stand for.
    ''' </summary>
    Private ReadOnly _tokens As New ConcurrentDictionary(Of String, Tuple(Of String, String))

    Public Sub New(settings As ServerSettings)
        _settings = settings
        _accounts = New Accounts(settings)
        _resources = RestResource.All().ToDictionary(Function(r) r.Name, StringComparer.OrdinalIgnoreCase)
    End Sub

    ''' <summary>
    ''' OAuth2 password grant (AutomateHttpClient with a token address): the account must open the
    ''' database.
    ''' </summary>
    Public Sub HandleToken(context As HttpListenerContext)
        Dim form As Specialized.NameValueCollection
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            form = Web.HttpUtility.ParseQueryString(reader.ReadToEnd())
        End Using
        Dim username As String = Accounts.DecodeCredential(form("username"))
        Dim password As String = Accounts.DecodeCredential(form("password"))
        If form("grant_type") <> "password" OrElse Not _accounts.TrySignIn(username, password) Then
            ServerHost.WriteText(context.Response, 400, "application/json", "{""error"":""invalid_grant""}")
            Return
        End If
        Dim token As String = Guid.NewGuid().ToString("N")
        _tokens(token) = Tuple.Create(username, password)
        ServerHost.WriteText(context.Response, 200, "application/json",
                             New JObject From {{"access_token", token}, {"token_type", "bearer"}, {"expires_in", 86400}}.ToString(Formatting.None))
    End Sub

    ''' <summary>
    ''' The database connection of the request: the account of its bearer token, else the account
    ''' of the settings. Nothing when the token is unknown.
    ''' </summary>
    Private Function OpenFor(request As HttpListenerRequest) As MySqlConnection
        Dim authorization As String = request.Headers("Authorization")
        Dim connectionString As String = _settings.Database
        If Not String.IsNullOrEmpty(authorization) AndAlso authorization.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase) Then
            Dim account As Tuple(Of String, String) = Nothing
            If Not _tokens.TryGetValue(authorization.Substring(7).Trim(), account) Then Return Nothing
            connectionString = _accounts.ConnectionString(account.Item1, account.Item2)
        End If
        Dim connection As New MySqlConnection(connectionString)
        connection.Open()
        Return connection
    End Function

    Public Sub Handle(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim segments As String() = request.Url.AbsolutePath.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Uri.UnescapeDataString(s)).ToArray()
        Using connection As MySqlConnection = OpenFor(request)
            If connection Is Nothing Then
                ServerHost.WriteText(context.Response, 401, "application/json", "{""error"":""invalid_token""}")
                Return
            End If
            Dim answer As Tuple(Of Integer, JToken) = Route(connection, request, context.Response, segments)
            If answer Is Nothing Then
                ServerHost.WriteText(context.Response, 404, "application/json", "")
            Else
                ServerHost.WriteText(context.Response, answer.Item1, "application/json", If(answer.Item2 Is Nothing, "", answer.Item2.ToString(Formatting.None)))
            End If
        End Using
    End Sub

    Private Function Route(connection As MySqlConnection, request As HttpListenerRequest, response As HttpListenerResponse, segments As String()) As Tuple(Of Integer, JToken)
        If segments.Length = 0 Then Return Nothing
        Dim method As String = request.HttpMethod.ToUpperInvariant()
        Dim query As Specialized.NameValueCollection = request.QueryString

        ' groups/{groupId}/{computers|contacts|networkdevices}/{memberId}
        If segments.Length = 4 AndAlso segments(0).Equals("groups", StringComparison.OrdinalIgnoreCase) AndAlso method = "DELETE" Then
            Dim membership As RestResource = Nothing
            If Not _resources.TryGetValue("group" & segments(2), membership) Then Return Nothing
            Dim memberField As RestField = membership.Fields.First(Function(f) Not f.Path.Equals("GroupId", StringComparison.OrdinalIgnoreCase))
            Dim deleted As Integer = Execute(connection, String.Format("DELETE FROM `{0}` WHERE `{1}` = @group AND `{2}` = @member", membership.Table, membership.Field("GroupId").Column, memberField.Column),
                                             New MySqlParameter("@group", segments(1)), New MySqlParameter("@member", segments(3)))
            Return If(deleted = 0, Nothing, Tuple.Create(200, CType(Nothing, JToken)))
        End If

        ' locations/{id}/probeconfiguration: the probe configuration of a location (null: none).
        If segments.Length = 3 AndAlso segments(0).Equals("locations", StringComparison.OrdinalIgnoreCase) AndAlso segments(2).Equals("probeconfiguration", StringComparison.OrdinalIgnoreCase) Then
            If method = "DELETE" Then
                Execute(connection, "DELETE FROM `probeconfiguration` WHERE `LocationID` = @id", New MySqlParameter("@id", segments(1)))
                Return Tuple.Create(200, CType(Nothing, JToken))
            End If
            Dim rows As JArray = ReadRows(connection, "SELECT `ProbeConfigurationID`, `LocationID` FROM `probeconfiguration` WHERE `LocationID` = @id", {New MySqlParameter("@id", segments(1))})
            Return Tuple.Create(200, If(rows.Count = 0, JValue.CreateNull(), rows(0)))
        End If

        ' computers/{id}/roledefinitions: the roles detected on a computer (GET, with a condition).
        If segments.Length = 3 AndAlso segments(0).Equals("computers", StringComparison.OrdinalIgnoreCase) AndAlso segments(2).Equals("roledefinitions", StringComparison.OrdinalIgnoreCase) AndAlso method = "GET" Then
            Dim roles As RestResource = _resources("computerroledefinitions")
            LoadColumns(connection, roles)
            Dim total As Integer
            Dim items As JArray = List(connection, roles, query, "t.ComputerID = @id", New MySqlParameter("@id", segments(1)), total)
            response.AddHeader("total-count", total.ToString())
            Return Tuple.Create(200, CType(items, JToken))
        End If

        ' users/{id}/avatar: the picture of a user from the file library, as ControlCenterDAL.GetUserAvatar reads it.
        If segments.Length = 3 AndAlso segments(0).Equals("users", StringComparison.OrdinalIgnoreCase) AndAlso segments(2).Equals("avatar", StringComparison.OrdinalIgnoreCase) AndAlso method = "GET" Then
            Dim rows As JArray = ReadRows(connection, "SELECT DISTINCT `FileId` AS `Id`, @id AS `UserId`, `FileData` FROM `filelibrary` WHERE `FileType` = 'UserProfileImage' AND `FileId` = (SELECT `ImageId` FROM `users` WHERE `UserId` = @id)", {New MySqlParameter("@id", segments(1))})
            Return If(rows.Count = 0, Nothing, Tuple.Create(200, rows(0)))
        End If

        ' The files the server keeps for the agents (RestFiles.vb).
        Dim files As Tuple(Of Integer, JToken) = RouteFiles(connection, method, query, segments)
        If files IsNot Nothing Then Return files

        Dim resource As RestResource = Nothing
        If Not _resources.TryGetValue(segments(0), resource) Then Return Nothing
        LoadColumns(connection, resource)

        If segments.Length = 1 Then
            Select Case method
                Case "GET"
                    Dim total As Integer
                    Dim items As JArray = List(connection, resource, query, Nothing, Nothing, total)
                    ' The repositories read counts from this header.
                    response.AddHeader("total-count", total.ToString())
                    Return Tuple.Create(200, CType(items, JToken))
                Case "POST"
                    Return Add(connection, resource, JObject.Parse(ReadBody(request)))
            End Select
            Return Nothing
        End If

        ' usersettings/{userId}/{settingName}: the setting is known by its user and name.
        Dim id As String = String.Join("/", segments.Skip(1))
        Dim keySql As String = If(resource.KeyColumn Is Nothing, resource.Field("Id")?.Sql, "t.`" & resource.KeyColumn & "`")
        If keySql Is Nothing Then Return Nothing
        Select Case method
            Case "GET"
                Dim total As Integer
                Dim items As JArray = List(connection, resource, query, keySql & " = @id", New MySqlParameter("@id", id), total)
                Return If(items.Count = 0, Nothing, Tuple.Create(200, items(0)))
            Case "PUT"
                Return Update(connection, resource, keySql, id, Flatten(JObject.Parse(ReadBody(request))))
            Case "PATCH"
                Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each operation As JObject In JArray.Parse(ReadBody(request))
                    Dim path As String = CStr(operation("path")).Trim("/"c).Replace("/", ".")
                    values(path) = If(CStr(operation("op")).Equals("remove", StringComparison.OrdinalIgnoreCase), DefaultValue.Instance, ToValue(operation("value")))
                Next
                Return Update(connection, resource, keySql, id, values)
            Case "DELETE"
                Dim deleted As Integer = Execute(connection, String.Format("DELETE t FROM `{0}` t WHERE {1} = @id", resource.Table, keySql), New MySqlParameter("@id", id))
                Return If(deleted = 0, Nothing, Tuple.Create(200, CType(Nothing, JToken)))
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Marks a column to be set back to its default (PATCH remove).
    ''' </summary>
    Private NotInheritable Class DefaultValue
        Public Shared ReadOnly Instance As New DefaultValue
    End Class

    Private Shared Function ReadBody(request As HttpListenerRequest) As String
        Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
            Return reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Every column of the table is a field under its own name (unless named otherwise above).
    ''' </summary>
    Private Shared Sub LoadColumns(connection As MySqlConnection, resource As RestResource)
        SyncLock resource
            If resource.ColumnsLoaded Then Return
            Using cmd As New MySqlCommand("SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @table ORDER BY ORDINAL_POSITION", connection)
                cmd.Parameters.AddWithValue("@table", resource.Table)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim column As String = reader.GetString(0)
                        If resource.Excluded.Contains(column) OrElse resource.Field(column) IsNot Nothing Then Continue While
                        resource.Fields.Add(New RestField With {.Path = column, .Sql = "t.`" & column & "`", .Column = column})
                    End While
                End Using
            End Using
            resource.ColumnsLoaded = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' The rows of a resource by the query options; total is the count before paging.
    ''' </summary>
    Private Function List(connection As MySqlConnection, resource As RestResource, query As Specialized.NameValueCollection, extraWhere As String, extraParameter As MySqlParameter, ByRef total As Integer) As JArray
        Dim parameters As New List(Of MySqlParameter)
        Dim conditions As New List(Of String)
        If extraWhere IsNot Nothing Then
            conditions.Add(extraWhere)
            If extraParameter IsNot Nothing Then parameters.Add(extraParameter)
        End If
        If Not String.IsNullOrWhiteSpace(query("condition")) Then conditions.Add(RestCondition.ToSql(resource, query("condition"), parameters))
        Dim where As String = If(conditions.Count = 0, "", " WHERE " & String.Join(" AND ", conditions))

        Dim included As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        If Not String.IsNullOrWhiteSpace(query("includefields")) Then
            For Each name As String In query("includefields").Split(","c)
                included.Add(name.Trim())
            Next
        End If
        Dim fields As List(Of RestField) = resource.Fields.Where(Function(f) Not f.Hidden AndAlso
            (included.Count = 0 OrElse f.Path.Equals("Id", StringComparison.OrdinalIgnoreCase) OrElse included.Contains(f.Path) OrElse included.Contains(f.Path.Split("."c)(0)))).ToList()

        Dim order As String = ""
        If Not String.IsNullOrWhiteSpace(query("orderby")) Then
            Dim parts As New List(Of String)
            For Each item As String In query("orderby").Split(","c)
                Dim words As String() = item.Trim().Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim field As RestField = resource.Field(words(0))
                If field Is Nothing Then Throw New FormatException("Unknown field '" & words(0) & "' in orderby.")
                parts.Add(field.Sql & If(words.Length > 1 AndAlso words(1).Equals("desc", StringComparison.OrdinalIgnoreCase), " DESC", " ASC"))
            Next
            order = " ORDER BY " & String.Join(", ", parts)
        End If

        Dim pageSize As Integer = 50
        Dim page As Integer = 1
        If Not String.IsNullOrEmpty(query("pagesize")) Then pageSize = CInt(query("pagesize"))
        If Not String.IsNullOrEmpty(query("page")) Then page = Math.Max(1, CInt(query("page")))
        Dim limit As String = If(pageSize < 0, "", " LIMIT @offset, @pagesize")

        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM " & resource.FromClause & where, connection)
            cmd.Parameters.AddRange(parameters.Select(Function(p) DirectCast(p.Clone(), MySqlParameter)).ToArray())
            total = CInt(cmd.ExecuteScalar())
        End Using
        If pageSize >= 0 Then
            parameters.Add(New MySqlParameter("@offset", (page - 1) * pageSize))
            parameters.Add(New MySqlParameter("@pagesize", pageSize))
        End If
        Dim selectList As String = String.Join(", ", fields.Select(Function(f) f.Sql & " AS `" & f.Path & "`"))
        Dim items As JArray = ReadRows(connection, "SELECT " & selectList & " FROM " & resource.FromClause & where & order & limit, parameters)

        ' groups: expand=Computers gives the member computers of each group (subgroups).
        If resource.Name = "groups" AndAlso If(query("expand"), "").Split(","c).Any(Function(e) e.Trim().Equals("computers", StringComparison.OrdinalIgnoreCase)) Then
            Dim computers As RestResource = _resources("computers")
            LoadColumns(connection, computers)
            Dim memberQuery As New Specialized.NameValueCollection From {{"pagesize", "-1"}}
            For Each group As JObject In items
                Dim count As Integer
                group("Computers") = List(connection, computers, memberQuery, "t.ComputerID IN (SELECT `ComputerID` FROM `subgroups` WHERE `GroupID` = @group)", New MySqlParameter("@group", CStr(group("Id"))), count)
            Next
        End If
        Return items
    End Function

    ''' <summary>
    ''' Rows as JSON objects; a column named Client.Id becomes "Client": {"Id": ...}.
    ''' </summary>
    Private Shared Function ReadRows(connection As MySqlConnection, sql As String, parameters As IEnumerable(Of MySqlParameter)) As JArray
        Dim items As New JArray()
        Using cmd As New MySqlCommand(sql, connection)
            cmd.Parameters.AddRange(parameters.ToArray())
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim item As New JObject()
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim value As Object = reader.GetValue(i)
                        Dim token As JToken = If(IsDBNull(value), JValue.CreateNull(), If(TypeOf value Is Byte(), New JValue(Convert.ToBase64String(DirectCast(value, Byte()))), New JValue(value)))
                        Dim names As String() = reader.GetName(i).Split("."c)
                        Dim target As JObject = item
                        For n As Integer = 0 To names.Length - 2
                            If target(names(n)) Is Nothing Then target(names(n)) = New JObject()
                            target = DirectCast(target(names(n)), JObject)
                        Next
                        target(names(names.Length - 1)) = token
                    Next
                    items.Add(item)
                End While
            End Using
        End Using
        Return items
    End Function

    Private Shared Function Execute(connection As MySqlConnection, sql As String, ParamArray parameters As MySqlParameter()) As Integer
        Using cmd As New MySqlCommand(sql, connection)
            cmd.Parameters.AddRange(parameters)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' The fields of a JSON object by path (Client.Id), nested objects opened up.
    ''' </summary>
    Private Shared Function Flatten(item As JObject) As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each token As JToken In item.Descendants().OfType(Of JValue)()
            If token.Path.Contains("[") Then Continue For
            values(token.Path) = ToValue(token)
        Next
        Return values
    End Function

    Private Shared Function ToValue(token As JToken) As Object
        If token Is Nothing OrElse token.Type = JTokenType.Null Then Return DBNull.Value
        If TypeOf token Is JValue Then Return DirectCast(token, JValue).Value
        Return token.ToString(Formatting.None)
    End Function

    ''' <summary>
    ''' The writable fields among the values, one per column.
    ''' </summary>
    Private Shared Function WritableColumns(resource As RestResource, values As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim result As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each pair As KeyValuePair(Of String, Object) In values
            Dim field As RestField = resource.Field(pair.Key)
            If field Is Nothing OrElse field.Column Is Nothing Then Continue For
            If IsDBNull(pair.Value) Then Continue For
            result(field.Column) = pair.Value
        Next
        Return result
    End Function

    Private Function Add(connection As MySqlConnection, resource As RestResource, body As JObject) As Tuple(Of Integer, JToken)
        Dim columns As Dictionary(Of String, Object) = WritableColumns(resource, Flatten(body))
        If columns.Count = 0 Then Return Tuple.Create(400, CType(New JObject From {{"error", "No field of " & resource.Name & " given."}}, JToken))
        Dim names As List(Of String) = columns.Keys.ToList()
        ' Membership rows are added with INSERT IGNORE (as the direct path does), settings replaced.
        Dim verb As String = If(resource.KeyColumn Is Nothing, If(resource.Name = "usersettings", "REPLACE INTO", "INSERT IGNORE INTO"), "INSERT INTO")
        Dim parameters As MySqlParameter() = names.Select(Function(n, i) New MySqlParameter("@v" & i, columns(n))).ToArray()
        Dim newId As Long
        Using cmd As New MySqlCommand(String.Format("{0} `{1}` ({2}) VALUES ({3})", verb, resource.Table,
                                                    String.Join(", ", names.Select(Function(n) "`" & n & "`")),
                                                    String.Join(", ", parameters.Select(Function(p) p.ParameterName))), connection)
            cmd.Parameters.AddRange(parameters)
            cmd.ExecuteNonQuery()
            newId = cmd.LastInsertedId
        End Using
        If resource.KeyColumn Is Nothing Then Return Tuple.Create(200, CType(body, JToken))
        Dim id As Object = If(columns.ContainsKey(resource.KeyColumn), columns(resource.KeyColumn), newId)
        Dim total As Integer
        Dim items As JArray = List(connection, resource, New Specialized.NameValueCollection, "t.`" & resource.KeyColumn & "` = @id", New MySqlParameter("@id", id), total)
        Return Tuple.Create(200, If(items.Count = 0, CType(body, JToken), items(0)))
    End Function

    Private Function Update(connection As MySqlConnection, resource As RestResource, keySql As String, id As String, values As Dictionary(Of String, Object)) As Tuple(Of Integer, JToken)
        Dim sets As New List(Of String)
        Dim parameters As New List(Of MySqlParameter) From {New MySqlParameter("@id", id)}
        For Each pair As KeyValuePair(Of String, Object) In values
            Dim field As RestField = resource.Field(pair.Key)
            If field Is Nothing OrElse field.Column Is Nothing Then Continue For
            If field.Column.Equals(resource.KeyColumn, StringComparison.OrdinalIgnoreCase) Then Continue For
            If TypeOf pair.Value Is DefaultValue Then
                sets.Add(String.Format("t.`{0}` = DEFAULT(t.`{0}`)", field.Column))
            Else
                Dim name As String = "@v" & parameters.Count
                parameters.Add(New MySqlParameter(name, pair.Value))
                sets.Add(String.Format("t.`{0}` = {1}", field.Column, name))
            End If
        Next
        If sets.Count > 0 Then
            Execute(connection, String.Format("UPDATE `{0}` t SET {1} WHERE {2} = @id", resource.Table, String.Join(", ", sets), keySql), parameters.ToArray())
        End If
        If resource.Table = "mastergroups" AndAlso values.Keys.Any(Function(k) k.Equals("ParentId", StringComparison.OrdinalIgnoreCase)) Then RebuildGroupTree(connection)
        Dim total As Integer
        Dim items As JArray = List(connection, resource, New Specialized.NameValueCollection, keySql & " = @id", New MySqlParameter("@id", id), total)
        Return If(items.Count = 0, Nothing, Tuple.Create(200, items(0)))
    End Function

    ''' <summary>
    ''' A group given another parent (Send To Group): the server derives the Parents, Depth and
    ''' FullName of every group from the ParentID chain and the Children lists from the Parents,
    ''' in the forms the console writes (",1,5,", "Top.Sub"), and queues the rebuild of the group
    ''' memberships (database agent command 16).
    ''' </summary>
    Private Shared Sub RebuildGroupTree(connection As MySqlConnection)
        Execute(connection, "UPDATE `mastergroups` g JOIN (WITH RECURSIVE tree (`GroupID`, `Parents`, `Depth`, `FullName`) AS (" &
            "SELECT `GroupID`, CAST(',' AS CHAR(255)), 0, CAST(`Name` AS CHAR(255)) FROM `mastergroups` WHERE `ParentID` = 0 UNION ALL " &
            "SELECT c.`GroupID`, CONCAT(t.`Parents`, c.`ParentID`, ','), t.`Depth` + 1, CONCAT(t.`FullName`, '.', c.`Name`) FROM `mastergroups` c JOIN tree t ON c.`ParentID` = t.`GroupID`) " &
            "SELECT * FROM tree) t USING (`GroupID`) SET g.`Parents` = t.`Parents`, g.`Depth` = t.`Depth`, g.`FullName` = t.`FullName`")
        Execute(connection, "UPDATE `mastergroups` g JOIN (SELECT p.`GroupID`, IFNULL(CONCAT(',', GROUP_CONCAT(c.`GroupID` ORDER BY c.`Depth`, c.`GroupID` SEPARATOR ','), ','), ',') AS `Children` " &
            "FROM `mastergroups` p LEFT JOIN `mastergroups` c ON FIND_IN_SET(p.`GroupID`, TRIM(BOTH ',' FROM c.`Parents`)) GROUP BY p.`GroupID`) t USING (`GroupID`) " &
            "SET g.`Children` = t.`Children` WHERE g.`Children` <> t.`Children` AND NOT (g.`Children` = '' AND t.`Children` = ',')")
        Execute(connection, "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '')")
    End Sub
End Class
