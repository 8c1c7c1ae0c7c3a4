Imports EvvaLin.Interfaces

''' <summary>
''' The signed-in user's rights (g_Permissions), read at sign-in from the users row, the user's
''' classes (userclasses: system rights, 128 bits), the permission rows of each client's and
''' group's PermID for those classes, and the user's usersec rows (the computers and clients the
''' user may see). The permission enums come from EvvaLinCommon.PermissionsManager.
''' </summary>
Public Class PermissionsManager
    Inherits EvvaLinCommon.PermissionsManager

    ''' <summary>
    ''' The signed-in user (users row).
    ''' </summary>
    Public Class PermissionUser
        Public Property UserID As Integer
        Public Property Name As String = ""
        Public Property Email As String = ""
        Public Property MapiProfile As String = ""
        Public Property CommandLevel As Integer
        Public Property AuditLevel As Integer
        Public Property Manager As Integer
        Public Property RegionID As Integer
        Public Property Flags As Integer
        Public Property LoginReport As Integer
        Public Property LogoutReport As Integer
        Public Property FolderID As Integer
        Public Property TicketRouter As Integer
        Public Property UserClasses As New List(Of Integer)
        Public Property PreferredClients As New List(Of Integer)
    End Class

    Private ReadOnly m_db As db
    Private ReadOnly m_Repository As EvvaLinCommon.PermissionRepository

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
    Public ReadOnly Property ClientIDList As New List(Of Integer)
    Public ReadOnly Property ComputerIDList As New List(Of Integer)
    Public ReadOnly Property LocationIDList As New List(Of Integer)
    Public ReadOnly Property AccessGroupIDList As New List(Of Integer)

    Public ReadOnly Property PermissionRepository As EvvaLinCommon.PermissionRepository
        Get
            Return m_Repository
        End Get
    End Property

    Public Sub New(username As String, repository As EvvaLinCommon.PermissionRepository)
        Me.New(username, repository, New db(objConfig))
    End Sub

    Public Sub New(username As String, repository As EvvaLinCommon.PermissionRepository, objdb As db)
        m_Repository = repository
        m_db = objdb
        User = LoadUser(username)
        Refresh()
    End Sub

    Private Function LoadUser(username As String) As PermissionUser
        Dim q As New ParameterizedQuery With {
            .Query = "SELECT UserID,Name,Email,MapiProfile,CommandLevel,AuditLevel,Manager,RegionID,Flags,LoginReport,LogoutReport,FolderID,TicketRouter,Permissions,ClientID FROM users WHERE Name=@name LIMIT 1;",
            .Parameters = {New QueryParameter("@name", username)}
        }
        Dim u As New PermissionUser With {.Name = username}
        Using ds As DataSet = m_db.ParameterizedQuery(q)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                Throw New UnauthorizedAccessException("The user " & username & " has no Control Center account.")
            End If
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            u.UserID = ToInt(dr("UserID"))
            u.Name = dr("Name").ToString()
            u.Email = dr("Email").ToString()
            u.MapiProfile = dr("MapiProfile").ToString()
            u.CommandLevel = ToInt(dr("CommandLevel"))
            u.AuditLevel = ToInt(dr("AuditLevel"))
            u.Manager = ToInt(dr("Manager"))
            u.RegionID = ToInt(dr("RegionID"))
            u.Flags = ToInt(dr("Flags"))
            u.LoginReport = ToInt(dr("LoginReport"))
            u.LogoutReport = ToInt(dr("LogoutReport"))
            u.FolderID = ToInt(dr("FolderID"))
            u.TicketRouter = ToInt(dr("TicketRouter"))
            ' users.ClientID holds the user's class ids, users.Permissions the primary clients.
            u.UserClasses = ParseIdList(dr("ClientID").ToString())
            u.PreferredClients = ParseIdList(dr("Permissions").ToString())
            If u.PreferredClients.Count = 0 Then u.PreferredClients.Add(0)
        End Using
        Return u
    End Function

    Private Shared Function ToInt(v As Object) As Integer
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        Dim i As Integer
        Integer.TryParse(v.ToString(), i)
        Return i
    End Function

    Private Shared Function ParseIdList(s As String) As List(Of Integer)
        Dim result As New List(Of Integer)
        For Each part As String In s.Split({","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer
            If Integer.TryParse(part, i) AndAlso Not result.Contains(i) Then result.Add(i)
        Next
        Return result
    End Function

    ''' <summary>
    ''' A query whose {0}, {1}... stand for the id lists given, each written as one parameter per
    ''' id (@l0_0,@l0_1,...; a single 0 for an empty list, which matches no row); @uid is the user.
    ''' </summary>
    Private Function IdListQuery(sql As String, ParamArray lists As IEnumerable(Of Integer)()) As ParameterizedQuery
        Dim q As New ParameterizedQuery
        Dim names As New List(Of Object)
        For l As Integer = 0 To lists.Length - 1
            Dim ids As List(Of Integer) = lists(l).ToList()
            If ids.Count = 0 Then ids.Add(0)
            Dim listNames As New List(Of String)
            For i As Integer = 0 To ids.Count - 1
                listNames.Add("@l" & l & "_" & i)
                q.Parameters.Add(New QueryParameter("@l" & l & "_" & i, ids(i).ToString()))
            Next
            names.Add(String.Join(",", listNames))
        Next
        q.Query = String.Format(sql, names.ToArray())
        q.Parameters.Add(New QueryParameter("@uid", User.UserID.ToString()))
        Return q
    End Function

    Private Function QueryRows(q As ParameterizedQuery) As DataRowCollection
        Dim ds As DataSet = m_db.ParameterizedQuery(q)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows
    End Function

    ''' <summary>
    ''' Reads the rights again (after a change of classes, clients or computers).
    ''' </summary>
    Public Sub Refresh()
        Dim masks As DataRowCollection = QueryRows(IdListQuery("SELECT CAST(IFNULL(BIT_OR(Permissions),0) AS SIGNED) AS Low, CAST(IFNULL(BIT_OR(PermissionsHigh),0) AS SIGNED) AS High FROM userclasses WHERE ClassID IN ({0})", User.UserClasses))
        UserPermissionLow = If(masks IsNot Nothing AndAlso masks.Count > 0, Convert.ToInt64(masks(0)("Low")), 0L)
        UserPermissionHigh = If(masks IsNot Nothing AndAlso masks.Count > 0, Convert.ToInt64(masks(0)("High")), 0L)
        SuperAdmin = BitSet(UserPermissionLow, UserPermissionHigh, CInt(UserPermissions.SuperAdmin))

        ClientPerm.Clear()
        ClientIDList.Clear()
        Using ds As DataSet = m_db.ParameterizedQuery(IdListQuery("SELECT c.ClientID, CAST(IFNULL((SELECT BIT_OR(p.Permission) FROM permissions p WHERE p.PermID=c.Permissions AND p.ClassID IN ({0})),0) AS SIGNED) FROM clients c WHERE c.ClientID IN (SELECT DISTINCT ClientID FROM usersec WHERE UserID=@uid)", User.UserClasses))
            If ds IsNot Nothing Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    ClientPerm(ToInt(dr(0))) = Convert.ToInt64(dr(1))
                    ClientIDList.Add(ToInt(dr(0)))
                Next
            End If
        End Using

        ComputerPerm.Clear()
        ComputerIDList.Clear()
        Using ds As DataSet = m_db.ParameterizedQuery(IdListQuery("SELECT ComputerID, ClientID, CAST(Permission AS SIGNED) FROM usersec WHERE UserID=@uid AND ComputerID>0"))
            If ds IsNot Nothing Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim clientMask As Long = If(ClientPerm.ContainsKey(ToInt(dr(1))), CLng(ClientPerm(ToInt(dr(1)))), 0L)
                    ComputerPerm(ToInt(dr(0))) = clientMask Or Convert.ToInt64(dr(2))
                    ComputerIDList.Add(ToInt(dr(0)))
                Next
            End If
        End Using

        LocationIDList.Clear()
        Dim locations As DataRowCollection = QueryRows(IdListQuery("SELECT LocationID FROM locations WHERE ClientID IN ({0})", ClientIDList))
        If locations IsNot Nothing Then
            For Each dr As DataRow In locations
                LocationIDList.Add(ToInt(dr(0)))
            Next
        End If

        GroupPerm.Clear()
        AccessGroupIDList.Clear()
        Using ds As DataSet = m_db.ParameterizedQuery(IdListQuery("SELECT GroupID, CAST(IFNULL((SELECT BIT_OR(p.Permission) FROM permissions p WHERE p.PermID=mastergroups.Permissions AND p.ClassID IN ({0})),0) AS SIGNED) FROM mastergroups", User.UserClasses))
            If ds IsNot Nothing Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim mask As Long = Convert.ToInt64(dr(1))
                    If mask <> 0 OrElse SuperAdmin Then
                        GroupPerm(ToInt(dr(0))) = If(SuperAdmin, -1L, mask)
                        AccessGroupIDList.Add(ToInt(dr(0)))
                    End If
                Next
            End If
        End Using

        Dim parentIds As New List(Of String)
        Dim parentRows As DataRowCollection = QueryRows(IdListQuery("SELECT Parents FROM mastergroups WHERE GroupID IN ({0})", AccessGroupIDList))
        If parentRows IsNot Nothing Then
            For Each dr As DataRow In parentRows
                Dim p As String = If(IsDBNull(dr(0)), "", dr(0).ToString())
                For Each id As String In p.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                    If Not parentIds.Contains(id) Then parentIds.Add(id)
                Next
            Next
        End If
        _Parents = String.Concat(parentIds.Select(Function(id) id & ","))

        PluginPerm.Clear()
        If m_Repository IsNot Nothing Then
            Try
                For Each kv As KeyValuePair(Of Guid, Long) In m_Repository.GetPluginPermissions(User.UserClasses)
                    PluginPerm(kv.Key) = kv.Value
                Next
            Catch ex As Exception
                LogEvent("Unable to read the plugin permissions: " & ex.Message)
            End Try
        End If
    End Sub

    Private Shared Function BitSet(low As Long, high As Long, bit As Integer) As Boolean
        If bit < 0 Then Return False
        If bit < 64 Then Return (low And (1L << bit)) <> 0
        If bit < 128 Then Return (high And (1L << (bit - 64))) <> 0
        Return False
    End Function

    Private Shared Function MaskHas(mask As Long, bit As Integer) As Boolean
        If bit < 0 Then Return True
        Return bit < 64 AndAlso (mask And (1L << bit)) <> 0
    End Function

    ''' <summary>
    ''' A system-wide right of the user's classes (super admins have all).
    ''' </summary>
    Public Function SystemAccess(permission As Integer) As Boolean
        If SuperAdmin Then Return True
        Return BitSet(UserPermissionLow, UserPermissionHigh, permission)
    End Function

    ''' <summary>
    ''' A right on a client; without a right, whether the user may see the client at all.
    ''' </summary>
    Public Function ClientAccess(Optional permission As Integer = -1, Optional clientId As Integer = 0) As Boolean
        If SuperAdmin Then Return True
        If Not ClientPerm.ContainsKey(clientId) Then Return False
        Return MaskHas(CLng(ClientPerm(clientId)), permission)
    End Function

    ''' <summary>
    ''' A right on a computer; without a right, whether the user may see the computer at all.
    ''' </summary>
    Public Function ComputerAccess(Optional permission As Integer = -1, Optional computerId As Integer = 0) As Boolean
        If SuperAdmin Then Return True
        If Not ComputerPerm.ContainsKey(computerId) Then Return False
        Return MaskHas(CLng(ComputerPerm(computerId)), permission)
    End Function

    ''' <summary>
    ''' A right on a group; without a right, whether the user may see the group at all.
    ''' </summary>
    Public Function GroupAccess(Optional permission As Integer = -1, Optional groupId As Integer = 0) As Boolean
        If SuperAdmin Then Return True
        If Not GroupPerm.ContainsKey(groupId) Then Return False
        Return MaskHas(CLng(GroupPerm(groupId)), permission)
    End Function

    ''' <summary>
    ''' The groups the user may see, as a comma separated id list (plugin host).
    ''' </summary>
    Public Function GetAccessGroups() As String
        Return AccessGroups
    End Function

    ''' <summary>
    ''' The parent groups of the groups the user may see ("1,5," form, for FIND_IN_SET lists).
    ''' </summary>
    Public ReadOnly Property Parents As String

    ''' <summary>plugin guid -> rights mask of the user's classes (read 1, add 2, update 4, delete 8).</summary>
    Public ReadOnly Property PluginPerm As New Dictionary(Of Guid, Long)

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

    ''' <summary>Client ids the user may see, for SQL IN lists ("0" when none).</summary>
    Public ReadOnly Property ClientList As String
        Get
            Return If(ClientIDList.Count = 0, "0", String.Join(",", ClientIDList))
        End Get
    End Property

    Public ReadOnly Property ComputerList As String
        Get
            Return If(ComputerIDList.Count = 0, "0", String.Join(",", ComputerIDList))
        End Get
    End Property

    Public ReadOnly Property LocationList As String
        Get
            Return If(LocationIDList.Count = 0, "0", String.Join(",", LocationIDList))
        End Get
    End Property

    Public ReadOnly Property AccessGroups As String
        Get
            Return If(AccessGroupIDList.Count = 0, "0", String.Join(",", AccessGroupIDList))
        End Get
    End Property

    ''' <summary>
    ''' The user may save the shared status and navigation layouts (managers and super admins).
    ''' </summary>
    Public ReadOnly Property AllowSaveStatus As Boolean
        Get
            Return SuperAdmin OrElse User.Manager <> 0
        End Get
    End Property

    Public ReadOnly Property AllowSaveNav As Boolean
        Get
            Return SuperAdmin OrElse User.Manager <> 0
        End Get
    End Property
End Class
