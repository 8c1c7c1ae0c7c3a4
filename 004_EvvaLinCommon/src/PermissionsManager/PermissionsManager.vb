Imports EvvaLin.Interfaces

Namespace EvvaLinCommon
    ''' <summary>
    ''' The rights of a user (g_Permissions for the signed-in one), read from the users row, the
    ''' user's classes (userclasses: system rights, 128 bits), the permission rows of each client's
    ''' and group's PermID for those classes, and the user's usersec rows: the clients and computers
    ''' the user may see, where a computer's row adds its own rights to those of its client.
    ''' </summary>
    Partial Public Class PermissionsManager

        ''' <summary>
        ''' The users row the rights belong to.
        ''' </summary>
        Public Class PermissionUser
            Public Property UserID As Integer
            Public Property Name As String = ""
            Public Property Email As String = ""
            Public Property MapiProfile As String = ""
            Public Property CommandLevel As Integer
            Public Property AuditLevel As Integer
            Public Property Manager As Boolean
            Public Property RegionID As Integer
            Public Property Flags As Integer
            Public Property LoginReport As Integer
            Public Property LogoutReport As Integer
            Public Property FolderID As Integer
            Public Property TicketRouter As Integer
            ''' <summary>The class ids, users.ClientID ("1,2,"), as the user screen saves them.</summary>
            Public Property UserClasses As New List(Of Integer)
            ''' <summary>The primary clients, users.Permissions; {0} when the user has none.</summary>
            Public Property PreferredClients As New List(Of Integer)
        End Class

        Private ReadOnly _repository As PermissionRepository

        Public ReadOnly Property User As PermissionUser
        Public Property SuperAdmin As Boolean
        Public Property UserPermissionLow As Long
        Public Property UserPermissionHigh As Long
        ''' <summary>client id -> rights mask of the user's classes on that client.</summary>
        Public ReadOnly Property ClientPerm As New Hashtable
        ''' <summary>computer id -> rights mask (client mask ORed with the usersec row).</summary>
        Public ReadOnly Property ComputerPerm As New Hashtable
        ''' <summary>group id -> rights mask of the user's classes on that group.</summary>
        Public ReadOnly Property GroupPerm As New Hashtable
        ''' <summary>plugin guid -> rights of the user's classes (read 1, add 2, update 4, delete 8).</summary>
        Public ReadOnly Property PluginPerm As New Dictionary(Of Guid, Long)
        Public ReadOnly Property ClientIDList As New List(Of Integer)
        Public ReadOnly Property ComputerIDList As New List(Of Integer)
        Public ReadOnly Property LocationIDList As New List(Of Integer)
        Public ReadOnly Property AccessGroupIDList As New List(Of Integer)
        ''' <summary>
        ''' The parent groups of the groups the user may see ("1,5," form, for FIND_IN_SET lists).
        ''' </summary>
        Public ReadOnly Property Parents As String = ""

        Public ReadOnly Property PermissionRepository As PermissionRepository
            Get
                Return _repository
            End Get
        End Property

        Protected Sub New()
            User = New PermissionUser
        End Sub

        ''' <summary>
        ''' The rights of the user who signs in with this name.
        ''' </summary>
        Public Sub New(username As String, repository As PermissionRepository)
            _repository = repository
            User = LoadUser("`Name`=@key", username)
            Refresh()
        End Sub

        Public Sub New(userId As Integer, repository As PermissionRepository)
            _repository = repository
            User = LoadUser("`UserID`=@key", userId.ToString())
            Refresh()
        End Sub

        Private Function LoadUser(condition As String, key As String) As PermissionUser
            Using ds As DataSet = _repository.Query("SELECT `UserID`,`Name`,`Email`,`MapiProfile`,`CommandLevel`,`AuditLevel`,`Manager`,`RegionID`,`Flags`,`LoginReport`,`LogoutReport`,`FolderID`,`Permissions`,`ClientID`,`TicketRouter` FROM `users` WHERE " & condition & " LIMIT 1;",
                                                    New QueryParameter("@key", key))
                If Not SqlHelper.IsDataSetPopulated(ds) Then
                    Throw New UnauthorizedAccessException("The user " & key & " has no Control Center account.")
                End If
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                Dim u As New PermissionUser With {
                    .UserID = ToInt(dr("UserID")),
                    .Name = dr("Name").ToString(),
                    .Email = dr("Email").ToString(),
                    .MapiProfile = dr("MapiProfile").ToString(),
                    .CommandLevel = ToInt(dr("CommandLevel")),
                    .AuditLevel = ToInt(dr("AuditLevel")),
                    .Manager = ToInt(dr("Manager")) <> 0,
                    .RegionID = ToInt(dr("RegionID")),
                    .Flags = ToInt(dr("Flags")),
                    .LoginReport = ToInt(dr("LoginReport")),
                    .LogoutReport = ToInt(dr("LogoutReport")),
                    .FolderID = ToInt(dr("FolderID")),
                    .TicketRouter = ToInt(dr("TicketRouter")),
                    .UserClasses = ParseIdList(dr("ClientID").ToString()),
                    .PreferredClients = ParseIdList(dr("Permissions").ToString())}
                If u.PreferredClients.Count = 0 Then u.PreferredClients.Add(0)
                Return u
            End Using
        End Function

        Private Shared Function ToInt(v As Object) As Integer
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Dim i As Integer
            Integer.TryParse(v.ToString(), i)
            Return i
        End Function

        Private Shared Function ToLong(v As Object) As Long
            If v Is Nothing OrElse IsDBNull(v) Then Return 0
            Return Convert.ToInt64(v)
        End Function

        Private Shared Function ParseIdList(s As String) As List(Of Integer)
            Dim result As New List(Of Integer)
            For Each part As String In s.Split({","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim i As Integer
                If Integer.TryParse(part, i) AndAlso i > 0 AndAlso Not result.Contains(i) Then result.Add(i)
            Next
            Return result
        End Function

        ''' <summary>
        ''' "@p0,@p1" and its parameters for an IN list of ids ("0" matches none when empty).
        ''' </summary>
        Private Shared Function InList(prefix As String, ids As IEnumerable(Of Integer), parameters As List(Of IQueryParameter)) As String
            Dim names As New List(Of String)
            For Each id As Integer In ids
                Dim name As String = "@" & prefix & names.Count
                names.Add(name)
                parameters.Add(New QueryParameter(name, id.ToString()))
            Next
            Return If(names.Count = 0, "0", String.Join(",", names))
        End Function

        Private Function Rows(sql As String, parameters As List(Of IQueryParameter)) As DataRowCollection
            Dim ds As DataSet = _repository.Query(sql, parameters.ToArray())
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return New DataTable().Rows
            Return ds.Tables(0).Rows
        End Function

        ''' <summary>
        ''' Reads the rights again (after a change of classes, clients, computers or groups).
        ''' </summary>
        Public Sub Refresh()
            Dim p As New List(Of IQueryParameter)
            Dim classes As String = InList("c", User.UserClasses, p)
            For Each dr As DataRow In Rows("SELECT CAST(IFNULL(BIT_OR(`Permissions`),0) AS SIGNED), CAST(IFNULL(BIT_OR(`PermissionsHigh`),0) AS SIGNED) FROM `userclasses` WHERE `ClassID` IN (" & classes & ");", p)
                UserPermissionLow = ToLong(dr(0))
                UserPermissionHigh = ToLong(dr(1))
            Next
            SuperAdmin = BitSet(UserPermissionLow, UserPermissionHigh, CInt(UserPermissions.SuperAdmin))

            ClientPerm.Clear()
            ClientIDList.Clear()
            p = New List(Of IQueryParameter) From {New QueryParameter("@user", User.UserID.ToString())}
            classes = InList("c", User.UserClasses, p)
            For Each dr As DataRow In Rows("SELECT c.`ClientID`, CAST(IFNULL((SELECT BIT_OR(p.`Permission`) FROM `permissions` p WHERE p.`PermID`=c.`Permissions` AND p.`ClassID` IN (" & classes & ")),0) AS SIGNED) FROM `clients` c WHERE c.`ClientID` IN (SELECT DISTINCT `ClientID` FROM `usersec` WHERE `UserID`=@user);", p)
                ClientPerm(ToInt(dr(0))) = ToLong(dr(1))
                ClientIDList.Add(ToInt(dr(0)))
            Next

            ComputerPerm.Clear()
            ComputerIDList.Clear()
            p = New List(Of IQueryParameter) From {New QueryParameter("@user", User.UserID.ToString())}
            For Each dr As DataRow In Rows("SELECT us.`ComputerID`, c.`ClientID`, CAST(us.`Permission` AS SIGNED) FROM `usersec` us JOIN `computers` c ON c.`ComputerID`=us.`ComputerID` WHERE us.`UserID`=@user AND us.`ComputerID`>0;", p)
                Dim clientId As Integer = ToInt(dr(1))
                Dim clientMask As Long = If(ClientPerm.ContainsKey(clientId), CLng(ClientPerm(clientId)), 0L)
                ComputerPerm(ToInt(dr(0))) = clientMask Or ToLong(dr(2))
                ComputerIDList.Add(ToInt(dr(0)))
            Next

            LocationIDList.Clear()
            p = New List(Of IQueryParameter)
            For Each dr As DataRow In Rows("SELECT `LocationID` FROM `locations` WHERE `ClientID` IN (" & InList("k", ClientIDList, p) & ");", p)
                LocationIDList.Add(ToInt(dr(0)))
            Next

            GroupPerm.Clear()
            AccessGroupIDList.Clear()
            p = New List(Of IQueryParameter)
            classes = InList("c", User.UserClasses, p)
            Dim parentIds As New List(Of String)
            For Each dr As DataRow In Rows("SELECT `GroupID`, CAST(IFNULL((SELECT BIT_OR(p.`Permission`) FROM `permissions` p WHERE p.`PermID`=g.`Permissions` AND p.`ClassID` IN (" & classes & ")),0) AS SIGNED), `Parents` FROM `mastergroups` g;", p)
                Dim mask As Long = ToLong(dr(1))
                If mask <> 0 OrElse SuperAdmin Then
                    GroupPerm(ToInt(dr(0))) = If(SuperAdmin, -1L, mask)
                    AccessGroupIDList.Add(ToInt(dr(0)))
                    For Each id As String In dr(2).ToString().Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                        If Not parentIds.Contains(id) Then parentIds.Add(id)
                    Next
                End If
            Next
            _Parents = String.Concat(parentIds.Select(Function(id) id & ","))

            PluginPerm.Clear()
            For Each kv As KeyValuePair(Of Guid, Long) In _repository.GetPluginPermissions(User.UserClasses)
                PluginPerm(kv.Key) = kv.Value
            Next
        End Sub

        Private Shared Function BitSet(low As Long, high As Long, bit As Integer) As Boolean
            If bit < 0 Then Return False
            If bit < 64 Then Return (low And (1L << bit)) <> 0
            If bit < 128 Then Return (high And (1L << (bit - 64))) <> 0
            Return False
        End Function

        ''' <summary>
        ''' Without a right (-1), whether the mask is there at all.
        ''' </summary>
        Private Shared Function MaskHas(mask As Long, bit As Integer) As Boolean
            If bit < 0 Then Return True
            Return bit < 64 AndAlso (mask And (1L << bit)) <> 0
        End Function

        ''' <summary>
        ''' A system-wide right of the user's classes; a super admin has them all.
        ''' </summary>
        Public Function SystemAccess(permission As UserPermissions) As Boolean
            If SuperAdmin Then Return True
            Return BitSet(UserPermissionLow, UserPermissionHigh, CInt(permission))
        End Function

        ''' <summary>
        ''' A right on a client the user may see (the client's usersec row).
        ''' </summary>
        Public Function ClientAccess(permission As ClientPermissions, clientId As Integer) As Boolean
            If SuperAdmin Then Return True
            If Not ClientPerm.ContainsKey(clientId) Then Return False
            Return MaskHas(CLng(ClientPerm(clientId)), CInt(permission))
        End Function

        ''' <summary>
        ''' A right on a computer the user may see: the client's rights plus the computer's own.
        ''' </summary>
        Public Function ComputerAccess(permission As ComputerPermissions, computerId As Integer) As Boolean
            If SuperAdmin Then Return True
            If Not ComputerPerm.ContainsKey(computerId) Then Return False
            Return MaskHas(CLng(ComputerPerm(computerId)), CInt(permission))
        End Function

        Public Function GroupAccess(permission As ComputerPermissions, groupId As Integer) As Boolean
            If SuperAdmin Then Return True
            If Not GroupPerm.ContainsKey(groupId) Then Return False
            Return MaskHas(CLng(GroupPerm(groupId)), CInt(permission))
        End Function

        ''' <summary>
        ''' Whether the user may use a plugin at all.
        ''' </summary>
        Public Function PluginAccess(pluginGuid As Guid) As Boolean
            If SuperAdmin Then Return True
            Dim mask As Long
            Return PluginPerm.TryGetValue(pluginGuid, mask) AndAlso mask <> 0
        End Function

        ''' <summary>
        ''' Whether the user has the rights of flag (read 1, add 2, update 4, delete 8) on a plugin.
        ''' </summary>
        Public Function Plugin(pluginGuid As Guid, flag As Integer) As Boolean
            If SuperAdmin Then Return True
            Dim mask As Long
            If Not PluginPerm.TryGetValue(pluginGuid, mask) Then Return False
            If flag = 0 Then Return mask <> 0
            Return (mask And flag) = flag
        End Function

        Public Function GetAccessGroups() As String
            Return AccessGroups
        End Function

        ''' <summary>Client ids the user may see, for SQL IN lists ("0" when none).</summary>
        Public ReadOnly Property ClientList As String
            Get
                Return SqlHelper.IntegerListToCSV(ClientIDList)
            End Get
        End Property

        Public ReadOnly Property ComputerList As String
            Get
                Return SqlHelper.IntegerListToCSV(ComputerIDList)
            End Get
        End Property

        Public ReadOnly Property LocationList As String
            Get
                Return SqlHelper.IntegerListToCSV(LocationIDList)
            End Get
        End Property

        Public ReadOnly Property AccessGroups As String
            Get
                Return SqlHelper.IntegerListToCSV(AccessGroupIDList)
            End Get
        End Property

        ''' <summary>
        ''' Tickets are shown by ticket rights only (users.Flags bit 4, "ticket security").
        ''' </summary>
        Public ReadOnly Property TicketBasedSecurity As Boolean
            Get
                Return (User.Flags And 4) = 4
            End Get
        End Property

        ''' <summary>
        ''' The user may save the shared status layout (System Config right).
        ''' </summary>
        Public ReadOnly Property AllowSaveStatus As Boolean
            Get
                Return SystemAccess(UserPermissions.SystemAdmin)
            End Get
        End Property

        ''' <summary>
        ''' The user may save the shared navigation menu (Navigation Menu right).
        ''' </summary>
        Public ReadOnly Property AllowSaveNav As Boolean
            Get
                Return SystemAccess(UserPermissions.ConfigMenus)
            End Get
        End Property
    End Class
End Namespace
