Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports Microsoft.Win32

''' <summary>
''' The session's configuration (objConfig): the sign-in settings (server, user, database ...,
''' kept in the registry under SOFTWARE\EvvaLin\Client), the system tables loaded at sign-in
''' (config -> Main, properties -> Properties, controlcenterconfig -> Colors and the window
''' defaults), the user's window settings (Windows) and the branding. It is also the connection
''' settings every db is made from.
''' </summary>
Public Class clsConfig
    Implements IEvvaLinConnectionSettings

    Friend Const ClientKeyPath As String = "SOFTWARE\EvvaLin\Client"
    Private Const PasswordKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ''' <summary>
    ''' The session's tunnel manager (redirectors, tunnel-enabled computers), set in StartMe once
    ''' the back channels are up.
    ''' </summary>
    Public Property TunnelManager As RemoteConnections.Tunnels.Interfaces.ITunnelManager

#Region "Connection settings"
    Public Property ServerName As String = "localhost" Implements IEvvaLinConnectionSettings.ServerName
    Public Property Username As String = "" Implements IEvvaLinConnectionSettings.Username
    Public Property Password As String = "" Implements IEvvaLinConnectionSettings.Password
    Public Property Port As Integer = 3306 Implements IEvvaLinConnectionSettings.Port
    Public Property Database As String = "evvalin" Implements IEvvaLinConnectionSettings.Database
    Public Property Encrypt As Boolean Implements IEvvaLinConnectionSettings.Encrypt
    Public Property Compression As Boolean Implements IEvvaLinConnectionSettings.Compression
    Public Property SlowLink As Boolean Implements IEvvaLinConnectionSettings.SlowLink
    Public Property WebUsername As String = "" Implements IEvvaLinConnectionSettings.WebUsername
    Public Property WebPassword As String = "" Implements IEvvaLinConnectionSettings.WebPassword
    Public Property MaxPool As Integer = 5 Implements IEvvaLinConnectionSettings.MaxPool
    Public Property Pooling As Boolean = True Implements IEvvaLinConnectionSettings.Pooling
#End Region

#Region "Session settings"
    Public Property SavePassword As Boolean
    Public Property SaveLocalData As Boolean = True
    Public Property DefaultCultureCode As String = "en-US"
    Public Property CachePath As String = "%ALLUSERSPROFILE%"
    Public Property RouterIP As String = ""
    Public Property IP As String = ""
    Public Property UPNPPort As String = ""
    Public Property UPNPHost As String = ""
    Public Property Printer As String = ""
    Public Property HBForceFasTalk As Boolean
    Public Property IsLicensedForAppCare As Boolean
    Public Property globallyShowIds As Boolean
    Public Property Dev As Boolean

    ''' <summary>
    ''' config table (License, versions, ElnoLin, redirector ...), column name -> value.
    ''' </summary>
    Public Property Main As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' properties (lower-case names) and userproperties ("ltuser_" + lower-case name).
    ''' </summary>
    Public Property Properties As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Colours of the status displays (controlcenterconfig colour columns) as Color.
    ''' </summary>
    Public Property Colors As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' The user's window and viewer settings; defaults from controlcenterconfig, the user's own
    ''' values from the registry (and usersettings in the database).
    ''' </summary>
    Public Property Windows As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Branding by key (BrandingKeys and the picture/string enums): icons, images, strings.
    ''' </summary>
    Public Property Branding As New BrandingTable
    ''' <summary>
    ''' The Outlook settings row (configoutlook), by column position.
    ''' </summary>
    Public Property Outlook As New ArrayList
    Public Property FeatureFlags As New List(Of String)

    Private m_ExpandedNodes As New List(Of String)
#End Region

    Public Sub New()
        SetWindowDefaults()
        LoadLocal()
    End Sub

    ''' <summary>
    ''' True when this console runs on the server machine (a local database server).
    ''' </summary>
    Public ReadOnly Property Server As Boolean
        Get
            Dim s As String = ServerName.ToLower()
            Return s = "localhost" OrElse s = "127.0.0.1" OrElse s = Environment.MachineName.ToLower()
        End Get
    End Property

    Public ReadOnly Property WebServerAddress As String
        Get
            Dim redirector As String = CStr(Prop("LT_WEBSERVER", ""))
            If redirector <> "" Then Return redirector.TrimEnd("/"c)
            If ServerName.ToLower.StartsWith("http") Then Return ServerName.TrimEnd("/"c)
            Return "http://" & ServerName
        End Get
    End Property

    Public ReadOnly Property ConnectionString As String
        Get
            Dim builder As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder(String.Format("Data Source={0};Port={1};Database={2};Convert Zero Datetime=True;", ServerName, Port, Database))
            builder.UserID = If(Username, String.Empty)
            builder.Password = If(Password, String.Empty)
            Return builder.ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' Column list fragment for computer queries: ", &lt;expr&gt; AS FriendlyName".
    ''' </summary>
    Public ReadOnly Property ComputerFriendlyName As String
        Get
            If CBool(Prop("ShowComputerUserName", "False")) Then
                Return ",CONCAT(Computers.Name,' (',Computers.LastUserName,')') AS FriendlyName"
            End If
            Return ",Computers.Name AS FriendlyName"
        End Get
    End Property

    ''' <summary>
    ''' A system property (properties table, name case-insensitive) or a user property
    ''' ("ltuser_" prefix); defaultValue when it isn't set.
    ''' </summary>
    Public Function Prop(name As String, Optional defaultValue As Object = "") As Object
        If Properties IsNot Nothing AndAlso name IsNot Nothing AndAlso Properties.ContainsKey(name.ToLower()) Then
            Dim v As Object = Properties(name.ToLower())
            If v IsNot Nothing AndAlso Not IsDBNull(v) Then Return v
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Stores a system property in the properties table and in the loaded set.
    ''' </summary>
    Public Sub SaveProp(name As String, value As Object, Optional objdb As db = Nothing)
        Dim sValue As String = If(value Is Nothing, "", value.ToString())
        Properties(name.ToLower()) = sValue
        Dim target As db = If(objdb, objdbfrm)
        If target Is Nothing Then Return
        Dim q As New ParameterizedQuery With {
            .Query = "REPLACE INTO `properties` (`Name`,`Value`) VALUES (@name,@value);",
            .Parameters = {New QueryParameter("@name", name), New QueryParameter("@value", sValue)}
        }
        target.ParameterizedNonQuery(q)
    End Sub

    Public Function HasFeatureFlag(flag As String) As Boolean
        Return FeatureFlags.Contains(flag, StringComparer.OrdinalIgnoreCase) OrElse CBool(Prop("FeatureFlag_" & flag, "False"))
    End Function

#Region "Load and save"
    Private Sub SetWindowDefaults()
        For Each name As String In {"Navigation_Visible", "ShowToolTips", "ShowFastTalk", "AutoFastTalk", "OpenTicket", "SaveWarning", "AutoRefresh", "OfflineRefresh", "VNCAutoScale", "VNCShared", "VNCClipboard"}
            Windows(name) = True
        Next
        For Each name As String In {"SQLDebug", "LoadWord", "ShowPasswords", "DisableClients", "LegacyCategory", "VNCSwapmouse", "VNCNoToolBar", "VNCNoStatus", "WebConnect"}
            Windows(name) = False
        Next
        Windows("VNCColors") = 256
        Windows("VNCSpeed") = 0
        Windows("VNCQuality") = 6
        Windows("VNCCompression") = 6
        Windows("VNCOptions") = ""
        Windows("TVNCOptions") = ""
        Windows("EPanelSizes") = False
        Windows("EPanelHeaders") = False
        For Each name As String In {"Users", "Search", "Alerts", "Ticket", "Tickets", "RouterList", "Monitors", "Links", "Timesheet", "ScheduledScripts", "Quotes", "ProbeTemplates", "Parts", "HUD", "Computers", "TicketWizard", "Reports", "Locations", "History", "Contacts", "Agents", "AgentWizard"}
            Windows(name) = 0
        Next
    End Sub

    Private Shared Function ClientKey(writable As Boolean) As RegistryKey
        If writable Then Return Registry.CurrentUser.CreateSubKey(ClientKeyPath)
        Return Registry.CurrentUser.OpenSubKey(ClientKeyPath, False)
    End Function

    ''' <summary>
    ''' The last sign-in settings of this machine (server, user, database ...).
    ''' </summary>
    Private Sub LoadLocal()
        Try
            Using key As RegistryKey = ClientKey(False)
                If key Is Nothing Then Return
                ServerName = key.GetValue("dbServer", ServerName).ToString()
                Username = key.GetValue("dbUID", Username).ToString()
                If Username = "Default" Then Username = ""
                Database = key.GetValue("dbName", Database).ToString()
                Port = CInt(key.GetValue("dbPort", Port))
                SlowLink = CBool(key.GetValue("SlowLink", SlowLink))
                SavePassword = CBool(key.GetValue("SavePassword", SavePassword))
                DefaultCultureCode = key.GetValue("CultureCode", DefaultCultureCode).ToString()
                CachePath = key.GetValue("CachePath", CachePath).ToString()
                If SavePassword Then
                    Dim stored As String = key.GetValue("dbPWD", "").ToString()
                    If stored <> "" Then Password = New Global.EvvaLin.Security.EvvaLinSecurity(PasswordKey).Decrypt(stored)
                End If
            End Using
        Catch ex As Exception
            LogEvent("Load local config error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Points the session at the chosen server: the registry keeps it for the next start and the
    ''' web connection settings follow the server name.
    ''' </summary>
    Public Sub SetServer()
        ServerName = ServerName.Trim().TrimEnd("/"c)
        SaveLocal()
    End Sub

    Private Sub SaveLocal()
        If Not SaveLocalData Then Return
        Try
            Using key As RegistryKey = ClientKey(True)
                key.SetValue("dbServer", ServerName)
                key.SetValue("dbUID", Username)
                key.SetValue("dbName", Database)
                key.SetValue("dbPort", Port)
                key.SetValue("SlowLink", SlowLink.ToString())
                key.SetValue("SavePassword", SavePassword.ToString())
                key.SetValue("CultureCode", If(DefaultCultureCode, ""))
                key.SetValue("CachePath", CachePath)
                If SavePassword Then
                    key.SetValue("dbPWD", New Global.EvvaLin.Security.EvvaLinSecurity(PasswordKey).Encrypt(Password))
                Else
                    key.SetValue("dbPWD", "")
                End If
            End Using
        Catch ex As Exception
            LogEvent("Save local config error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the system configuration: config (Main), properties and userproperties (Properties),
    ''' controlcenterconfig (Colors and the window defaults) and the user's users_extend row.
    ''' With reload, only the tables are read again; the user's own window settings stay.
    ''' </summary>
    Public Sub LoadConfig(objdb As db, reload As Boolean)
        Dim ht As Hashtable = objdb.getRowSet("Select * from config Limit 1")
        If ht IsNot Nothing AndAlso ht.Count > 0 Then
            For Each k As String In ht.Keys
                Main(k) = ht(k)
            Next
        End If
        ' A database that has lt_scripts keeps each script packed there (clsCache reads the tree from it).
        g_UsingPackedScripts = objdb.GetValue("SHOW TABLES LIKE 'lt_scripts'", "") <> ""

        Dim props As Hashtable = objdb.GetRowsTable("SELECT LOWER(NAME),VALUE FROM Properties UNION Select Convert(Concat('ltuser_',LOWER(Name)) using utf8),VALUE From UserProperties")
        If props IsNot Nothing Then
            For Each k As String In props.Keys
                Properties(k) = props(k)
            Next
        End If

        Dim cc As Hashtable = objdb.getRowSet("Select * from ControlCenterConfig Limit 1")
        If cc IsNot Nothing AndAlso cc.Count > 0 Then
            For Each name As String In {"AgentFail", "AgentOK", "AgentWarning", "Alert1", "Alert2", "Alert3", "Alert4", "HighPriority", "NavOffline", "TechCenterWaste", "TechCenterWork", "TicketOld", "TicketUpdated", "TimerActive", "TicketOverDue", "MissingDrive", "DriveFree", "DriveUsed"}
                If cc.ContainsKey(name) AndAlso Not IsDBNull(cc(name)) Then
                    Dim argb As Integer
                    If Integer.TryParse(cc(name).ToString(), argb) Then Colors(name) = argb
                End If
            Next
            If Not Colors.ContainsKey("AlertWarning") AndAlso Colors.ContainsKey("Alert2") Then Colors("AlertWarning") = Colors("Alert2")
            If Not reload Then
                For Each name As String In {"ShowToolTips", "ShowFastTalk", "AutoFastTalk", "OpenTicket", "SaveWarning", "LoadWord", "ShowPasswords"}
                    If cc.ContainsKey(name) AndAlso Not IsDBNull(cc(name)) AndAlso Not m_UserWindows.Contains(name) Then
                        Windows(name) = CInt(cc(name)) <> 0
                    End If
                Next
            End If
            If cc.ContainsKey("ICON") AndAlso TypeOf cc("ICON") Is Byte() Then
                Try
                    Using ms As New IO.MemoryStream(DirectCast(cc("ICON"), Byte()))
                        Branding((BrandingKeys.Icon)) = New Icon(ms)
                    End Using
                Catch
                End Try
            End If
            If cc.ContainsKey("Title") AndAlso Not IsDBNull(cc("Title")) Then Branding((BrandingKeys.Title)) = cc("Title").ToString()
            If cc.ContainsKey("NoUpdate") AndAlso Not IsDBNull(cc("NoUpdate")) Then Branding((BrandingKeys.DisableAutoUpdate)) = CInt(cc("NoUpdate")) <> 0
        End If
        If Not Branding.ContainsKey(BrandingKeys.DisableAutoUpdate) Then Branding((BrandingKeys.DisableAutoUpdate)) = False

        Try
            Outlook = New ArrayList
            Using ds As DataSet = objdb.ExecuteDataTable("Select * From Configoutlook Limit 1", False)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Outlook.AddRange(ds.Tables(0).Rows(0).ItemArray)
                End If
            End Using
        Catch
        End Try

        If g_Permissions IsNot Nothing AndAlso g_Permissions.User IsNot Nothing Then
            Dim q As New ParameterizedQuery With {.Query = "Select NavigationMenu,Messages,StatusMSG from users_extend where UserID=@userid"}
            q.Parameters.Add(New QueryParameter("@userid", g_Permissions.User.UserID.ToString()))
            Using ds As DataSet = objdb.ParameterizedQuery(q)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each col As DataColumn In ds.Tables(0).Columns
                        Windows("users_extend." & col.ColumnName) = ds.Tables(0).Rows(0)(col)
                    Next
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Saves the sign-in settings (registry) and the user's window settings (registry and
    ''' usersettings).
    ''' </summary>
    Public Sub SaveConfig(objdb As db)
        SaveLocal()
        SaveWindowsToRegistry()
    End Sub

    Private m_UserWindows As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Private Sub SaveWindowsToRegistry()
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(ClientKeyPath & "\" & If(Username = "", "Default", Username) & "\Windows")
                For Each k As String In Windows.Keys
                    If k.StartsWith("users_extend.") OrElse Windows(k) Is Nothing Then Continue For
                    key.SetValue(k, Windows(k).ToString())
                Next
            End Using
        Catch ex As Exception
            LogEvent("Save window settings error: " & ex.Message)
        End Try
    End Sub

    Private Sub ReadWindowValue(name As String, value As String)
        m_UserWindows.Add(name)
        Dim b As Boolean
        Dim i As Integer
        If Boolean.TryParse(value, b) Then
            Windows(name) = b
        ElseIf Integer.TryParse(value, i) Then
            Windows(name) = i
        Else
            Windows(name) = value
        End If
    End Sub

    ''' <summary>
    ''' The user's window settings: first this machine's registry, then the user's rows in
    ''' usersettings (which follow the user from machine to machine) win.
    ''' </summary>
    Public Sub LoadRegistryfromDB(objdb As db)
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(ClientKeyPath & "\" & If(Username = "", "Default", Username) & "\Windows", False)
                If key IsNot Nothing Then
                    For Each name As String In key.GetValueNames()
                        ReadWindowValue(name, key.GetValue(name, "").ToString())
                    Next
                End If
            End Using
        Catch ex As Exception
            LogEvent("Load window settings error: " & ex.Message)
        End Try
        If g_Permissions Is Nothing OrElse g_Permissions.User Is Nothing Then Return
        Dim q As New ParameterizedQuery With {
            .Query = "SELECT SUBSTRING(`Name`,9),`Value` FROM `usersettings` WHERE `UserID`=@userid AND `Name` LIKE 'Windows.%';",
            .Parameters = {New QueryParameter("@userid", g_Permissions.User.UserID.ToString())}
        }
        Using ds As DataSet = objdb.ParameterizedQuery(q, False)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim name As String = dr(0).ToString()
                    If TypeOf Windows(name) Is Boolean Then
                        ReadWindowValue(name, (CInt(dr(1)) <> 0).ToString())
                    Else
                        ReadWindowValue(name, dr(1).ToString())
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Stores the user's numeric and yes/no window settings in usersettings ("Windows." + name).
    ''' </summary>
    Public Sub SaveRegistryToDB(objdb As db)
        If g_Permissions Is Nothing OrElse g_Permissions.User Is Nothing Then Return
        For Each k As String In Windows.Keys
            Dim v As Object = Windows(k)
            Dim n As Integer
            If TypeOf v Is Boolean Then
                n = If(CBool(v), 1, 0)
            ElseIf v Is Nothing OrElse Not Integer.TryParse(v.ToString(), n) Then
                Continue For
            End If
            Dim q As New ParameterizedQuery With {
                .Query = "REPLACE INTO `usersettings` (`UserID`,`Name`,`Value`) VALUES (@userid,@name,@value);",
                .Parameters = {New QueryParameter("@userid", g_Permissions.User.UserID.ToString()),
                               New QueryParameter("@name", "Windows." & k),
                               New QueryParameter("@value", n.ToString())}
            }
            objdb.ParameterizedNonQuery(q, False)
        Next
    End Sub
#End Region

#Region "Tree state"
    ''' <summary>
    ''' Remembers which nodes of a tree are expanded (by full path).
    ''' </summary>
    Public Sub setExpandedNodes(tree As TreeView)
        m_ExpandedNodes.Clear()
        For Each n As TreeNode In tree.Nodes
            CollectExpanded(n)
        Next
    End Sub

    Private Sub CollectExpanded(node As TreeNode)
        If node.IsExpanded Then m_ExpandedNodes.Add(node.FullPath)
        For Each child As TreeNode In node.Nodes
            CollectExpanded(child)
        Next
    End Sub

    Public Sub setExpandedNode(node As TreeNode)
        If node Is Nothing Then Return
        If node.IsExpanded Then
            If Not m_ExpandedNodes.Contains(node.FullPath) Then m_ExpandedNodes.Add(node.FullPath)
        Else
            m_ExpandedNodes.Remove(node.FullPath)
        End If
    End Sub

    ''' <summary>
    ''' Expands again the nodes remembered by setExpandedNodes.
    ''' </summary>
    Public Sub getExpandedNodes(tree As TreeView)
        For Each n As TreeNode In tree.Nodes
            ExpandRemembered(n)
        Next
    End Sub

    Private Sub ExpandRemembered(node As TreeNode)
        If m_ExpandedNodes.Contains(node.FullPath) Then node.Expand()
        For Each child As TreeNode In node.Nodes
            ExpandRemembered(child)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Viewer arguments from the user's VNC settings, kept in Windows("VNCOptions"), which the
    ''' VNC viewers are started with.
    ''' </summary>
    Public Function buildVNCargs() As String
        Dim args As New Text.StringBuilder
        If CInt(Windows("VNCColors")) <= 8 Then args.Append(" -8bit")
        If CBool(Windows("VNCShared")) Then args.Append(" -shared") Else args.Append(" -noshared")
        If CBool(Windows("VNCSwapmouse")) Then args.Append(" -swapmouse")
        If CBool(Windows("VNCAutoScale")) Then args.Append(" -autoscaling")
        If Not CBool(Windows("VNCClipboard")) Then args.Append(" -disableclipboard")
        If CBool(Windows("VNCNoToolBar")) Then args.Append(" -notoolbar")
        If CBool(Windows("VNCNoStatus")) Then args.Append(" -nostatus")
        args.Append(" -quality=" & CInt(Windows("VNCQuality")).ToString())
        args.Append(" -compresslevel=" & CInt(Windows("VNCCompression")).ToString())
        Windows("VNCOptions") = args.ToString().Trim()
        Return args.ToString()
    End Function
End Class

''' <summary>
''' Keys of clsConfig.Branding (the numbers the forms read: 2 the window title, 3 the startup
''' note, 4 the icon, 7 the tips file, 8 no auto update, 12 the Control Center logo).
''' </summary>
Public Enum BrandingKeys
    Title = 2
    Icon = 4
    DisableAutoUpdate = 8
End Enum

''' <summary>
''' Branding items by key. Callers index it both by BrandingKeys and the other branding enums and
''' by plain numbers, so every key is taken by its numeric value.
''' </summary>
Public Class BrandingTable
    Private ReadOnly m_Items As New Hashtable

    Private Shared Function NormalizeKey(key As Object) As Object
        If key IsNot Nothing AndAlso (TypeOf key Is [Enum] OrElse IsNumeric(key)) Then Return CInt(key)
        Return key
    End Function

    Default Public Property Item(key As Object) As Object
        Get
            Return m_Items(NormalizeKey(key))
        End Get
        Set(value As Object)
            m_Items(NormalizeKey(key)) = value
        End Set
    End Property

    Public Function ContainsKey(key As Object) As Boolean
        Return m_Items.ContainsKey(NormalizeKey(key))
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return m_Items.Count
        End Get
    End Property
End Class
