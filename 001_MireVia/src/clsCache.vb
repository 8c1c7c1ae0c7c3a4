' Keeps a per-user, in-memory copy of lookup data read from the database and saves most of its
' DataSets as XML files between sessions. The data covers commands, scripts, users, groups,
' clients, locations, computers, functions and more. LoadCache fills the DataSets from disk.
' ReloadCache then compares each section's date in CurrentCacheDates with the database's
' CacheControl row and requeries only sections that are missing or older. SaveCache writes the
' DataSets back and needs a completed ReloadCache first. The Build*Lists methods turn DataSets
' into hashtables and Name-null-ID lists, while GetComputerData, SetComputersData and GetCacheData
' cache per-ID computer, device and contact state with a one-hour expiry.
Imports System.IO
Imports EvvaLinCommon
Imports MireVia.EvvaLinConnection

''' --------------------------------------------------------------------------------
''' <summary>
''' Caching element used to store SQL Queries and deliver data
''' </summary>
''' -----------------------------------------------------------------------------
Public Class clsCache

    Friend Computers As Hashtable 'Table of computer names
    ''' <summary>
    ''' Holds, per computer ID, when SetComputersData last stored a full row for it. GetComputerData
    ''' rereads any computer whose entry is more than an hour old, and IsProbePC sets an entry to
    ''' Date.MinValue to force that reread.
    ''' </summary>
    Friend ComputerCacheTime As New Dictionary(Of Integer, DateTime) 'Cache Time of each computer
    Friend ComputersList As ArrayList 'List of Computer Names
    Friend Commands As Hashtable ' Table of Commands, to speed up loading of Command Names.
    Friend Clients As Hashtable 'Stores the list of currently loaded clients
    Friend ClientList As ArrayList 'The list of currently loaded clients for use in the Computer management tab (ComboBoxes)
    Friend Locations As Hashtable 'Stores the list of currently loaded locations
    Friend LocationsList As ArrayList 'The list of currently loaded location for use in the Computer management tab (ComboBoxes)
    Friend Functions As Hashtable 'Stores the list of functions with the name and description
    Friend FunctionsIF As ArrayList 'Stores the list of functions for use in lists (combos, lists etc)(IF)
    Friend FunctionsTHEN As ArrayList 'Stores the list of functions for use on Computers (THEN)
    ''' <summary>
    ''' Raw flags column per computer ID as last read by SetComputersData. GetComputerData does not
    ''' read this table; it rebuilds flag values from the membership lists instead.
    ''' </summary>
    Friend ComputersStatusFlags As New Dictionary(Of Integer, Integer) 'Stores the computers flags
    Friend LocationClientID As Hashtable 'Stores the location ID and its associated client ID
    Friend ComputerClientID As Hashtable 'Stores the Computer ID and its Associated Client ID
    Friend ComputerLocationID As Hashtable 'Stores the Computer ID and its Associated Location ID
    Friend ComputerFlags As Hashtable 'Contains ComputerID & flags that determine if the computer is online or not
    Friend Groups As Hashtable 'Stores the Groups from cache to prevent database reloading every group time.
    Friend Users As Hashtable 'Stores the User Information to prevent extra SQL Statements
    Friend Userslist As ArrayList 'Stores a list of all users for the list boxes.
    Friend GroupList As ArrayList 'stores a list of all groups
    Friend Contacts As SortedList 'Stores the Contact Names
    Friend ContactsList As ArrayList 'Stores a list for contacts
    Friend RedirectedApps As Hashtable 'Stores the currently Redirected Applications, Open, Peer, etc
    Friend AvailableApps As Hashtable 'Stores the currently available applications from the database
    Friend AppNames As Hashtable 'Stores the application name to try to speed up loading and to reduce database load.
    Friend RunningTray As ArrayList 'Stores the CIDs of Computers that are not idle based on the last heartbeet command
    Friend OfflinePCs As ArrayList 'Stores the CIDs of Computers that have not Sent a Heartbeet in the last 4 days
    Friend EDFComputers As ArrayList 'Needed to store a list of variables that require Computers.
    Friend LatePCs As ArrayList 'Stores the CIDs of Computers that haven't updated in the last 10 minutes
    Friend ProbePCs As ArrayList 'Stores the CIDs of all computers that are configured as probes
    Friend MasterPCs As ArrayList 'Stores the CIDs of all computers that are configured as masters
    Friend IdlePCs As ArrayList 'Stores the CIDs of all computers that have been idle for greater then 5 minuites
    Friend TunnelActivePCs As ArrayList 'Stores the CIDs of Computers that have active tunnels
    Friend Servers As ArrayList
    Friend Unix As ArrayList
    Friend MACs As ArrayList
    Friend Posix As ArrayList
    Friend Mobiles As ArrayList
    Friend AlertPC As ArrayList
    Friend TreeTips As Hashtable
    Friend VirusScanners As Hashtable
    Friend Scripts As Hashtable
    Friend Searches As Hashtable
    Friend SearchesNetDevices As Hashtable
    Friend SearchesContacts As Hashtable
    Friend Scriptslist As ArrayList
    Friend ClientScriptslist As ArrayList
    Friend SearchList As ArrayList 'list of all search names
    Friend SearchListNetDevices As ArrayList
    Friend SearchListContacts As ArrayList
    Friend SearchListMobileDevices As ArrayList
    Friend AppsScriptslist As ArrayList
    Friend GroupsAlertsScriptslist As ArrayList
    Friend SoftScriptslist As ArrayList
    Friend GroupShortcut As Hashtable
    Friend SavedNodes As Hashtable 'Contains the SQL Results from a node query (see nodeclick)
    Friend EDFVarList As ArrayList 'Needed to store a list of the various variables from EDF
    Friend EDFList As ArrayList 'Needed for EDF
    Friend DefaultRedirectors As Hashtable
    Friend AlertNames As Hashtable
    Friend Templatelist As ArrayList
    Friend TimeCategorylist As ArrayList
    Friend TicketPrioritylist As ArrayList
    Friend TicketDataTypes As Hashtable
    Friend InfoCategorylist As ArrayList
    Friend TicketCategorylist As ArrayList
    Friend AlertTemplatelist As ArrayList
    Friend MaintWindowslist As ArrayList
    'holds the verion number of the database cache date and current cache date
    Friend CurrentCacheDates As DataSet
    ''' <summary>
    ''' Freshly read CacheControl row joined with the user's Last_Date. ReloadCache compares it
    ''' column by column with CurrentCacheDates and, at the end, adopts it as CurrentCacheDates.
    ''' </summary>
    Friend DatabaseCacheDates As DataSet
    'Holds the result sets from sql, from the last query
    Friend RSCustomCommands As DataSet
    Friend RSRemoteCommands As DataSet
    Friend RSCustomMenus As DataSet
    Friend RSScriptFolders As DataSet
    Friend RSScriptsEdit As DataSet
    Friend RSScripts As DataSet
    Friend RSAllScripts As DataSet
    Friend RSHuds As DataSet
    Friend RSSearches As DataSet
    Friend RSGroups As DataSet
    Friend RSLinks As DataSet
    Friend RSSchedule As DataSet
    Friend RSTemplates As DataSet
    Friend RSUserFolders As DataSet
    Friend RSUsers As DataSet
    Friend RSCCConfig As DataSet
    Friend RSOConfig As DataSet
    Friend RSApps As DataSet
    Friend RSDataViews As DataSet
    Friend RSDataViewFolders As DataSet
    Friend RSReports As DataSet
    Friend RSReportFolders As DataSet
    Friend RSClients As DataSet
    Friend RSLocations As DataSet
    Friend RSContacts As DataSet
    Friend RSComputers As DataSet
    Friend RSFunctions As DataSet
    Friend RSMaintenanceWindows As DataSet
    Friend RSAlertTemplates As DataSet
    Friend RSGroupMembers As DataSet
    Friend RSNetworkDevices As DataSet
    ''' <summary>
    ''' Columns GetNetDeviceData asks GetCacheData to select from networkdevices. GetNetDeviceIcon
    ''' later reads deviceType and internalFlags from these rows, so both must stay in this list.
    ''' </summary>
    Friend netDeviceFields() As String = {"deviceid", "locationId", "Name", "IPAddress", "deviceType", "description", "netbios", "mac", "uptime", "lastcontact", "status", "internalflags"}
    ''' <summary>
    ''' Columns GetContactData selects from contacts. BuildContactsLists afterwards reads ContactID,
    ''' FirstName, LastName and ClientID from the same rows by name.
    ''' </summary>
    Friend contactFields() As String = {"contactid", "firstName", "lastName", "clientId"}
    ''' <summary>
    ''' Name-null-FunctionID entries for FunctionType 2 functions, split by FunctionFlag bit in
    ''' BuildFunctionLists. The IF lists below hold the FunctionType 1 counterparts.
    ''' </summary>
    Friend RSFunctionsGlobal As ArrayList
    Friend RSFunctionsComputer As ArrayList
    Friend RSFunctionsNetwork As ArrayList
    Friend RSFunctionsMobile As ArrayList
    Friend RSFunctionsContact As ArrayList
    Friend RSFunctionsIFGlobal As ArrayList
    Friend RSFunctionsIFComputer As ArrayList
    Friend RSFunctionsIFNetwork As ArrayList
    Friend RSFunctionsIFMobile As ArrayList
    Friend RSFunctionsIFContact As ArrayList
    Friend RSRouter As DataSet
    Friend RSTicketStatus As DataSet
    Friend RSReportCategory As DataSet
    Friend RSEDF As DataSet
    Friend RSUserClasses As DataSet
    ''' <summary>
    ''' Time of the last CalcTimeOffset call. ReloadCache repeats that call only when this value is
    ''' more than five minutes old.
    ''' </summary>
    Private LastTimeCheck As DateTime
    'Seperate variables for Reloading cache components that are vital in change capture (specifically the treeview)
    ''' <summary>
    ''' The user's preference that a computer opens in a window of its own (no context switching).
    ''' </summary>
    Public DisableComputerContextSwitching As Boolean
    ''' <summary>
    ''' Raised with True when a reload of the cache starts and with False when it has ended.
    ''' </summary>
    Public Event ReloadingCache(starting As Boolean)
    ''' <summary>
    ''' ReloadCache sets each Reload flag to True when its section was requeried or cleared, and the
    ''' constructor sets them all to True. Code that builds UI from a section can use its flag to
    ''' know it must rebuild; nothing in this class sets a flag back to False.
    ''' </summary>
    Public ReloadHuds As Boolean
    Public ReloadCMenus As Boolean
    Public ReloadCCommands As Boolean
    Public ReloadApps As Boolean
    Public ReloadUsers As Boolean
    Public ReloadSchedule As Boolean
    Public ReloadTemplate As Boolean
    Public ReloadDataviews As Boolean
    Public ReloadReport As Boolean
    Public ReloadLinks As Boolean
    Public ReloadScripts As Boolean
    Public ReloadSearches As Boolean
    Public ReloadCLC As Boolean
    Public ReloadGroups As Boolean
    Private NewLine As String = Environment.NewLine

#Region "Methods"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="clsCache"/> class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New()

        ' Every collection is created empty so the Build methods and SetComputersData can Clear
        ' and Add without null checks. The RS DataSets are left Nothing, which ReloadCache treats
        ' as not cached.
        Computers = New Hashtable
        ComputersList = New ArrayList
        Templatelist = New ArrayList
        Commands = New Hashtable
        Functions = New Hashtable
        FunctionsIF = New ArrayList
        FunctionsTHEN = New ArrayList
        Clients = New Hashtable
        ClientList = New ArrayList
        Locations = New Hashtable
        LocationsList = New ArrayList
        Groups = New Hashtable
        GroupList = New ArrayList
        LocationClientID = New Hashtable
        ComputerClientID = New Hashtable
        ComputerLocationID = New Hashtable
        AvailableApps = New Hashtable
        RedirectedApps = New Hashtable
        Contacts = New SortedList
        RunningTray = New ArrayList
        EDFVarList = New ArrayList
        EDFList = New ArrayList
        MACs = New ArrayList
        Posix = New ArrayList
        Mobiles = New ArrayList
        Unix = New ArrayList
        OfflinePCs = New ArrayList
        LatePCs = New ArrayList
        Servers = New ArrayList
        AppNames = New Hashtable
        ProbePCs = New ArrayList
        AlertPC = New ArrayList
        MasterPCs = New ArrayList
        TreeTips = New Hashtable
        VirusScanners = New Hashtable
        Users = New Hashtable
        Scripts = New Hashtable
        Searches = New Hashtable
        SearchesNetDevices = New Hashtable
        SearchesContacts = New Hashtable
        GroupShortcut = New Hashtable
        SavedNodes = New Hashtable
        AlertNames = New Hashtable
        Scriptslist = New ArrayList
        SearchList = New ArrayList
        SearchListNetDevices = New ArrayList
        SearchListContacts = New ArrayList
        SearchListMobileDevices = New ArrayList
        AppsScriptslist = New ArrayList
        GroupsAlertsScriptslist = New ArrayList
        SoftScriptslist = New ArrayList
        Userslist = New ArrayList
        Templatelist = New ArrayList
        TimeCategorylist = New ArrayList
        TicketPrioritylist = New ArrayList
        ContactsList = New ArrayList
        TicketDataTypes = New Hashtable
        InfoCategorylist = New ArrayList
        TicketCategorylist = New ArrayList
        EDFComputers = New ArrayList
        ' Until LoadCache reads a dates file, no cache dates exist, so every section is fetched
        ' from the database by the first ReloadCache.
        CurrentCacheDates = Nothing
        ' Set one hour in the past so the first ReloadCache passes its five-minute test and
        ' computes the time offset.
        LastTimeCheck = Now.AddHours(-1)
        ' All reload flags start as True so that the first consumer of each section builds it,
        ' whatever the first reload fetched.
        ReloadHuds = True
        ReloadCMenus = True
        ReloadCCommands = True
        ReloadApps = True
        ReloadUsers = True
        ReloadSchedule = True
        ReloadTemplate = True
        ReloadDataviews = True
        ReloadReport = True
        ReloadLinks = True
        ReloadScripts = True
        ReloadSearches = True
        ReloadCLC = True
        ReloadGroups = True
        AlertTemplatelist = New ArrayList
        MaintWindowslist = New ArrayList
        DefaultRedirectors = New Hashtable
        IdlePCs = New ArrayList
        TunnelActivePCs = New ArrayList
        RSRouter = Nothing

        ' BuildFunctionLists clears these ten lists rather than recreating them, so they must
        ' already exist before it first runs.
        RSFunctionsGlobal = New ArrayList
        RSFunctionsComputer = New ArrayList
        RSFunctionsNetwork = New ArrayList
        RSFunctionsMobile = New ArrayList
        RSFunctionsContact = New ArrayList
        RSFunctionsIFGlobal = New ArrayList
        RSFunctionsIFComputer = New ArrayList
        RSFunctionsIFNetwork = New ArrayList
        RSFunctionsIFMobile = New ArrayList
        RSFunctionsIFContact = New ArrayList
    End Sub

    ''' <summary>
    ''' Restores the cache from the XML files that SaveCache wrote for the current server and user.
    ''' Each missing or unreadable file leaves its DataSet as Nothing, so the next ReloadCache
    ''' fetches that section. Each derived list is rebuilt right after its source DataSet is read,
    ''' which is why the Build calls are interleaved with the loads.
    ''' </summary>
    Friend Sub LoadCache(ByRef objdb As db)
        Dim CachePath As String = Environment.ExpandEnvironmentVariables(objConfig.CachePath & "\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & g_Permissions.User.UserID & "\")

        ' The dates are loaded first so ReloadCache has something to compare against. SaveCache
        ' wrote ten of these columns one day earlier than their real values.
        CurrentCacheDates = LoadCacheFile(CachePath & "CurrentCacheDates.xml")
        RSCustomCommands = LoadCacheFile(CachePath & "CustomCommands.xml")

        RSRemoteCommands = LoadCacheFile(CachePath & "RSRemoteCommands.xml")
        ' The command security object is rebuilt here, and ReloadCache rebuilds it again whenever
        ' the remote command list changes.
        g_CommandSec = New clsCommandSecurity(objdb)

        RSCustomMenus = LoadCacheFile(CachePath & "RSCustomMenus.xml")
        RSScriptFolders = LoadCacheFile(CachePath & "RSScriptFolders.xml")
        RSAllScripts = LoadCacheFile(CachePath & "RSAllScripts.xml")
        ' Needs g_Permissions to be set already, because it prunes the script copies by the user's
        ' classes.
        BuildScriptsLists(objdb)
        RSHuds = LoadCacheFile(CachePath & "RSHuds.xml")
        RSSearches = LoadCacheFile(CachePath & "RSSearches.xml")
        RSGroups = LoadCacheFile(CachePath & "RSGroups.xml")
        RSLinks = LoadCacheFile(CachePath & "RSLinks.xml")

        RSSchedule = LoadCacheFile(CachePath & "RSSchedule.xml")
        RSTemplates = LoadCacheFile(CachePath & "RSTemplates.xml")
        BuildTemplateLists()
        RSUserFolders = LoadCacheFile(CachePath & "RSUserFolders.xml")
        RSUsers = LoadCacheFile(CachePath & "RSUsers.xml")
        BuildUsersLists()
        RSCCConfig = LoadCacheFile(CachePath & "RSCCConfig.xml")
        RSOConfig = LoadCacheFile(CachePath & "RSOConfig.xml")
        RSApps = LoadCacheFile(CachePath & "RSApps.xml")
        BuildAppsLists()
        RSDataViews = LoadCacheFile(CachePath & "RSDataViews.xml")
        RSDataViewFolders = LoadCacheFile(CachePath & "RSDataViewFolders.xml")
        RSReports = LoadCacheFile(CachePath & "RSReports.xml")
        RSReportFolders = LoadCacheFile(CachePath & "RSReportFolders.xml")
        RSClients = LoadCacheFile(CachePath & "RSClients.xml")
        RSLocations = LoadCacheFile(CachePath & "RSLocations.xml")
        RSContacts = LoadCacheFile(CachePath & "RSContacts.xml")
        BuildContactsLists()
        RSFunctions = LoadCacheFile(CachePath & "RSFunctions.xml")
        BuildFunctionLists()
    End Sub

    ''' <summary>
    ''' Replaces FileName with DS serialized as XML, including its schema. A Nothing DS only deletes
    ''' the old file, which later reads back as Nothing and makes that section reload. On any error
    ''' the message is logged and the partly written file is deleted, so it is not read next time.
    ''' </summary>
    Private Sub WriteCacheFile(ByVal DS As DataSet, ByVal FileName As String)
        Try
            If File.Exists(FileName) Then
                'Currently deleting old cache files and rewriting their data. This could be better suited
                File.Delete(FileName)
            End If

            If DS Is Nothing Then
                Return
            End If

            DS.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogEvent("Write Cache File Error: " & ex.Message)
            If File.Exists(FileName) Then
                File.Delete(FileName)
            End If
        End Try
    End Sub 'WriteCacheFile

    ''' <summary>
    ''' Returns the DataSet stored in FileName, or Nothing when the file does not exist or cannot be
    ''' read. Read errors are logged, not raised, so a bad file only causes that section to be
    ''' fetched again by ReloadCache.
    ''' </summary>
    Private Function LoadCacheFile(ByVal FileName As String) As DataSet

        Try
            If File.Exists(FileName) Then
                Dim ds As DataSet = New DataSet

                ' ReadSchema uses the schema that WriteCacheFile embedded, so columns come back
                ' with their original types rather than as text.
                ds.ReadXml(FileName, XmlReadMode.ReadSchema)
                Return (ds)
            End If
        Catch ex As Exception
            LogEvent("Read Cache File Error: " & ex.Message)
        End Try

        Return (Nothing)
    End Function 'LoadCacheFile

    ''' <summary>
    ''' Writes the cached DataSets to the same per-server, per-user folder LoadCache reads, creating
    ''' the folder when needed. CurrentCacheDates must already hold a row, as set by ReloadCache,
    ''' because its first row is indexed without a check.
    ''' </summary>
    Friend Sub SaveCache()
        'Save off the currently loaded cache information.

        Dim CachePath As String = Environment.ExpandEnvironmentVariables(objConfig.CachePath & "\EvvaLin Client\Cache\" & objConfig.ServerName.ToLower.Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "") & "\" & g_Permissions.User.UserID & "\")

        If Not Directory.Exists(CachePath) Then
            Directory.CreateDirectory(CachePath)
        End If

        'Save off a copy of the cache info minus 1 day.
        CurrentCacheDates.Tables(0).Rows(0).Item("AuditActions") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("AuditActions")).AddDays(-1)
        ' Most of these dates gate sections whose data is kept only in memory: auditing, time and
        ' ticket categories, ticket data, redirectors, virus scanners, properties with the EDF
        ' lists, and config. Writing the dates a day early makes the next session's ReloadCache
        ' see the database as newer and requery those sections. The change is made on the live
        ' object, so a later ReloadCache in this session requeries them as well.
        CurrentCacheDates.Tables(0).Rows(0).Item("TimeCategory") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TimeCategory")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("TicketData") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TicketData")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("TicketCategory") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TicketCategory")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("Redirectors") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Redirectors")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("VirusScanners") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("VirusScanners")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("Properties") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Properties")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("Config") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Config")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("Regions") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Regions")).AddDays(-1)
        CurrentCacheDates.Tables(0).Rows(0).Item("Agents") = CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Agents")).AddDays(-1)

        WriteCacheFile(CurrentCacheDates, CachePath & "CurrentCacheDates.xml")
        WriteCacheFile(RSCustomCommands, CachePath & "CustomCommands.xml")
        WriteCacheFile(RSRemoteCommands, CachePath & "RSRemoteCommands.xml")
        WriteCacheFile(RSCustomMenus, CachePath & "RSCustomMenus.xml")
        WriteCacheFile(RSScriptFolders, CachePath & "RSScriptFolders.xml")
        WriteCacheFile(RSAllScripts, CachePath & "RSAllScripts.xml")
        WriteCacheFile(RSHuds, CachePath & "RSHuds.xml")
        WriteCacheFile(RSSearches, CachePath & "RSSearches.xml")
        WriteCacheFile(RSGroups, CachePath & "RSGroups.xml")
        WriteCacheFile(RSLinks, CachePath & "RSLinks.xml")
        WriteCacheFile(RSSchedule, CachePath & "RSSchedule.xml")
        WriteCacheFile(RSTemplates, CachePath & "RSTemplates.xml")
        WriteCacheFile(RSUserFolders, CachePath & "RSUserFolders.xml")
        WriteCacheFile(RSUsers, CachePath & "RSUsers.xml")
        WriteCacheFile(RSCCConfig, CachePath & "RSCCConfig.xml")
        WriteCacheFile(RSOConfig, CachePath & "RSOConfig.xml")
        WriteCacheFile(RSApps, CachePath & "RSApps.xml")
        WriteCacheFile(RSDataViews, CachePath & "RSDataViews.xml")
        WriteCacheFile(RSDataViewFolders, CachePath & "RSDataViewFolders.xml")
        WriteCacheFile(RSReports, CachePath & "RSReports.xml")
        WriteCacheFile(RSReportFolders, CachePath & "RSReportFolders.xml")
        WriteCacheFile(RSClients, CachePath & "RSClients.xml")
        WriteCacheFile(RSLocations, CachePath & "RSLocations.xml")
        WriteCacheFile(RSContacts, CachePath & "RSContacts.xml")
        WriteCacheFile(RSFunctions, CachePath & "RSFunctions.xml")
        WriteCacheFile(RSNetworkDevices, CachePath & "RSNetworkDevices.xml")
    End Sub 'SaveCache

    ''' <summary>
    ''' Brings every cached section up to date with the database. Each block requeries only when its
    ''' DataSet or CurrentCacheDates is missing, or when its date in CurrentCacheDates is older than
    ''' the one in CacheControl, and then sets the matching Reload flag. Sections gated by a
    ''' permission are cleared instead when the user lacks it. At the end the database dates become
    ''' the current ones, so the next call skips unchanged sections. An exception midway skips the
    ''' closing event and status reset, which RemoveReloadCacheOverlay performs separately.
    ''' </summary>
    Friend Sub ReloadCache(ByRef objdb As db)
        RaiseEvent ReloadingCache(True)
        ' Check to make sure that CacheControl has at least 1 value.  There are instances where a partial 
        ' (or failed) upgrade drops data from the table.  If the information isn't present, generate it.
        Try
            SetStatus("Loading Cache Control")
            ' The cross join with Users adds the signed-in user's Last_Date column. The result has
            ' exactly one row only when CacheControl holds one row and the user exists.
            DatabaseCacheDates = objdb.ExecuteDataTable("SELECT CacheControl.*,Users.Last_Date FROM CacheControl,Users WHERE userid=" & g_Permissions.User.UserID)
            ' Zero rows and several rows both count as damaged. The table is emptied and one row
            ' with every date set to the current time is inserted; that is newer than any cached
            ' date, so every section reloads.
            If (DatabaseCacheDates Is Nothing) OrElse (DatabaseCacheDates.Tables.Count = 0) OrElse (DatabaseCacheDates.Tables(0).Rows.Count <> 1) Then
                objdb.Execute("DELETE From CACHECONTROL;")
                objdb.Execute("INSERT IGNORE INTO `cachecontrol` VALUES (1, Now(), Now(), Now(), Now(), Now(), Now(), Now(), Now(),Now(), Now(), Now(),Now(), Now(), Now(), Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now());")
                DatabaseCacheDates = objdb.ExecuteDataTable("SELECT CacheControl.*,Users.Last_Date FROM CacheControl,Users WHERE userid=" & g_Permissions.User.UserID)
            End If
        Catch ex As Exception
            ' If reading or repairing fails, the table is rebuilt the same way, but the final read
            ' joins the Users row with userid 1 instead of the current user.
            objdb.Execute("DELETE From CACHECONTROL;")
            objdb.Execute("INSERT IGNORE INTO `cachecontrol` VALUES (1, Now(), Now(), Now(), Now(), Now(), Now(), Now(), Now(),Now(), Now(), Now(),Now(), Now(), Now(), Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(), Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now(),Now());")
            DatabaseCacheDates = objdb.ExecuteDataTable("SELECT CacheControl.*,Users.Last_Date FROM CacheControl,Users WHERE userid=1")
        End Try

        Dim rsL As DataSet

        ' The time offset is recomputed at most once every five minutes. Because the constructor
        ' starts the value an hour back, the first reload always recomputes it.
        If LastTimeCheck < (Now.AddMinutes(-5)) Then
            SetStatus("Loading Time Offsets")
            LastTimeCheck = Now
            CalcTimeOffset(objdb) 'Get the current timeoffset for the client and db
        End If

        Dim updatePermissions As Boolean = False

        'Get the Custom Commands from the database
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditCommands) Then
            ' Custom commands are cached only for users who may edit commands. A change sets
            ' updatePermissions so the command name table is rebuilt below, and both the custom
            ' command UI and the custom menu UI are flagged for rebuild.
            If (CurrentCacheDates Is Nothing) OrElse (RSCustomCommands Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("CCommands")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("CCommands"))) Then
                SetStatus("Loading Custom Commands")
                RSCustomCommands = objdb.ExecuteDataTable("Select Name,ID,Local From CustomCommands Where ID > 500 Order by Name;")
                updatePermissions = True
                ReloadCCommands = True
                ReloadCMenus = True
            End If
        Else
            ' Without the permission the data is dropped, and SaveCache then deletes its file
            ' instead of writing it.
            ReloadCCommands = True
            RSCustomCommands = Nothing
        End If

        ' A missing g_CommandSec also forces this block, because the security object is rebuilt
        ' together with the remote command list.
        If (CurrentCacheDates Is Nothing) OrElse (g_CommandSec Is Nothing) OrElse (RSRemoteCommands Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("RemoteCommands")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("RemoteCommands"))) Then
            SetStatus("Loading Remote Commands")
            RSRemoteCommands = objdb.ExecuteDataTable("select ID,Name from remotecommands ORDER BY ID")
            g_CommandSec = New clsCommandSecurity(objdb)
            updatePermissions = True
        End If

        ' Commands is rebuilt from RSRemoteCommands and RSCustomCommands whenever either was
        ' requeried or the table is empty. The empty case happens after a fresh start, when both
        ' came from files.
        If updatePermissions OrElse (Commands Is Nothing OrElse Commands.Count = 0) Then
            Commands.Clear()
            Commands = getCommands(objdb)
        End If

        ' g_Audit is created on the first reload of a session even when the dates match, because
        ' it is never saved to disk.
        If (CurrentCacheDates Is Nothing) OrElse (g_Audit Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("AuditActions")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("AuditActions"))) Then
            SetStatus("Loading Auditing")
            g_Audit = New clsAuditing(objdb)
        End If

        Dim DataViewPermissionsUpdated As Boolean = False
        ' Permissions are rebuilt when the permission date, the user's Last_Date or the computers
        ' date advances. RSUserClasses is cleared so it is fetched again at the end.
        ' DataViewPermissionsUpdated forces every permission-filtered section below to requery
        ' with the new rights: data views, alert templates, maintenance windows, contacts,
        ' scripts, clients, locations and groups.
        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Permissions")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Permissions"))) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Last_Date")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Last_Date"))) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Computers")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Computers"))) Then
            SetStatus("Loading Permissions")

            ' A new PermissionsManager is built on its own connection objects, and every later
            ' g_Permissions check in this method uses that new instance.
            Dim m_dcManager As ManagedSqlContext = New ManagedSqlContext(New ManagedSQLConnection(objConfig))
            Dim permissionsRepo As PermissionRepository = New PermissionRepository(objConfig, New EvvaLinConnectionFactory, m_dcManager)
            g_Permissions = New PermissionsManager(objConfig.Username, permissionsRepo)
            RSUserClasses = Nothing
            DataViewPermissionsUpdated = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSUserFolders Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Userfolders")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Userfolders"))) Then
            SetStatus("Loading User Folders")
            RSUserFolders = objdb.ExecuteDataTable("select Name, FolderID from userfolders order by Name")
            ReloadUsers = True
        End If

        If DataViewPermissionsUpdated OrElse CurrentCacheDates Is Nothing OrElse RSDataViews Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Dataviews")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Dataviews"))) Then
            SetStatus("Loading DataViews")
            ' Users with data view management see all views. Users with only report rights see
            ' views whose required bits are a subset of their own. Example: SystemPermission 5
            ' with UserPermissionLow 7 gives 5 And 7 = 5, so the view is visible; with
            ' UserPermissionLow 3 it gives 1, so it is hidden. Views whose two permission words
            ' are both zero are visible to everyone.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DataViewManagement) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DataViewManagement) Then
                    RSDataViews = objdb.ExecuteDataTable("Select DataViewID,Name,FolderID From DataViews Order by Name")
                ElseIf g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
                    RSDataViews = objdb.ExecuteDataTable(String.Format("Select DataViewID,Name,FolderID From DataViews Where (SystemPermission = 0 AND SystemPermissionHigh = 0) or (((SystemPermission & {0}) = SystemPermission) AND ((SystemPermissionHigh & {1}) = SystemPermissionHigh)) Order by Name", g_Permissions.UserPermissionLow, g_Permissions.UserPermissionHigh))
                End If
                ' Folders are refreshed only for users who may see data views; for everyone else
                ' the Else branch below clears them.
                If (CurrentCacheDates Is Nothing) OrElse (RSDataViewFolders Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("DataViewFolders")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("DataViewFolders"))) Then
                    SetStatus("Loading Dataview Folders")
                    RSDataViewFolders = objdb.ExecuteDataTable("Select FolderID,Name From DataViewFolders Order by Name;")
                    ReloadDataviews = True
                End If
            Else
                ReloadDataviews = True
                RSDataViews = Nothing
                RSDataViewFolders = Nothing
            End If
        End If

        ' Reports and report folders are refreshed independently, each by its own date column.
        ' Both are cleared when the user lacks report rights.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports) Then
            If (CurrentCacheDates Is Nothing) OrElse (RSReports Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Reports")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Reports"))) Then
                SetStatus("Loading Reports")
                RSReports = objdb.ExecuteDataTable("select reports.ReportID,reports.Name,reports.FolderID from reports Order by reports.Name")
                ReloadReport = True
            End If

            If (CurrentCacheDates Is Nothing) OrElse (RSReportFolders Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("ReportFolders")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("ReportFolders"))) Then
                RSReportFolders = objdb.ExecuteDataTable("select FolderID,Name from ReportFolders order by Name;")
                ReloadReport = True
            End If
        Else
            ReloadReport = True
            RSReportFolders = Nothing
            RSReports = Nothing
        End If

        'Code for Custom Remote Commands Menus (Both)
        If (CurrentCacheDates Is Nothing) OrElse (RSCustomMenus Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("CMenus")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("CMenus"))) Then
            SetStatus("Loading Custom Menus")
            ' Each menu comes back as its name and MenuID joined by a null character, the same
            ' Name-null-ID form the Build methods produce. Both the custom menu UI and the custom
            ' command UI are flagged for rebuild.
            RSCustomMenus = objdb.ExecuteDataTable("Select convert(CONCAT(Name,CHAR(0),MenuID) using utf8),MenuLocation  From CustomMenus Order by Name;")
            ReloadCMenus = True
            ReloadCCommands = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSSearches Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("SensorChecks")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("SensorChecks"))) Then
            SetStatus("Loading Searches")
            ' The IN list holds the four query types cached here, written as numbers from the
            ' enum. Searches of other query types are not loaded by this block.
            Dim strQueryTypes As String = String.Format("({0},{1},{2},{3})", CInt(modSearch.QueryType.Locations), CInt(modSearch.QueryType.NetworkDevices), CInt(modSearch.QueryType.MobileDevices), CInt(modSearch.QueryType.Contacts))

            ' Template slots: {0} takes the IN list, and {1} takes an optional extra condition
            ' that stays empty unless the configuration property checked below is true.
            Dim strSQL As String = "SELECT " & NewLine &
                "    sensorchecks.SensId, sensorchecks.Name, sensorchecks.FolderID, sensorchecks.queryType " & NewLine &
                "FROM" & NewLine &
                "    sensorchecks" & NewLine &
                "LEFT JOIN searchfolders USING(FolderID)" & NewLine &
                "WHERE " & NewLine &
                "    querytype IN {0} {1}" & NewLine &
                "ORDER BY " & NewLine &
                "    sensorchecks.queryType, searchfolders.name, sensorchecks.name"

            Dim qCriteria As String = ""
            ' When this configuration property is true, searches whose listdata starts with
            ' READONLY are left out.
            If CBool(objConfig.Prop("IgniteInControl", "False")) Then
                qCriteria = " AND sensorchecks.listdata not like 'READONLY%'"
            End If

            strSQL = String.Format(strSQL, strQueryTypes, qCriteria)
            RSSearches = objdb.ExecuteDataTable(strSQL)
            ReloadSearches = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSLinks Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Links")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Links"))) Then
            SetStatus("Loading Links")
            RSLinks = objdb.ExecuteDataTable("select LinkID,Name,URL,Category from Links order by Category,Name")
            ReloadLinks = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSSchedule Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Schedules")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Schedules"))) Then
            SetStatus("Loading Schedules")
            RSSchedule = objdb.ExecuteDataTable("select ScheduleID,Name from Schedules Order by Name")
            ReloadSchedule = True
        End If

        ' Alert templates requery on the Schedules date, like schedules and maintenance windows,
        ' or when permissions changed. Location managers see all templates. Other users see
        ' templates whose Permission list contains one of their classes or is empty. For classes 3
        ' and 7, the CSV text 3,7 has its comma replaced so the filter reads
        ' FIND_IN_SET('3',Permission) OR FIND_IN_SET('7',Permission).
        If DataViewPermissionsUpdated OrElse CurrentCacheDates Is Nothing OrElse RSAlertTemplates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Schedules")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Schedules"))) Then
            SetStatus("Loading Alert Templates")
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageLocations) Then
                objdb.SQLString = "select alerttemplate.AlertActionID,Name,Comment,Last_User,Last_Date,(select count(alerttemplates.AlertActionID) from alerttemplates where AlertActionID=alerttemplate.AlertActionID) as 'AlertCount' from alerttemplate Order By Name"
            ElseIf g_Permissions.User.UserClasses.Count > 1 Then
                objdb.SQLString = "select alerttemplate.AlertActionID,Name,Comment,Last_User,Last_Date,(select count(alerttemplates.AlertActionID) from alerttemplates where AlertActionID=alerttemplate.AlertActionID) as 'AlertCount' from alerttemplate Where (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',Permission) OR FIND_IN_SET('") & "',Permission) or Permission like '') Order by Name"
            Else
                ' With a single class the CSV text has no comma, so exactly one FIND_IN_SET test
                ' is built.
                objdb.SQLString = "select alerttemplate.AlertActionID,Name,Comment,Last_User,Last_Date,(select count(alerttemplates.AlertActionID) from alerttemplates where AlertActionID=alerttemplate.AlertActionID) as 'AlertCount' from alerttemplate Where (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & "',Permission) or Permission like '') Order by Name"
            End If

            ' The SQL text is staged in objdb.SQLString but run through objdbfrm rather than
            ' objdb.
            RSAlertTemplates = objdbfrm.ExecuteDataTable(objdb.SQLString)
            BuildAlertLists()
        End If

        ' Maintenance windows use the same Schedules date and the same class filter as alert
        ' templates. The three subqueries count the locations, groups and time frames that
        ' reference each window.
        If DataViewPermissionsUpdated OrElse CurrentCacheDates Is Nothing OrElse RSMaintenanceWindows Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Schedules")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Schedules"))) Then
            SetStatus("Loading Maintenance Windows")
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageLocations) Then
                objdb.SQLString = "select MaintenanceID, Name, Comment, Last_User, Last_Date, (select count(MaintenanceID) from locations where locations.MaintenanceID= maintenancewindow.MaintenanceID) as 'Locations', " &
                 "(select count(MaintenanceID) from mastergroups where mastergroups.MaintenanceID= maintenancewindow.MaintenanceID) as 'Groups', " &
                 "(select count(MaintenanceID) from maintenancewindows where maintenancewindows.MaintenanceID= maintenancewindow.MaintenanceID) as 'Frames' " &
                 "from maintenancewindow Order By Name"
            ElseIf g_Permissions.User.UserClasses.Count > 1 Then
                objdb.SQLString = "select MaintenanceID, Name, Comment, Last_User, Last_Date, (select count(MaintenanceID) from locations where locations.MaintenanceID= maintenancewindow.MaintenanceID) as 'Locations', " &
                 "(select count(MaintenanceID) from mastergroups where mastergroups.MaintenanceID= maintenancewindow.MaintenanceID) as 'Groups', " &
                 "(select count(MaintenanceID) from maintenancewindows where maintenancewindows.MaintenanceID= maintenancewindow.MaintenanceID) as 'Frames' " &
                 "from maintenancewindow   Where (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',Permission) OR FIND_IN_SET('") & "',Permission) or Permission like '') Order by Name"
            Else
                objdb.SQLString = "select MaintenanceID, Name, Comment, Last_User, Last_Date, (select count(MaintenanceID) from locations where locations.MaintenanceID= maintenancewindow.MaintenanceID) as 'Locations', " &
                 "(select count(MaintenanceID) from mastergroups where mastergroups.MaintenanceID= maintenancewindow.MaintenanceID) as 'Groups', " &
                 "(select count(MaintenanceID) from maintenancewindows where maintenancewindows.MaintenanceID= maintenancewindow.MaintenanceID) as 'Frames' " &
                 "from maintenancewindow Where (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & "',Permission) or Permission like '') Order by Name"
            End If
            RSMaintenanceWindows = objdbfrm.ExecuteDataTable(objdb.SQLString)
            BuildMaintenaceList()
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSTemplates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Templates")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Templates"))) Then
            SetStatus("Loading Templates")
            ' With this configuration property set, templates used by any group whose FullName
            ' starts with an underscore are hidden. The backslash escapes the underscore, which
            ' LIKE otherwise treats as a single-character wildcard.
            If CBool(objConfig.Prop("IgniteInControl", "False")) Then
                RSTemplates = objdb.ExecuteDataTable("SELECT TemplateID, NAME FROM Templates WHERE TemplateID NOT IN (SELECT Template FROM Mastergroups WHERE Fullname LIKE '\_%') ORDER BY NAME;")
            Else
                RSTemplates = objdb.ExecuteDataTable("select TemplateID, Name from Templates Order by Name")
            End If
            BuildTemplateLists()

            ReloadTemplate = True
        End If

        ' The test is inverted: the empty branch means the cached time categories are still
        ' current, and otherwise the list is reloaded as Name-null-ID strings. The list is never
        ' written to disk, so the day SaveCache subtracts from its date makes the first reload of
        ' each session fetch it.
        If (CurrentCacheDates IsNot Nothing) AndAlso (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TimeCategory")) >= CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("TimeCategory"))) Then

        Else
            SetStatus("Loading Time Categories")
            TimeCategorylist = New ArrayList(objdb.GetValues("select convert(concat(Name,CHAR(0),ID) using utf8) from TimeCategory Order by Name").ToArray)
        End If

        ' SaveCache never writes RSEDF, so RSEDF being Nothing makes the first reload of each
        ' session run this block along with the properties.
        If (CurrentCacheDates Is Nothing) OrElse (RSEDF Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Properties")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Properties"))) Then

            SetStatus("Loading Properties")
            ' Global properties are keyed by their lower-cased name. User properties are merged
            ' into the same table with an ltuser_ prefix, so a user property named Theme becomes
            ' ltuser_theme.
            objConfig.Properties = objdb.GetRowsTable("SELECT LOWER(NAME),VALUE FROM Properties UNION Select Convert(Concat('ltuser_',LOWER(Name)) using utf8),VALUE From UserProperties")

            SetStatus("Loading EDF Variable list")
            RSEDF = objdb.ExecuteDataTable("select Name,ID,Form,LtGuid From ExtraField Order BY Name")
            ' The three lists are cleared only when rows came back. An empty result leaves the
            ' previous lists in place.
            If Not RSEDF Is Nothing AndAlso RSEDF.Tables(0).Rows.Count > 0 Then
                Dim DR As DataRow
                EDFList.Clear()
                EDFVarList.Clear()
                EDFComputers.Clear()
                For Each DR In RSEDF.Tables(0).Rows
                    ' Form picks the variable syntax. Form 1 gives %eName% plus an entry in
                    ' EDFComputers, form 2 gives %elName%, form 3 gives %ecName%, and other forms
                    ' get no variable. Every field also goes into EDFList as Name-Form, then null,
                    ' then ID. So field Owner with Form 2 and ID 9 yields %elOwner% and Owner-2,
                    ' null, 9.
                    Select Case CInt(DR("Form"))
                        Case 1
                            EDFVarList.Add("%e" & DR("Name").ToString & "%")
                            EDFComputers.Add(DR("Name").ToString & vbNullChar & DR("ID").ToString)
                        Case 2
                            EDFVarList.Add("%el" & DR("Name").ToString & "%")
                        Case 3
                            EDFVarList.Add("%ec" & DR("Name").ToString & "%")
                    End Select
                    EDFList.Add(DR("Name").ToString & "-" & DR("Form").ToString & vbNullChar & DR("ID").ToString)
                Next
            End If
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSUsers Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Users")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Users"))) Then
            SetStatus("Loading Users")
            ' Non-administrators are limited to users in their own folder when
            ' LimitUsersToSameFolder is true. User IDs of zero or less are always excluded.
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Administrator) AndAlso CBool(objConfig.Prop("LimitUsersToSameFolder", "False")) Then
                RSUsers = objdb.ExecuteDataTable("select users.Name as username, users.UserID, users.Permissions,users.FolderID,userfolders.name as FolderName from users  left join userfolders on users.folderid=userfolders.folderid Where users.userid>0 AND Users.FolderID=(SELECT FolderID FROM Users WHERE USerID=" & g_Permissions.User.UserID & ") order by userfolders.name,users.Name")
            Else
                RSUsers = objdb.ExecuteDataTable("select users.Name as username, users.UserID, users.Permissions,users.FolderID,userfolders.name as FolderName from users  left join userfolders on users.folderid=userfolders.folderid Where users.userid>0 order by userfolders.name,users.Name")
            End If

            BuildUsersLists()
            ReloadUsers = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Config")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Config"))) Then
            SetStatus("Loading Config")
            ' objConfig.Main is replaced with the config row here and then extended below with
            ' patch version keys.
            objConfig.Main = objdb.getRowSet("Select License,VerifierData,MinorVersion,MajorVersion,ClientVersion,ElnoLin,SiteName,Convert(CONCAT(RedirHostName,':',RedirPort) using latin1) as RedirHostName,RedirPassCode,MailServer,MailUser,MailPass,SystemPassword,OldSystemPassword,SupportEmail,SupportMessage,FinishMessage,MessageFooter,RedirHostname as RedirHost,RedirPort from config")
            ' Important part here because we need to get rid of the stuff which was grabbing the patch version from the advancedconfig table
            Dim patchinfo As Boolean
            Try
                Dim newcol As Hashtable = objdb.getRowSet("Select * from lt_patchinformation Limit 1")
                ' Both sides of And are evaluated, so a Nothing result throws inside the Try and
                ' ends in the Catch. In that case, and for an empty result, patchinfo stays False
                ' and the four default versions are added below.
                If Not newcol Is Nothing And newcol.Count > 0 Then
                    patchinfo = True
                    ' Add it to the main object
                    For Each key As String In newcol.Keys
                        objConfig.Main.Add(key, newcol.Item(key))
                    Next
                End If
            Catch ex As Exception
                patchinfo = False
                LogEvent(String.Format("No Version information found in lt_patchinformation. Using default value 0.0.0.0. Ex: {0}", ex.Message))
            End Try
            If Not patchinfo Then
                objConfig.Main.Add("ControlCenterPatchVersion", "0.0.0.0")
                objConfig.Main.Add("DBAgentPatchVersion", "0.0.0.0")
                objConfig.Main.Add("WebServerPatchVersion", "0.0.0.0")
                objConfig.Main.Add("RemoteAgentPatchVersion", "0.0.0.0")
                ' Set the patch numbers to 0 because this table has been dropped and if they do not have it, they do not have the Patchinfo to pull.
            End If
            objConfig.HBForceFasTalk = objdb.GetValue("SELECT HeartbeatForceFasTalk FROM advancedconfig", "0")
            'change RedirHostName to regional one, if User is assigned to a region
            If g_Permissions.User.RegionID > 0 Then
                ' For a user assigned to a region, RedirHostName becomes that region's
                ' Redirector:Port. When the region row is missing, the fallback text passed to
                ' GetValue is stored unchanged.
                Dim regionalRedir As String = objdb.GetValue("Select convert(CONCAT(Redirector,':',Port) using latin1) from Regions where ID=" & g_Permissions.User.RegionID, "-9999")
                objConfig.Main.Item("RedirHostName") = regionalRedir
            End If
        End If

        ' Outlook config and Control Center config are each kept as a one-row DataSet and saved to
        ' disk with the rest.
        If (CurrentCacheDates Is Nothing) OrElse (RSOConfig Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("ConfigOutlook")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("ConfigOutlook"))) Then
            SetStatus("Loading Outlook Config")
            RSOConfig = objdb.ExecuteDataTable("Select * From Configoutlook Limit 1")

        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSCCConfig Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("ControlCenterConfig")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("ControlCenterConfig"))) Then
            SetStatus("Loading Control Center Config")
            RSCCConfig = objdb.ExecuteDataTable("Select MissingDrive,AgentOK,AgentFail,Alert1,Alert2,Alert3,Alert4,TicketOverDue,HighPriority,TicketUpdated,NavOffline,CPUBar,MEMBar,DriveFree,DriveUsed,TechCenterWaste,TechCenterWork,TicketOld,TimerActive,LoginTitle,Title,PopupMSG,SavePass,Reserved2,TipFile,NoWebCheck,NoUpdate,LinkDirectory,ShowFastTalk,ShowToolTips,ShowPasswords,OpenTicket,LoadWord,UpdateStatus,AutoFastTalk,NoNetworkTree,SaveWarning,PassEmailMSG,GlobalRedirector,ICON,AgentWarning  from ControlCenterConfig Limit 1")
        End If

        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TicketData")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("TicketData"))) Then
            SetStatus("Loading Ticket Priorities")
            ' Ticket priorities are kept in Priority order, not by name. TicketDataTypes maps each
            ' TicketDataID to its type.
            TicketPrioritylist = New ArrayList(objdb.GetValues("select Name from TicketPriority Order by Priority").ToArray)
            TicketDataTypes = objdb.GetRowsTable("Select TicketDataID,TicketDataType from TicketDataTypes")
        End If

        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("TicketCategory")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("TicketCategory"))) Then
            SetStatus("Loading Ticket Categories")
            InfoCategorylist = New ArrayList
            TicketCategorylist = New ArrayList
            ' Category names come back as name, null, ID. Rows with ListHide 0 go into both lists;
            ' hidden ones go only into TicketCategorylist.
            rsL = objdb.ExecuteDataTable("select convert(concat(infocategory.CategoryName ,CHAR(0), ID) using utf8) as Name,ListHide from infocategory order by CategoryName")
            If Not rsL Is Nothing AndAlso rsL.Tables(0).Rows.Count > 0 Then
                Dim DR As DataRow
                For Each DR In rsL.Tables(0).Rows
                    If DR("ListHide").ToString = "0" Then
                        InfoCategorylist.Add(DR("Name").ToString)
                    End If
                    TicketCategorylist.Add(DR("Name").ToString)
                Next
            End If

            ' Dispose is wrapped in a Try because rsL is Nothing when the query failed.
            Try
                rsL.Dispose()
            Catch
            End Try

            rsL = Nothing
        End If

        'Get the Scriptflags into selfspecifying functions.
        If (CurrentCacheDates Is Nothing) OrElse (RSFunctions Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Functions")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Functions"))) Then
            SetStatus("Loading Script Functions")
            ' BuildFunctionLists uses the FunctionFlag column to split functions by target.
            ' DataSets restored from a file saved without that column fall back to the global
            ' lists.
            RSFunctions = objdb.ExecuteDataTable("select FunctionID,Name,Parameters,FunctionType,ParamNames,Description, FunctionFlag from Functions order by Name")
            BuildFunctionLists()
        End If

        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Redirectors")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Redirectors"))) Then
            SetStatus("Loading Redirectors")
            ' Runs only when the Redirectors date advances or no dates are cached. Because
            ' SaveCache shifts that date back a day, it runs once per session.
            InitRedirectors()
        End If

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditCommands) Then
            If (CurrentCacheDates Is Nothing) OrElse (RSApps Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Apps")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Apps"))) Then
                SetStatus("Loading Tools and Tweeks")
                ' AddReg is selected as an empty column so every app hashtable built by
                ' BuildAppsLists has that key.
                RSApps = objdb.ExecuteDataTable("select AppID,Name,Filename,Arguments,postinstall,Uninstall,description,Last_User,Last_Date,'' as AddReg From availableapps order by Name")
                BuildAppsLists()
                ReloadApps = True
            End If
        Else
            RSApps = Nothing
            ReloadApps = True
        End If


        If (CurrentCacheDates Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("VirusScanners")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("VirusScanners"))) Then
            SetStatus("Loading Virus Scanners")
            VirusScanners = objdb.GetRowsTable("select VScanID,Name from VirusScanners")
        End If

        If DataViewPermissionsUpdated OrElse RSContacts Is Nothing OrElse CurrentCacheDates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Contacts")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Contacts"))) Then
            SetStatus("Loading Contacts")
            ' Only contacts with ClientID 0 are loaded here; a client's own contacts are added on
            ' demand by GetContactListing and GetContactData. CacheTime records when each row was
            ' read.
            RSContacts = objdb.ExecuteDataTable("select contacts.ContactID, contacts.FirstName, contacts.LastName,Contacts.ClientID, Now() as 'CacheTime' from contacts where clientid=0  Order by contacts.LastName,contacts.FirstName")
            BuildContactsLists()
            ReloadCLC = True
        End If

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScripts) Then
            ' Folders are ordered with top-level folders (ParentID 0) first, because ParentID<>0
            ' sorts false before true. With the configuration property set, folders whose own name
            ' or parent's name starts with an underscore are hidden.
            If (CurrentCacheDates Is Nothing) OrElse (RSScriptFolders Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Scriptfolders")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Scriptfolders"))) Then
                If CBool(objConfig.Prop("IgniteInControl", "False")) Then
                    RSScriptFolders = objdb.ExecuteDataTable("SELECT ScriptFolders.FolderID,ScriptFolders.ParentID,ScriptFolders.Name FROM ScriptFolders LEFT JOIN ScriptFolders s ON s.folderid=scriptfolders.parentid WHERE ScriptFolders.name NOT LIKE '\_%' AND (ScriptFolders.parentid=0 OR s.name NOT LIKE '\_%') ORDER BY ScriptFolders.ParentID<>0,NAME DESC;")
                Else
                    RSScriptFolders = objdb.ExecuteDataTable("select FolderID,ParentID,Name from ScriptFolders  order by ParentID<>0,Name DESC;")
                End If
                ReloadScripts = True
            End If

            ' RSAllScripts holds every script, and BuildScriptsLists derives the permission-pruned
            ' copies RSScripts and RSScriptsEdit from it. A missing copy or a permission change
            ' therefore forces a requery.
            If DataViewPermissionsUpdated OrElse RSAllScripts Is Nothing OrElse RSScriptsEdit Is Nothing OrElse RSScripts Is Nothing OrElse CurrentCacheDates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Scripts")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Scripts"))) Then
                SetStatus("Loading Scripts")
                If CBool(objConfig.Prop("IgniteInControl", "False")) Then
                    ' The scriptname column joins the parent folder, the folder and the script
                    ' name with one backslash each; the doubled backslash is only SQL escaping. So
                    ' a script Clean in folder Disk under Tools becomes Tools\Disk\Clean. With the
                    ' configuration property set, underscore folders and scripts with ScriptFlags
                    ' bit 16 are excluded.
                    objdb.SQLString = "select  ScriptID,c.ScriptName AS NAME,ComputerScript,c.FolderID, Permission,EditPermission, FunctionScript, convert(CONCAT(ifnull(CONCAT(f.Name ,'\\'),''),ifnull(CONCAT(s.Name ,'\\'),''),c.ScriptName ) using utf8) as `scriptname`, c.ScriptFlags,ScriptGUID FROM LT_scripts c left join scriptfolders s on s.folderid=c.folderid left join scriptfolders f on f.folderid=s.parentid Where (ifnull(s.name,'') not like '\_%' and ifnull(f.name,'') not like '\_%') and (scriptflags & 16) = 0 order by `scriptname`"
                Else
                    objdb.SQLString = "select  ScriptID,c.ScriptName AS NAME,ComputerScript,c.FolderID, Permission,EditPermission, FunctionScript, convert(CONCAT(ifnull(CONCAT(f.Name ,'\\'),''),ifnull(CONCAT(s.Name ,'\\'),''),c.ScriptName ) using utf8) as `scriptname`, c.ScriptFlags,ScriptGUID FROM LT_scripts c left join scriptfolders s on s.folderid=c.folderid left join scriptfolders f on f.folderid=s.parentid order by `scriptname`"
                End If

                RSAllScripts = objdb.ExecuteDataTable(objdb.SQLString)

                BuildScriptsLists(objdb)
                ReloadScripts = True
            End If
        Else
            ' Users without script editing rights get empty lists and no cached script copies, and
            ' SaveCache then deletes the folder file. Scripts itself becomes Nothing, so code that
            ' indexes it must check for that.
            RSScripts = Nothing
            RSScriptsEdit = Nothing
            RSScriptFolders = Nothing
            Scripts = Nothing
            Scriptslist = New ArrayList
            SoftScriptslist = New ArrayList
            AppsScriptslist = New ArrayList
            GroupsAlertsScriptslist = New ArrayList
            ReloadScripts = True
        End If

        If (CurrentCacheDates Is Nothing) OrElse (RSHuds Is Nothing) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Huds")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Huds"))) Then
            SetStatus("Loading Heads Up Display")
            ' Heads-up display editors see every display, including disabled ones. Other users see
            ' only enabled displays whose ReadPermission list contains one of their classes or is
            ' empty.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditHeadsUpDisplay) Then
                objdb.SQLString = "Select HudID,Name,Icon,ShowInToolbar,convert(CONCAT(Name,CHAR(0),HudID) using utf8) as MenuTitle,Enabled From hudmain Order by Name"
            ElseIf g_Permissions.User.UserClasses.Count > 1 Then
                objdb.SQLString = "Select HudID,Name,Icon,ShowInToolbar,convert(CONCAT(Name,CHAR(0),HudID) using utf8) as MenuTitle,Enabled From hudmain Where Enabled=1 and (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',ReadPermission) OR FIND_IN_SET('") & "',ReadPermission) or ReadPermission like '') Order by Name"
            Else
                objdb.SQLString = "Select HudID,Name,Icon,ShowInToolbar,convert(CONCAT(Name,CHAR(0),HudID) using utf8) as MenuTitle,Enabled From hudmain Where Enabled=1 and (FIND_IN_SET('" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & "',ReadPermission) or ReadPermission like '') Order by Name"
            End If

            RSHuds = objdb.ExecuteDataTable(objdb.SQLString)
            ReloadHuds = True
        End If

        If DataViewPermissionsUpdated OrElse RSClients Is Nothing OrElse CurrentCacheDates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Clients")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Clients"))) OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Permissions")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Permissions"))) Then
            SetStatus("Loading Clients")
            ' Only clients linked to the user in UserSec are listed. The permission column ORs
            ' together the bits the user's classes hold in the client's permission set, so classes
            ' granting 1 and 4 give 5.
            RSClients = objdb.ExecuteDataTable("Select DISTINCT Clients.ClientID,Name,(Select BIT_OR(p.Permission) from Permissions p where p.permid=clients.permissions and p.ClassID in (" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & ") group by p.permid) as permission,Flags From Clients JOIN UserSec ON UserSec.UserID=" & g_Permissions.User.UserID & " AND UserSec.ClientID=Clients.ClientID   order by name;")
            ReloadCLC = True
        End If

        If DataViewPermissionsUpdated OrElse RSLocations Is Nothing OrElse CurrentCacheDates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Locations")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Locations"))) Then
            SetStatus("Loading Locations")
            ' LocationList is an ID list from g_Permissions placed directly in the IN clause, so
            ' it must hold at least one ID. Network and Assets are constant columns of 1.
            RSLocations = objdb.ExecuteDataTable("Select LocationID,ClientID,Name,1 as Network,1 as Assets From Locations Where Locations.LocationID IN (" & g_Permissions.LocationList & ") order by name")
            ReloadCLC = True
        End If

        ' Besides the usual triggers, a cached RSGroups without a GroupType column forces a
        ' requery. Without AddDeleteGroups, only groups whose ID appears in the user's Parents and
        ' AccessGroups text are kept. Ordering by depth places parents before their children.
        If DataViewPermissionsUpdated OrElse RSGroups Is Nothing OrElse CurrentCacheDates Is Nothing OrElse (CDate(CurrentCacheDates.Tables(0).Rows(0).Item("Groups")) < CDate(DatabaseCacheDates.Tables(0).Rows(0).Item("Groups"))) OrElse Not RSGroups.Tables(0).Columns.Contains("GroupType") Then
            SetStatus("Loading Groups")
            If CBool(objConfig.Prop("IgniteInControl", "False")) Then
                RSGroups = objdb.ExecuteDataTable("select GroupID,ParentID, Name,FullName,Notes,(Select BIT_OR(p.Permission) from Permissions p where p.permid=mastergroups.permissions and p.ClassID in (" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & ") group by p.permid) as permission,Control,ControlID,Parents,Children,Depth,AutoJoinScript,LimitToParent,GroupType from mastergroups " & CStr(IIf(g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddDeleteGroups), "Where Fullname not like '\_%' ", "Where Fullname not like '\_%' and FIND_IN_SET(GroupID,'" & g_Permissions.Parents & g_Permissions.AccessGroups & "')")) & " ORDER BY depth,FullName;")
            Else
                RSGroups = objdb.ExecuteDataTable("select GroupID,ParentID, Name,FullName,Notes,(Select BIT_OR(p.Permission) from Permissions p where p.permid=mastergroups.permissions and p.ClassID in (" & SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses) & ") group by p.permid) as permission,Control,ControlID,Parents,Children,Depth,AutoJoinScript,LimitToParent,GroupType from mastergroups " & CStr(IIf(g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddDeleteGroups), "", "Where FIND_IN_SET(GroupID,'" & g_Permissions.Parents & g_Permissions.AccessGroups & "')")) & " ORDER BY depth,FullName;")
            End If
            ReloadGroups = True
        End If

        ' These four lookups are fetched once per session and never compared with CacheControl.
        ' RSUserClasses is also cleared, and so refetched, when permissions reload.
        If RSTicketStatus Is Nothing Then
            RSTicketStatus = objdb.ExecuteDataTable("Select TicketStatus,TicketStatusID from ticketstatus")
        End If

        If RSRouter Is Nothing Then
            RSRouter = objdb.ExecuteDataTable("select convert(Concat(MFG,'-',Model) using latin1) as Name, MFG, Model, RouterID From Routers Order By MFG,Model")
        End If

        If RSReportCategory Is Nothing Then
            RSReportCategory = objdb.ExecuteDataTable("Select Name,ID,TitleText From ReportCategory Order By Name")
        End If

        If RSUserClasses Is Nothing Then
            RSUserClasses = objdb.ExecuteDataTable("Select Classid,Name,Permissions from UserClasses Order by `Name`")
        End If


        ' Maps each power of two to an AlertAction name. Position i in the enum's value order gets
        ' key 2^i, so i = 3 gives key 8. Only the first twenty values are used, and the enum must
        ' declare at least twenty.
        If AlertNames.Count = 0 Then
            AlertNames.Clear()
            For i As Integer = 0 To 19
                AlertNames.Add(CInt(2 ^ i), System.Enum.GetName(GetType(AlertAction), System.Enum.GetValues(GetType(AlertAction)).GetValue(i)))
            Next
        End If

        ' From here on the database dates are the cached ones. Both variables now share one
        ' DataSet, so SaveCache's date shift also changes what DatabaseCacheDates holds.
        CurrentCacheDates = DatabaseCacheDates

        SetStatus("")
        RaiseEvent ReloadingCache(False)
    End Sub 'ReloadCache

    ''' <summary>
    ''' Takes away the loading status and the waiting of the windows (ReloadingCache False) a reload
    ''' shows, when the reload stopped before it did so itself.
    ''' </summary>
    Public Sub RemoveReloadCacheOverlay()
        SetStatus("")
        RaiseEvent ReloadingCache(False)
    End Sub

    ''' <summary>
    ''' Sends the text to the loading form and the main form when they exist. Any error is swallowed
    ''' so the status display can never stop a reload.
    ''' </summary>
    Private Sub SetStatus(ByVal Value As String)
        Try
            If objFrmLoading IsNot Nothing Then objFrmLoading.SetStatus(Value)
            If objFrmMain IsNot Nothing Then objFrmMain.setStatus(Value)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the flag value for one computer from the membership lists through GetComputerData and
    ''' tests it against flags. Example: a computer in LatePCs and ProbePCs gets 2 Or 128 = 130, and
    ''' 130 And Probe is nonzero, so it counts as a probe. An unknown computer yields 0, so every
    ''' test returns False.
    ''' </summary>
    Private Function ComputerHasFlags(ByVal computerId As Integer, ByVal flags As ComputerStatusFlags, Optional ByVal objdb As db = Nothing) As Boolean
        Return (CInt((GetComputerData({computerId}, ComputerInfoType.Flags, objdb))(computerId)) And flags) <> 0
    End Function

    ''' <summary>
    ''' This is the default property, so objCache(id) returns the same value as IsProbePC(id).
    ''' refresh reads the computer from objdb again even when its cached data has not expired.
    ''' </summary>
    Default Public ReadOnly Property IsProbePC(ByVal computerid As Integer, Optional ByVal objdb As db = Nothing, Optional ByVal refresh As Boolean = False) As Boolean
        Get
            ' Date.MinValue is older than the one-hour expiry, so the following GetComputerData
            ' rereads this computer. Without objdb no reread can happen, so the entry is left
            ' alone.
            If refresh AndAlso objdb IsNot Nothing Then ComputerCacheTime(computerid) = Date.MinValue
            Return ComputerHasFlags(computerid, ComputerStatusFlags.Probe, objdb)
        End Get
    End Property

    Public ReadOnly Property IsMaster(ByVal computerid As Integer, Optional ByVal objdb As db = Nothing) As Boolean
        Get
            Return ComputerHasFlags(computerid, ComputerStatusFlags.Master, objdb)
        End Get
    End Property

    Public ReadOnly Property IsServer(ByVal computerid As Integer, Optional ByVal objdb As db = Nothing) As Boolean
        Get
            Return ComputerHasFlags(computerid, ComputerStatusFlags.Server, objdb)
        End Get
    End Property

    Public ReadOnly Property IsOffline(ByVal computerid As Integer, Optional ByVal objdb As db = Nothing) As Boolean
        Get
            Return ComputerHasFlags(computerid, ComputerStatusFlags.OffLine, objdb)
        End Get
    End Property

    ''' <summary>
    ''' Each value is a single bit, so values combine with Or. SetComputersData tests Master, Probe,
    ''' Tunnel and TunnelActive against the computer's flags column. OffLine, Late, Server, Mac and
    ''' Unix come from the last contact time and the OS text instead.
    ''' </summary>
    <Flags()> Public Enum ComputerStatusFlags
        OffLine = 1
        Late = 2
        Server = 8
        Master = 16
        Mac = 32
        Unix = 64
        Probe = 128
        Mobile = 512
        Tunnel = 16384
        TunnelActive = 32768
    End Enum

    ''' <summary>
    ''' Selects which per-computer table GetComputerData reads. Flags is the exception: it is
    ''' assembled from several lists rather than read from one table.
    ''' </summary>
    Public Enum ComputerInfoType
        ClientId
        LocationId
        UserName
        Flags
        DefaultRedirector
    End Enum

    ''' <summary>
    ''' Returns a map from computer ID to the requested item. With objdb it first fetches computers
    ''' never cached, plus every cached computer whose last full read is over an hour old, requested
    ''' or not, and passes those rows to SetComputersData. Query errors are ignored, and cached
    ''' values are returned. IDs missing from the lookup table are left out of the map, except for
    ''' Flags, where every ID gets a value (0 if nothing is known).
    ''' </summary>
    Friend Function GetComputerData(computerIds As IEnumerable(Of Integer), dataType As ComputerInfoType, Optional ByRef objdb As db = Nothing) As Dictionary(Of Integer, Object)
        If computerIds Is Nothing Then
            Throw New ArgumentNullException("computerIds", "computerIds cannot be null")
        End If

        If objdb IsNot Nothing Then
            Dim computersNotCached = computerIds.Where(Function(i) Not Computers.ContainsKey(i)).ToList()
            Dim expireTime As DateTime = Now.Subtract(New TimeSpan(1, 0, 0))
            Dim comp = From i In ComputerCacheTime Where (expireTime > i.Value) Select i.Key
            computersNotCached.AddRange(comp)
            If computersNotCached.Count > 0 Then
                Try
                    ' These columns are exactly the set SetComputersData needs for a full refresh,
                    ' so every computer read here gets a new cache time.
                    Dim strSQL As String = "SELECT    computerId, clientId, locationId, name, userName, os, lastContact, flags, defaultRedirector, idleTime, ServiceVersion " &
                                        "FROM     computers " &
                                        "WHERE     computerId in (" & String.Join(",", Array.ConvertAll(Of Integer, String)(computersNotCached.ToArray, Function(i) i.ToString)) & ")"
                    Dim DAT As DataSet = objdb.ExecuteDataTable(strSQL)
                    SetComputersData(DAT.Tables(0))
                Catch
                End Try
            End If
        End If

        Dim map As New Dictionary(Of Integer, Object)

        If dataType = ComputerInfoType.Flags Then
            For Each id In computerIds
                Dim res As Integer = 0
                ' Flag bits come from list membership rather than from ComputersStatusFlags, so
                ' the result reflects the lists SetComputersData last updated.
                If OfflinePCs.Contains(id) Then res = res Or ComputerStatusFlags.OffLine
                If LatePCs.Contains(id) Then res = res Or ComputerStatusFlags.Late
                If MACs.Contains(id) Then res = res Or ComputerStatusFlags.Mac
                If Unix.Contains(id) Then res = res Or ComputerStatusFlags.Unix
                If Servers.Contains(id) Then res = res Or ComputerStatusFlags.Server
                If MasterPCs.Contains(id) Then res = res Or ComputerStatusFlags.Master
                If ProbePCs.Contains(id) Then res = res Or ComputerStatusFlags.Probe
                If TunnelComputers.Contains(id) Then res = res Or ComputerStatusFlags.Tunnel
                If TunnelActivePCs.Contains(id) Then res = res Or ComputerStatusFlags.TunnelActive
                ' A repeated ID in computerIds produces only one map entry.
                If Not map.ContainsKey(id) Then map.Add(id, res)
            Next
            Return map
        Else
            Dim lookupTable As Hashtable

            Select Case dataType
                Case ComputerInfoType.ClientId
                    lookupTable = ComputerClientID

                Case ComputerInfoType.LocationId
                    lookupTable = ComputerLocationID

                Case ComputerInfoType.UserName
                    lookupTable = LoggedOnUsers

                Case ComputerInfoType.DefaultRedirector
                    lookupTable = DefaultRedirectors

                ' An unsupported info type returns an empty map.
                Case Else
                    Return map

            End Select

            For Each i In (From id In computerIds Where lookupTable.ContainsKey(id))
                map.Add(i, lookupTable(i))
            Next

            Return map
        End If
    End Function

    ''' <summary>
    ''' Merges rows from a computers query into the cache. Column names default to the computers
    ''' table's names and can be overridden for queries that alias them; a table without the ID or
    ''' name column is ignored. A row updates the cache time, ComputersList and Computers only when
    ''' all seven core columns are present; otherwise it refreshes only computers already in
    ''' Computers. Each optional column present updates its own tables, adding or removing the
    ''' computer in each list so repeated calls keep membership current.
    ''' </summary>
    Friend Sub SetComputersData(computerTable As DataTable,
                                Optional idColumn As String = "computerId",
                                Optional nameColumn As String = "name",
                                Optional clientIdColumn As String = "clientId",
                                Optional locationIdColumn As String = "locationId",
                                Optional defaultRedirColumn As String = "defaultRedirector",
                                Optional flagsColumn As String = "flags",
                                Optional osColumn As String = "os",
                                Optional idleTimeColumn As String = "idleTime",
                                Optional userNameColumn As String = "userName",
                                Optional lastContactColumn As String = "lastContact",
                                Optional serviceVersionColumn As String = "ServiceVersion")

        Try
            If Not computerTable.Columns.Contains(idColumn) OrElse Not computerTable.Columns.Contains(nameColumn) Then Return

            Dim hasClientId As Boolean = computerTable.Columns.Contains(clientIdColumn)
            Dim hasLocationId As Boolean = computerTable.Columns.Contains(locationIdColumn)
            Dim hasDefaultRedir As Boolean = computerTable.Columns.Contains(defaultRedirColumn)
            Dim hasFlags As Boolean = computerTable.Columns.Contains(flagsColumn)
            Dim hasMacLinuxands As Boolean = computerTable.Columns.Contains(flagsColumn)
            Dim hasIdleTime As Boolean = computerTable.Columns.Contains(idleTimeColumn)
            Dim hasUsername As Boolean = computerTable.Columns.Contains(userNameColumn)

            Dim hasLastContact As Boolean = computerTable.Columns.Contains(lastContactColumn)
            ' One timestamp is used for the whole batch, so all rows read together also expire
            ' together.
            Dim CacheTime = Now
            Dim ComputerId As Integer
            Dim Name As String
            Dim List_Name As String
            Dim Flags As Integer
            Dim LocationId As Integer
            Dim DefaultRedirector As Integer
            Dim OS As String
            Dim ServiceVersion As Double
            Dim StrName As String
            Dim LastContact As DateTime
            Dim idleTime As Long

            For Each computerRow As DataRow In computerTable.Rows
                ' Rows with no ID or no name are skipped entirely.
                If computerRow.IsNull(idColumn) OrElse computerRow.IsNull(nameColumn) Then Continue For

                ComputerId = CInt(computerRow(idColumn))
                Name = computerRow(nameColumn).ToString()
                ' ComputersList entries use the Name-null-ID form, for example PC01, null, 42.
                List_Name = Name + vbNullChar + ComputerId.ToString()
                Dim ClientId As Integer = 0
                LocationId = 0
                DefaultRedirector = 0

                'If we are pulling a decent portion of data such as attempting to retrieve the client and redirector ids, store it.
                If hasClientId AndAlso hasLocationId AndAlso hasDefaultRedir AndAlso hasFlags AndAlso hasIdleTime AndAlso hasUsername AndAlso hasLastContact Then
                    ComputerCacheTime(ComputerId) = CacheTime

                    If Not ComputersList.Contains(List_Name) Then ComputersList.Add(List_Name)

                    If Not Computers.ContainsKey(ComputerId) Then
                        Computers.Add(ComputerId, Name)
                    Else
                        Computers.Item(ComputerId) = Name
                    End If
                Else
                    'We won't attempt to refresh/add a computer if minimal information isn't present.
                    If Not Computers.Contains(ComputerId) Then Continue For
                End If

                If hasClientId Then
                    If Not computerRow.IsNull(clientIdColumn) Then
                        ' A missing or unparsable value stores 0 for the computer.
                        Integer.TryParse(computerRow(clientIdColumn).ToString(), ClientId)
                    End If

                    If Not ComputerClientID.ContainsKey(ComputerId) Then
                        ComputerClientID.Add(ComputerId, ClientId)
                    Else
                        ComputerClientID.Item(ComputerId) = ClientId
                    End If
                End If

                If hasLocationId Then
                    If Not computerRow.IsNull(locationIdColumn) Then
                        Integer.TryParse(computerRow(locationIdColumn).ToString(), LocationId)
                    End If

                    If Not ComputerLocationID.ContainsKey(ComputerId) Then
                        ComputerLocationID.Add(ComputerId, LocationId)
                    Else
                        ComputerLocationID.Item(ComputerId) = LocationId
                    End If
                End If

                If hasDefaultRedir Then
                    If Not computerRow.IsNull(defaultRedirColumn) Then
                        Integer.TryParse(computerRow(defaultRedirColumn).ToString(), DefaultRedirector)
                    End If

                    If Not DefaultRedirectors.ContainsKey(ComputerId) Then
                        DefaultRedirectors.Add(ComputerId, DefaultRedirector)
                    Else
                        DefaultRedirectors.Item(ComputerId) = DefaultRedirector
                    End If
                End If

                ' The OS text decides the platform lists by case-insensitive substring: server,
                ' darwin, windows ce and linux. Posix also needs a linux or darwin OS with
                ' ServiceVersion of at least 70. So Linux with version 71.2 is in Unix and Posix,
                ' while Linux with version 65 is only in Unix.
                If hasMacLinuxands Then
                    If Not computerRow.IsNull(osColumn) Then
                        OS = computerRow(osColumn).ToString()
                    Else
                        OS = ""
                    End If

                    ServiceVersion = 0.0
                    If Not computerRow.IsNull(serviceVersionColumn) Then
                        ' ServiceVersion is parsed with en-US rules, so a dot is the decimal
                        ' separator whatever the machine culture. A failed parse leaves 0.
                        Double.TryParse(computerRow(serviceVersionColumn).ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.CreateSpecificCulture("en-US"), ServiceVersion)
                    End If

                    If OS.ToLower.IndexOf("server") > -1 Then
                        If Not Servers.Contains(ComputerId) Then Servers.Add(ComputerId)
                    Else
                        If Servers.Contains(ComputerId) Then Servers.Remove(ComputerId)
                    End If

                    If OS.ToLower.IndexOf("darwin") > -1 Then
                        If Not MACs.Contains(ComputerId) Then MACs.Add(ComputerId)
                    Else
                        If MACs.Contains(ComputerId) Then MACs.Remove(ComputerId)
                    End If

                    If OS.ToLower.IndexOf("windows ce") > -1 Then

                        If Not Mobiles.Contains(ComputerId) Then Mobiles.Add(ComputerId)
                    Else
                        If Mobiles.Contains(ComputerId) Then Mobiles.Remove(ComputerId)
                    End If

                    If OS.ToLower.IndexOf("linux") > -1 Then
                        If Not Unix.Contains(ComputerId) Then Unix.Add(ComputerId)
                    Else
                        If Unix.Contains(ComputerId) Then Unix.Remove(ComputerId)
                    End If

                    If OS.ToLower.IndexOf("linux") > -1 Or OS.ToLower.IndexOf("darwin") > -1 Then
                        If ServiceVersion >= 70 Then
                            If Not Posix.Contains(ComputerId) Then Posix.Add(ComputerId)
                        Else
                            If Posix.Contains(ComputerId) Then Posix.Remove(ComputerId)
                        End If
                    Else
                        If Posix.Contains(ComputerId) Then Posix.Remove(ComputerId)
                    End If
                End If

                If hasLastContact Then
                    ' A missing or unparsable last contact stays at the start of 2001, which puts
                    ' the computer in both OfflinePCs and LatePCs.
                    LastContact = New DateTime(2001, 1, 1)
                    If Not computerRow.IsNull(lastContactColumn) Then
                        DateTime.TryParse(computerRow(lastContactColumn).ToString(), System.Globalization.CultureInfo.CreateSpecificCulture("en-US"), Globalization.DateTimeStyles.AssumeUniversal, LastContact)
                    End If

                    ' At least ComputerOfflineDays days (4 unless configured) since last contact
                    ' means offline and late. At least 10 minutes means late only, and anything
                    ' shorter means neither. Example: a contact 15 minutes ago gives late but not
                    ' offline; one 5 days ago gives both.
                    If DateDiff(DateInterval.Day, LastContact, LTNow(True)) >= CInt(objConfig.Prop("ComputerOfflineDays", "4")) Then
                        If Not OfflinePCs.Contains(ComputerId) Then OfflinePCs.Add(ComputerId)

                        If Not LatePCs.Contains(ComputerId) Then LatePCs.Add(ComputerId)
                    ElseIf DateDiff(DateInterval.Minute, LastContact, LTNow(True)) >= 10 Then
                        If OfflinePCs.Contains(ComputerId) Then OfflinePCs.Remove(ComputerId)

                        If Not LatePCs.Contains(ComputerId) Then LatePCs.Add(ComputerId)
                    Else
                        If OfflinePCs.Contains(ComputerId) Then OfflinePCs.Remove(ComputerId)

                        If LatePCs.Contains(ComputerId) Then LatePCs.Remove(ComputerId)
                    End If
                End If

                If hasFlags Then
                    ' The raw value is stored and then tested bit by bit. Flags 144 = 128 + 16 put
                    ' the computer in ProbePCs and MasterPCs and remove it from both tunnel lists.
                    Flags = CInt(computerRow(flagsColumn))
                    ComputersStatusFlags(ComputerId) = Flags

                    'Is this a master
                    If (Flags And ComputerStatusFlags.Master) <> 0 Then
                        If Not MasterPCs.Contains(ComputerId) Then MasterPCs.Add(ComputerId)
                    Else
                        If MasterPCs.Contains(ComputerId) Then MasterPCs.Remove(ComputerId)
                    End If

                    'Is this a probe
                    If (Flags And ComputerStatusFlags.Probe) <> 0 Then
                        If Not ProbePCs.Contains(ComputerId) Then ProbePCs.Add(ComputerId)
                    Else
                        If ProbePCs.Contains(ComputerId) Then ProbePCs.Remove(ComputerId)
                    End If

                    'Tunnel Configured
                    If (Flags And ComputerStatusFlags.Tunnel) <> 0 Then
                        If Not TunnelComputers.Contains(ComputerId) Then TunnelComputers.Add(ComputerId)
                    Else
                        If TunnelComputers.Contains(ComputerId) Then TunnelComputers.Remove(ComputerId)
                    End If

                    'Tunnel Active
                    If (Flags And ComputerStatusFlags.TunnelActive) <> 0 Then
                        If Not TunnelActivePCs.Contains(ComputerId) Then TunnelActivePCs.Add(ComputerId)
                    Else
                        If TunnelActivePCs.Contains(ComputerId) Then TunnelActivePCs.Remove(ComputerId)
                    End If
                End If

                If hasUsername Then
                    StrName = If(computerRow.IsNull(userNameColumn), String.Empty, computerRow(userNameColumn).ToString())

                    ' A user name containing a colon counts as a signed-in session: it is stored
                    ' in LoggedOnUsers and the computer joins RunningTray. Any other value removes
                    ' the computer from both, but only when it was in RunningTray.
                    If StrName.Contains(":") Then
                        If LoggedOnUsers.ContainsKey(ComputerId) Then
                            LoggedOnUsers.Item(ComputerId) = StrName
                        Else
                            LoggedOnUsers.Add(ComputerId, StrName)
                        End If

                        If Not RunningTray.Contains(ComputerId) Then RunningTray.Add(ComputerId)
                    Else
                        If RunningTray.Contains(ComputerId) Then
                            LoggedOnUsers.Remove(ComputerId)
                            RunningTray.Remove(ComputerId)
                        End If
                    End If
                End If

                ' Idle state is tracked only for computers in RunningTray, so the username block
                ' must run first for each row. An idle value above 300 means idle; a missing value
                ' reads as -1, which means not idle.
                If hasIdleTime Then
                    idleTime = -1
                    If Not computerRow.IsNull(idleTimeColumn) Then
                        Long.TryParse(computerRow(idleTimeColumn).ToString(), idleTime)
                    End If

                    ' Get the current time and the idle time from the heartbeat
                    If RunningTray.Contains(ComputerId) Then
                        If idleTime > 300 Then
                            If Not IdlePCs.Contains(ComputerId) Then IdlePCs.Add(ComputerId)
                        Else
                            If IdlePCs.Contains(ComputerId) Then IdlePCs.Remove(ComputerId)
                        End If
                    Else
                        If IdlePCs.Contains(ComputerId) Then IdlePCs.Remove(ComputerId)
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error ends the loop, so rows after the failing one are not applied.
            LogEvent("Error: Cache could not read data from query results. " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Builds a sorted map from contact ID to FirstName LastName, using the shared cache instance's
    ''' RSContacts rather than this instance's. A repeated contact ID makes SortedList.Add throw.
    ''' </summary>
    Friend Function getContacts(ByRef objdb As db) As SortedList

        Dim oSorted As New SortedList
        Dim rsContactData = modMain.objCache.RSContacts

        If Not rsContactData Is Nothing AndAlso rsContactData.Tables(0).Rows.Count > 0 Then
            Dim DR As DataRow
            For Each DR In rsContactData.Tables(0).Rows
                ' Columns are read by position: 0 is the ID, 1 the first name and 2 the last name,
                ' matching the column order of the contact query.
                oSorted.Add(CInt(DR(0)), DR(1).ToString & " " & DR(2).ToString)
            Next
        End If

        'dispose the dataset
        Try
            rsContactData.Dispose()
        Catch
        End Try

        rsContactData = Nothing
        Return oSorted
    End Function

    ''' <summary>
    ''' Merges built-in remote command names and custom command names into one ID-to-name table.
    ''' Built-in names are added first, and a custom command with the same ID is skipped, so the
    ''' built-in name is kept.
    ''' </summary>
    Friend Function getCommands(ByVal objdb As db) As Hashtable
        Dim rsData As DataSet
        Dim DR As DataRow
        Dim oht As New Hashtable

        'Built in Commands
        rsData = RSRemoteCommands
        If Not rsData Is Nothing AndAlso rsData.Tables(0).Rows.Count > 0 Then
            For Each DR In rsData.Tables(0).Rows
                ' Column 0 is the ID and column 1 the name, matching the ID,Name order of the
                ' remote command query.
                oht.Add(CInt(DR(0)), DR(1).ToString)
            Next
        End If

        'dispose the dataset
        Try
            rsData.Dispose()
        Catch
        End Try

        rsData = Nothing

        'Custom Commands
        rsData = RSCustomCommands
        If Not rsData Is Nothing AndAlso rsData.Tables(0).Rows.Count > 0 Then
            For Each DR In rsData.Tables(0).Rows
                If Not oht.ContainsKey(CInt(DR("ID"))) Then oht.Add(CInt(DR("ID")), DR("Name").ToString)
            Next
        End If

        'dispose the dataset
        Try
            rsData.Dispose()
        Catch
        End Try

        rsData = Nothing
        Return oht
    End Function

    ''' <summary>
    ''' Picks an image index for a computer's icon, refreshing the computer first when objdb is
    ''' given. Mobile, Linux and Mac computers return fixed indexes chosen by their late, probe and
    ''' master state. All others start from 49, add 6 for servers, then add an offset for the first
    ''' matching state in this order: offline, late, probe, master, idle, tray running. Example: a
    ''' server master with the tray running and not idle gives 55 + 106 = 161; a computer in no list
    ''' gives 49.
    ''' </summary>
    Friend Function GetComputerIcon(ByVal CID As Integer, Optional ByVal objdb As db = Nothing) As Integer
        If objdb IsNot Nothing Then
            GetComputerData({CID}, ComputerInfoType.Flags, objdb)
        End If


        Dim CPCGroupIcon As Integer = 49
        Try
            ' Reads the lists of the shared cache instance, not necessarily this one.
            If modMain.objCache.Servers.Contains(CID) Then CPCGroupIcon += 6
            If modMain.objCache.Mobiles.Contains(CID) Then
                If modMain.objCache.LatePCs.Contains(CID) Then
                    Return 153
                Else
                    Return 80
                End If
            End If
            If modMain.objCache.Unix.Contains(CID) Then
                If modMain.objCache.LatePCs.Contains(CID) Then
                    Return 150
                ElseIf modMain.objCache.ProbePCs.Contains(CID) Then
                    Return 151
                ElseIf modMain.objCache.MasterPCs.Contains(CID) Then
                    Return 149
                Else
                    Return 81
                End If
            End If
            If modMain.objCache.MACs.Contains(CID) Then
                If modMain.objCache.LatePCs.Contains(CID) Then
                    Return 152
                Else
                    Return 82
                End If
            End If
            If modMain.objCache.OfflinePCs.Contains(CID) Then Return CPCGroupIcon + 2
            If modMain.objCache.LatePCs.Contains(CID) Then Return CPCGroupIcon + 5
            If modMain.objCache.ProbePCs.Contains(CID) Then
                If modMain.objCache.IdlePCs.Contains(CID) Then
                    Return CPCGroupIcon + 108
                ElseIf modMain.objCache.RunningTray.Contains(CID) Then
                    Return CPCGroupIcon + 109
                Else
                    Return CPCGroupIcon + 107
                End If
            End If
            If modMain.objCache.MasterPCs.Contains(CID) Then
                If modMain.objCache.IdlePCs.Contains(CID) Then
                    Return CPCGroupIcon + 105
                ElseIf modMain.objCache.RunningTray.Contains(CID) Then
                    Return CPCGroupIcon + 106
                Else
                    Return CPCGroupIcon + 4
                End If
            End If
            ' Idle is checked before tray running. A computer can only be idle while it is in
            ' RunningTray, because SetComputersData removes all others from IdlePCs.
            If modMain.objCache.IdlePCs.Contains(CID) Then Return CPCGroupIcon + 3
            If modMain.objCache.RunningTray.Contains(CID) Then Return CPCGroupIcon + 110

        Catch ex As Exception
            LogEvent("Get ComputerIcon " & ex.Message)
        End Try
        Return CPCGroupIcon
    End Function

    ''' <summary>
    ''' Refreshes the device row in RSNetworkDevices, then picks its icon from deviceType and
    ''' internalFlags. The device must exist in the cache after the refresh, because First throws
    ''' when nothing matches. The status argument is always False here, so agent-based types get
    ''' their base index plus 1 and the internal flags are not consulted.
    ''' </summary>
    Public Function GetNetDeviceIcon(ByVal deviceId As Integer, ByRef objDb As db) As Integer

        GetNetDeviceData({deviceId}, objDb)

        Dim RSDevices As DataTable = RSNetworkDevices.Tables(0)
        Dim DR As DataRow = RSDevices.Select("deviceid =" & deviceId).First 'filters the selected device to acces through DR rather then exectuting DR = myhashtable.Current
        Dim deviceType As Integer = CInt(DR.Item("deviceType")) 'Grabs the device type 
        Dim deviceInternalFlags As Integer = 0

        If Not DR.IsNull("internalFlags") Then deviceInternalFlags = CInt(DR.Item("internalFlags")) 'Grabs the initial internal flag value

        Return GetIconBasedOnStatus(deviceId, deviceType, deviceInternalFlags, False)
    End Function

    ''' <summary>
    ''' Maps a device type to its base image index. For agent-based types the index moves by 1 when
    ''' argDeviceStatus is False, and otherwise by the offset chosen from the internal flags. Other
    ''' types always get their base index, and unknown types get 5. Example: type 4 with status True
    ''' and flags 6 gives 137 + 2 = 139, because bit 2 wins over bit 4.
    ''' </summary>
    Public Shared Function GetIconBasedOnStatus(ByVal argDeviceID As Integer, ByVal argDeviceType As Integer, ByVal argInternalFlags As Integer, ByVal argDeviceStatus As Boolean) As Integer

        Dim imageIndexOffset As Integer = 5
        Dim IsComputerAgentBasedDevice As Boolean = False

        Select Case argDeviceType
            Case 1 'Network 
                imageIndexOffset = 61
            Case 2 'Desktop
                imageIndexOffset = 133
                IsComputerAgentBasedDevice = True
            Case 3 'Laptop
                imageIndexOffset = 189
                IsComputerAgentBasedDevice = True
            Case 4 'Server
                imageIndexOffset = 137
                IsComputerAgentBasedDevice = True
            Case 5 'Printer
                imageIndexOffset = 43
            Case 6 'Switch/Router
                imageIndexOffset = 47
            Case 7 'MAC
                imageIndexOffset = 147
                IsComputerAgentBasedDevice = True
            Case 8 'Xanadoo
                imageIndexOffset = 177
                IsComputerAgentBasedDevice = True
            Case 9 'Window CE Device
                imageIndexOffset = 179
                IsComputerAgentBasedDevice = True
            Case 10 'Windows Mobile Device
                imageIndexOffset = 181
                IsComputerAgentBasedDevice = True
            Case 11 'iPads
                imageIndexOffset = 183
            Case 12 'iPods
                imageIndexOffset = 184
            Case 13 'iPhones
                imageIndexOffset = 185
            Case 14 'Android Mobile Device
                imageIndexOffset = 186
            Case 15 'Ubuntu Device
                imageIndexOffset = 187
                IsComputerAgentBasedDevice = True
            Case Else
                imageIndexOffset = 5
        End Select

        If (IsComputerAgentBasedDevice = True) Then 'computer based devices have a red x on them used to indicate down

            If Not argDeviceStatus Then
                imageIndexOffset += 1
            Else
                imageIndexOffset += GetIconIndexOffsetBasedOnStatusFlag(argInternalFlags)
            End If

        End If

        Return imageIndexOffset

    End Function

    ''' <summary>
    ''' Returns the offset for the lowest set bit among 2 through 16384, because the first matching
    ''' test wins. Bit 1 alone, or no listed bit, gives 0. Example: 48 (16 + 32) gives 5, and 6 (2 +
    ''' 4) gives 2. Offsets run from 2 to 15, one per bit.
    ''' </summary>
    Public Shared Function GetIconIndexOffsetBasedOnStatusFlag(ByVal internalFlagValue As Integer) As Integer

        Dim deviceFlagSplitter As Integer = 0

        If ((internalFlagValue And 2) = 2) Then 'lighting symbol used to indicate patches needed
            deviceFlagSplitter = 2
        ElseIf ((internalFlagValue And 4) = 4) Then 'Nic OFF at record U50
            deviceFlagSplitter = 3
        ElseIf ((internalFlagValue And 8) = 8) Then 'No accessible drive found at record U12 or data corruption discovered at record U12 or S9 sensor down
            deviceFlagSplitter = 4
        ElseIf ((internalFlagValue And 16) = 16) Then 'Ran out of disk space at record U62
            deviceFlagSplitter = 5
        ElseIf ((internalFlagValue And 32) = 32) Then 'Ran out of memory errors at record U65
            deviceFlagSplitter = 6
        ElseIf ((internalFlagValue And 64) = 64) Then 'Found a virus at record U13
            deviceFlagSplitter = 7
        ElseIf ((internalFlagValue And 128) = 128) Then 'Problem reading SMART data
            deviceFlagSplitter = 8
        ElseIf ((internalFlagValue And 256) = 256) Then 'S1 Sensor down
            deviceFlagSplitter = 9
        ElseIf ((internalFlagValue And 512) = 512) Then 'S2 Sensor down
            deviceFlagSplitter = 10
        ElseIf ((internalFlagValue And 1024) = 1024) Then 'S3 Sensor down
            deviceFlagSplitter = 11
        ElseIf ((internalFlagValue And 2048) = 2048) Then 'S4 Sensor down
            deviceFlagSplitter = 12
        ElseIf ((internalFlagValue And 4096) = 4096) Then 'S5 Sensor down
            deviceFlagSplitter = 13
        ElseIf ((internalFlagValue And 8192) = 8192) Then 'S6 Sensor down
            deviceFlagSplitter = 14
        ElseIf ((internalFlagValue And 16384) = 16384) Then 'S7 Sensor down
            deviceFlagSplitter = 15
        Else
            deviceFlagSplitter = 0
        End If

        Return deviceFlagSplitter
    End Function

#Region "NodeSaving"
    ''' <summary>
    ''' Each type selects the fraction added to an ID to form a SavedNodes key, so the same number
    ''' used by different types gets different keys.
    ''' </summary>
    Friend Enum NodeType
        Clients = 1
        Locations = 2
        Computers = 3
        Groups = 4
        Agents = 5
        Contacts = 6
        Users = 7
        Scripts = 8
        NetDevice = 9
    End Enum

    ''' <summary>
    ''' Looks for a saved node under the ID plus the type's fraction: ID 42 as Computers looks up
    ''' 42.3, and as Groups 42.4. The key is a Double, so GetNode and AddNode must build it with the
    ''' same expression. An unknown type returns False.
    ''' </summary>
    Friend Function NodeExists(ID As Integer, Location As NodeType) As Boolean

        Select Case Location
            Case NodeType.Clients
                If SavedNodes.ContainsKey(ID + 0.1) Then Return True
            Case NodeType.Locations
                If SavedNodes.ContainsKey(ID + 0.2) Then Return True
            Case NodeType.Computers
                If SavedNodes.ContainsKey(ID + 0.3) Then Return True
            Case NodeType.Groups
                If SavedNodes.ContainsKey(ID + 0.4) Then Return True
            Case NodeType.Agents
                If SavedNodes.ContainsKey(ID + 0.5) Then Return True
            Case NodeType.Contacts
                If SavedNodes.ContainsKey(ID + 0.6) Then Return True
            Case NodeType.Users
                If SavedNodes.ContainsKey(ID + 0.7) Then Return True
            Case NodeType.Scripts
                If SavedNodes.ContainsKey(ID + 0.8) Then Return True
            Case NodeType.NetDevice
                If SavedNodes.ContainsKey(ID + 0.9) Then Return True
        End Select

        Return False
    End Function


    ''' <summary>
    ''' Returns the TreeNode saved under this ID and type, or Nothing when none was saved or the
    ''' type is unknown.
    ''' </summary>
    Friend Function GetNode(ID As Integer, Location As NodeType) As TreeNode

        Select Case Location
            Case NodeType.Clients
                If SavedNodes.ContainsKey(ID + 0.1) Then Return SavedNodes.Item(ID + 0.1)
            Case NodeType.Locations
                If SavedNodes.ContainsKey(ID + 0.2) Then Return SavedNodes.Item(ID + 0.2)
            Case NodeType.Computers
                If SavedNodes.ContainsKey(ID + 0.3) Then Return SavedNodes.Item(ID + 0.3)
            Case NodeType.Groups
                If SavedNodes.ContainsKey(ID + 0.4) Then Return SavedNodes.Item(ID + 0.4)
            Case NodeType.Agents
                If SavedNodes.ContainsKey(ID + 0.5) Then Return SavedNodes.Item(ID + 0.5)
            Case NodeType.Contacts
                If SavedNodes.ContainsKey(ID + 0.6) Then Return SavedNodes.Item(ID + 0.6)
            Case NodeType.Users
                If SavedNodes.ContainsKey(ID + 0.7) Then Return SavedNodes.Item(ID + 0.7)
            Case NodeType.Scripts
                If SavedNodes.ContainsKey(ID + 0.8) Then Return SavedNodes.Item(ID + 0.8)
            Case NodeType.NetDevice
                If SavedNodes.ContainsKey(ID + 0.9) Then Return SavedNodes.Item(ID + 0.9)
        End Select


        Return Nothing
    End Function

    ''' <summary>
    ''' Saves tn under the ID plus the type's fraction, replacing any node already saved for that
    ''' pair. An unknown type saves nothing.
    ''' </summary>
    Friend Sub AddNode(ID As Integer, Location As NodeType, tn As TreeNode)

        Select Case Location
            Case NodeType.Clients
                If Not SavedNodes.ContainsKey(ID + 0.1) Then
                    SavedNodes.Add(ID + 0.1, tn)
                Else
                    SavedNodes.Item(ID + 0.1) = tn
                End If
            Case NodeType.Locations
                If Not SavedNodes.ContainsKey(ID + 0.2) Then
                    SavedNodes.Add(ID + 0.2, tn)
                Else
                    SavedNodes.Item(ID + 0.2) = tn
                End If
            Case NodeType.Computers
                If Not SavedNodes.ContainsKey(ID + 0.3) Then
                    SavedNodes.Add(ID + 0.3, tn)
                Else
                    SavedNodes.Item(ID + 0.3) = tn
                End If
            Case NodeType.Groups
                If Not SavedNodes.ContainsKey(ID + 0.4) Then
                    SavedNodes.Add(ID + 0.4, tn)
                Else
                    SavedNodes.Item(ID + 0.4) = tn
                End If
            Case NodeType.Agents
                If Not SavedNodes.ContainsKey(ID + 0.5) Then
                    SavedNodes.Add(ID + 0.5, tn)
                Else
                    SavedNodes.Item(ID + 0.5) = tn
                End If
            Case NodeType.Contacts
                If Not SavedNodes.ContainsKey(ID + 0.6) Then
                    SavedNodes.Add(ID + 0.6, tn)
                Else
                    SavedNodes.Item(ID + 0.6) = tn
                End If
            Case NodeType.Users
                If Not SavedNodes.ContainsKey(ID + 0.7) Then
                    SavedNodes.Add(ID + 0.7, tn)
                Else
                    SavedNodes.Item(ID + 0.7) = tn
                End If
            Case NodeType.Scripts
                If Not SavedNodes.ContainsKey(ID + 0.8) Then
                    SavedNodes.Add(ID + 0.8, tn)
                Else
                    SavedNodes.Item(ID + 0.8) = tn
                End If
            Case NodeType.NetDevice
                If Not SavedNodes.ContainsKey(ID + 0.9) Then
                    SavedNodes.Add(ID + 0.9, tn)
                Else
                    SavedNodes.Item(ID + 0.9) = tn
                End If
        End Select
    End Sub
#End Region
#Region "Build Lists"
    ''' <summary>
    ''' Rebuilds Users, which maps the user ID as text to the user name, and Userslist, whose
    ''' entries are name - folder, then null, then ID, or just the name when the folder is blank.
    ''' Both are recreated first, so with no RSUsers they end up empty. A repeated UserID makes
    ''' Hashtable.Add throw.
    ''' </summary>
    Public Sub BuildUsersLists()
        Dim DR As DataRow
        Dim RSData As DataSet

        Users = New Hashtable
        Userslist = New ArrayList
        If RSUsers Is Nothing Then Return 'no database results so exit routine

        RSData = RSUsers
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                Users.Add(DR("UserID").ToString, DR("username").ToString)
                ' Example: user Tech1 in folder Support with ID 12 gives Tech1 - Support, null,
                ' 12.
                If DR("FolderName").ToString.Trim = "" Then
                    Userslist.Add(DR("username").ToString & vbNullChar & DR("UserID").ToString)
                Else
                    Userslist.Add(DR("username").ToString & " - " & DR("FolderName").ToString & vbNullChar & DR("UserID").ToString)
                End If

            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub 'BuildUsersLists

    ''' <summary>
    ''' Recreates Templatelist as Name-null-TemplateID entries; it stays empty when RSTemplates is
    ''' Nothing.
    ''' </summary>
    Public Sub BuildTemplateLists()
        Dim DR As DataRow
        Dim RSData As DataSet

        Templatelist = New ArrayList
        If RSTemplates Is Nothing Then Return 'no database results so exit routine

        RSData = RSTemplates
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                Templatelist.Add(DR("Name").ToString & vbNullChar & DR("TemplateID").ToString)
            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub

    ''' <summary>
    ''' Recreates AlertTemplatelist as Name-null-AlertActionID entries from the rows the class
    ''' filter in ReloadCache let through.
    ''' </summary>
    Public Sub BuildAlertLists()
        Dim DR As DataRow
        Dim RSData As DataSet

        AlertTemplatelist = New ArrayList
        If RSAlertTemplates Is Nothing Then Return 'no database results so exit routine

        RSData = RSAlertTemplates
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                AlertTemplatelist.Add(DR("Name").ToString & vbNullChar & DR("AlertActionID").ToString)
            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub
    ''' <summary>
    ''' Recreates MaintWindowslist as Name-null-MaintenanceID entries; it stays empty when
    ''' RSMaintenanceWindows is Nothing.
    ''' </summary>
    Public Sub BuildMaintenaceList()
        Dim DR As DataRow
        Dim RSData As DataSet

        MaintWindowslist = New ArrayList
        If RSMaintenanceWindows Is Nothing Then Return 'no database results so exit routine

        RSData = RSMaintenanceWindows
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                MaintWindowslist.Add(DR("Name").ToString & vbNullChar & DR("MaintenanceID").ToString)
            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub

    ''' <summary>
    ''' Fills Functions with one hashtable per function, holding every column as text under its
    ''' column name and keyed by the integer FunctionID. Names are also split into IF lists
    ''' (FunctionType 1) and THEN lists (any other type). When RSFunctions is Nothing the method
    ''' returns before clearing anything, so earlier lists survive.
    ''' </summary>
    Public Sub BuildFunctionLists()
        Dim DR As DataRow
        Dim RSData As DataSet
        Dim oHT As Hashtable
        Dim i As Integer
        Dim functionFlag As Integer
        If RSFunctions Is Nothing Then Return 'no database results so exit routine

        Functions.Clear()
        FunctionsIF.Clear()
        FunctionsTHEN.Clear()

        RSFunctionsGlobal.Clear()
        RSFunctionsComputer.Clear()
        RSFunctionsNetwork.Clear()
        RSFunctionsMobile.Clear()
        RSFunctionsContact.Clear()

        RSFunctionsIFGlobal.Clear()
        RSFunctionsIFComputer.Clear()
        RSFunctionsIFNetwork.Clear()
        RSFunctionsIFMobile.Clear()
        RSFunctionsIFContact.Clear()

        RSData = RSFunctions
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                If Not Functions.ContainsKey(DR("FunctionID").ToString) Then
                    oHT = New Hashtable
                    For i = 0 To RSData.Tables(0).Columns.Count - 1
                        oHT.Add(RSData.Tables(0).Columns(i).ColumnName, DR.Item(i).ToString)
                    Next
                    Functions.Add(CInt(oHT("FunctionID")), oHT)

                    If DR("FunctionType").ToString = "1" Then
                        FunctionsIF.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                    Else
                        FunctionsTHEN.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                    End If

                    ' FunctionFlag bits pick the targets: 1 global, 2 computer, 4 network, 8
                    ' mobile and 16 contact, matching the list names. Flag 6 on a type 2 function
                    ' puts it only in RSFunctionsComputer and RSFunctionsNetwork. Without the
                    ' column, every function goes to the global list of its kind. With the column,
                    ' types other than 1 and 2 go to no target list.
                    If DR.Table.Columns.Contains("FunctionFlag") Then
                        functionFlag = CInt(DR("FunctionFlag"))
                        Select Case DR("FunctionType").ToString
                            Case "1"
                                If (functionFlag And 1) <> 0 Then
                                    RSFunctionsIFGlobal.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 2) <> 0 Then
                                    RSFunctionsIFComputer.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 4) <> 0 Then
                                    RSFunctionsIFNetwork.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 8) <> 0 Then
                                    RSFunctionsIFMobile.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 16) <> 0 Then
                                    RSFunctionsIFContact.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If
                            Case "2"
                                If (functionFlag And 1) <> 0 Then
                                    RSFunctionsGlobal.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 2) <> 0 Then
                                    RSFunctionsComputer.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 4) <> 0 Then
                                    RSFunctionsNetwork.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 8) <> 0 Then
                                    RSFunctionsMobile.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                                If (functionFlag And 16) <> 0 Then
                                    RSFunctionsContact.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                                End If

                        End Select
                    Else
                        If DR("FunctionType").ToString = "1" Then
                            RSFunctionsIFGlobal.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                        Else
                            RSFunctionsGlobal.Add(DR("Name").ToString & vbNullChar & DR("FunctionID").ToString)
                        End If
                    End If

                End If

            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds AvailableApps, mapping each app name to a hashtable of every column as text, with
    ''' nulls stored as empty strings. When two rows share a name, only the first is kept. Does
    ''' nothing when RSApps is Nothing.
    ''' </summary>
    Public Sub BuildAppsLists()
        Dim DR As DataRow
        Dim RSData As DataSet
        Dim oHT As Hashtable
        Dim i As Integer

        If RSApps Is Nothing Then Return 'no database results so exit routine

        AvailableApps.Clear()
        RSData = RSApps
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                oHT = New Hashtable
                For i = 0 To RSData.Tables(0).Columns.Count - 1
                    If DR.IsNull(i) Then
                        oHT.Add(RSData.Tables(0).Columns(i).ColumnName, "")
                    Else
                        oHT.Add(RSData.Tables(0).Columns(i).ColumnName, DR.Item(i).ToString)
                    End If
                Next
                If Not AvailableApps.ContainsKey(oHT("Name")) Then
                    AvailableApps.Add(oHT("Name"), oHT)

                End If
            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub ' BuildApps

    ''' <summary>
    ''' Recreates Contacts (ID to Last, First) for every cached row, and ContactsList (Name-null-ID)
    ''' for contacts with ClientID 0 only. Per-client contacts added later therefore stay out of the
    ''' shared list. It tests this instance's RSContacts but reads the shared instance's.
    ''' </summary>
    Public Sub BuildContactsLists()
        Dim DR As DataRow
        Dim RSData As DataSet

        Contacts = New SortedList
        ContactsList = New ArrayList

        If RSContacts Is Nothing Then Return 'no database results so exit routine

        RSData = modMain.objCache.RSContacts
        If Not RSData Is Nothing AndAlso RSData.Tables(0).Rows.Count > 0 Then
            For Each DR In RSData.Tables(0).Rows
                ' A repeated ContactID makes SortedList.Add throw and stops the rebuild.
                Contacts.Add(CInt(DR("ContactID")), DR("LastName").ToString & ", " & DR("FirstName").ToString)
                If DR("ClientID").ToString = "0" Then
                    ContactsList.Add(DR("LastName").ToString & ", " & DR("FirstName").ToString & vbNullChar & DR("ContactID").ToString)
                End If
            Next
        End If

        'dispose the dataset
        Try
            RSData.Dispose()
        Catch
        End Try

        RSData = Nothing
    End Sub 'BuildContactsLists

#End Region

#Region "Script Populate"

    ''' <summary>
    ''' Builds the script lists and two permission-pruned copies of RSAllScripts. Every script goes
    ''' into Scripts and Scriptslist, and non-function scripts are sorted into the other lists by
    ''' name and flag bits. For users without ManageLocations, rows whose read list has none of
    ''' their classes are removed from RSScripts, and rows whose edit list has none are removed from
    ''' RSScriptsEdit. A row with an unreadable column sets RSAllScripts to Nothing and returns
    ''' early, leaving lists partial and copies unpruned, so the next ReloadCache requeries scripts.
    ''' </summary>
    Public Sub BuildScriptsLists(objdb As db)
        Dim DR As DataRow
        Dim RSDeleteIndex As New ArrayList
        Dim RSDeleteIndexEdit As New ArrayList

        If RSAllScripts Is Nothing Then Return 'no database results so exit routine

        RSScripts = RSAllScripts.Copy()
        RSScriptsEdit = RSAllScripts.Copy()

        Scriptslist = New ArrayList
        ClientScriptslist = New ArrayList
        SoftScriptslist = New ArrayList
        AppsScriptslist = New ArrayList
        GroupsAlertsScriptslist = New ArrayList

        Dim ScriptID As String
        Dim ComputerScript As Integer
        Dim PermList As String
        Dim EditPermList As String
        Dim Function_Script As Integer
        Dim SelfScripts As Boolean
        Dim MasterAlerts As Boolean
        Dim AllUsers As Boolean
        Dim Sname As String
        Dim Flags As Integer

        Scripts = New Hashtable
        ' The user's classes as text, for example 2 and 12, used in the membership tests below.
        Dim listOfUserClasses As String = SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)
        Dim arrUserClasses() As String = listOfUserClasses.Split(","c)
        ' idx is the row's position in RSAllScripts. It matches the row's position in both copies,
        ' because nothing is removed until the loop ends.
        Dim idx As Integer = 0 'Keeps a track of which row to delete

        If Not RSAllScripts Is Nothing AndAlso RSAllScripts.Tables(0).Rows.Count > 0 Then
            For Each DR In RSAllScripts.Tables(0).Rows
                Try
                    ScriptID = DR("ScriptID").ToString
                    ComputerScript = CInt(DR("ComputerScript"))
                    PermList = DR("Permission").ToString
                    EditPermList = DR("EditPermission").ToString
                    Function_Script = CInt(DR("FunctionScript"))
                    Sname = DR("ScriptName").ToString
                    Flags = CInt(DR("ScriptFlags"))
                Catch Ex As Exception
                    RSAllScripts = Nothing
                    Return
                End Try
                ' A repeated ScriptID makes Hashtable.Add throw, and that exception is not caught
                ' here.
                Scripts.Add(ScriptID, Sname)
                ' Bits 32, 64 and 128 of ScriptFlags. Any one of them keeps a script out of
                ' GroupsAlertsScriptslist and ClientScriptslist.
                SelfScripts = CBool(Flags And 32)
                MasterAlerts = CBool(Flags And 64)
                AllUsers = CBool(Flags And 128)

                If Function_Script <> 1 Then 'function scripts are left out of these lists
                    If Not SelfScripts And Not MasterAlerts And Not AllUsers Then
                        GroupsAlertsScriptslist.Add(Sname & vbNullChar & ScriptID)
                    End If

                    ' Every non-function script lands in exactly one of two lists: SoftScriptslist
                    ' when its name starts with Software (case-sensitive), otherwise
                    ' AppsScriptslist.
                    If Sname.StartsWith("Software") Then
                        SoftScriptslist.Add(Sname & vbNullChar & ScriptID)
                    Else 'group script
                        AppsScriptslist.Add(Sname & vbNullChar & ScriptID)
                    End If

                    If Not (ComputerScript = 1) AndAlso Not SelfScripts AndAlso Not MasterAlerts AndAlso Not AllUsers Then
                        ClientScriptslist.Add(Sname & vbNullChar & ScriptID)
                    End If
                End If
                Scriptslist.Add(Sname & vbNullChar & ScriptID)
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageLocations) Then
                    'Check Execute Permission
                    Dim blnPerm As Boolean = False
                    ' An edit list of 0, of 0 followed by a comma, or of empty text means everyone
                    ' may edit. Otherwise commas are added at both ends and each class is searched
                    ' as comma, class, comma, so class 2 does not match 12. For example, edit list
                    ' 3,12 becomes ,3,12, which contains ,12, for a user in class 12.
                    If EditPermList = "0," OrElse EditPermList = "" OrElse EditPermList = "0" Then
                        blnPerm = True

                        GoTo LoadExecPermission
                    End If

                    Dim editPermissionString As String = "," & EditPermList & ","
                    For Each userClass As String In arrUserClasses
                        If editPermissionString.Contains("," & userClass & ",") Then
                            blnPerm = True
                            Exit For
                        End If
                    Next

LoadExecPermission:
                    If Not blnPerm Then
                        RSDeleteIndexEdit.Add(idx)
                    End If

                    'Check the ReadOnly Permission
                    blnPerm = False
                    ' The read list follows the same rules as the edit list above.
                    If PermList = "0," OrElse PermList = "" OrElse PermList = "0" Then
                        blnPerm = True
                        GoTo LoadReadUsers
                    End If

                    Dim permissionString As String = "," & PermList & ","
                    For Each userClass As String In arrUserClasses
                        If permissionString.Contains("," & userClass & ",") Then
                            blnPerm = True
                            Exit For
                        End If
                    Next

LoadReadUsers:
                    If Not blnPerm Then
                        RSDeleteIndex.Add(idx)
                    End If
                End If
                idx += 1
            Next
        End If
        'Getting the index of rows starting from greater
        For indx As Integer = RSDeleteIndex.Count - 1 To 0 Step -1
            ' Indexes were collected in ascending order, so removing from the last one backwards
            ' keeps the earlier indexes pointing at the right rows.
            RSScripts.Tables(0).Rows.RemoveAt(CInt(RSDeleteIndex(indx)))
        Next

        For indx As Integer = RSDeleteIndexEdit.Count - 1 To 0 Step -1
            RSScriptsEdit.Tables(0).Rows.RemoveAt(CInt(RSDeleteIndexEdit(indx)))
        Next

        ' Sorting compares whole Name-null-ID strings, so the order follows the names first.
        Scriptslist.Sort()
        AppsScriptslist.Sort()
        GroupsAlertsScriptslist.Sort()
        SoftScriptslist.Sort()
        RSDeleteIndex = Nothing
        RSDeleteIndexEdit = Nothing
    End Sub
#End Region

#Region "HelperFunctions"
    ''' <summary>
    ''' Turns rows into list strings. With IDName empty, each entry is just FieldName. With
    ''' SecondField empty, it is FieldName, Seperator and IDName. Otherwise it is FieldName, a
    ''' space, SecondField, Seperator and IDName, so values A, B and 5 give A B, null, 5. A missing
    ''' column stops the loop, and the items built so far are returned.
    ''' </summary>
    Public Function GetList(ByVal DR() As DataRow, ByVal FieldName As String, ByVal IDName As String, Optional ByVal SecondField As String = "", Optional ByVal Seperator As String = vbNullChar) As Object()
        Dim List As New ArrayList
        Dim dr1 As DataRow
        Try
            For Each dr1 In DR
                If IDName = "" Then
                    List.Add(dr1(FieldName).ToString)
                Else
                    If SecondField = "" Then
                        List.Add(dr1(FieldName).ToString & Seperator & dr1(IDName).ToString)
                    Else
                        List.Add(dr1(FieldName).ToString & " " & dr1(SecondField).ToString & Seperator & dr1(IDName).ToString)
                    End If

                End If
            Next
        Catch ex As Exception

        End Try

        Return List.ToArray
    End Function
    ''' <summary>
    ''' Gets the client and list of all contacts, checks if the contract exists and if it does not adds the contacts list to the contacts control
    ''' </summary>
    ''' <param name="ClientID"></param>
    ''' <param name="objdb"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetContactListing(ClientID As Integer, objdb As db) As Object()
        Dim dr As DataRow()

        Try
            ' When no cached row has this ClientID, the client's contacts are queried and appended
            ' to RSContacts. They must arrive in the cached table's column order, including
            ' CacheTime, because they are added by ItemArray. A client with no contacts is queried
            ' again on every call. The result is the global contacts (ClientID 0) plus this
            ' client's contacts. Any error, such as RSContacts being Nothing, returns Nothing.
            dr = RSContacts.Tables(0).Select("ClientID=" & ClientID)

            If dr.Length = 0 Then
                Using ds As DataSet = objdb.ExecuteDataTable("select contacts.ContactID, contacts.FirstName, contacts.LastName,Contacts.ClientID, Now() as 'CacheTime' from contacts where clientid=" & ClientID & " Order by contacts.LastName,contacts.FirstName")
                    If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            RSContacts.Tables(0).Rows.Add(row.ItemArray)
                        Next
                    End If
                End Using

                dr = RSContacts.Tables(0).Select("ClientID=0 or ClientID=" & ClientID)
                Return GetList(dr, "FirstName", "ContactID", "LastName", vbNullChar)
            Else
                dr = RSContacts.Tables(0).Select("ClientID=0 or ClientID=" & ClientID)
                Return GetList(dr, "FirstName", "ContactID", "LastName", vbNullChar)
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns FieldName from the first row, or an empty string for no rows, a missing column or
    ''' any error.
    ''' </summary>
    Public Function GetValue(ByVal DR() As DataRow, ByVal FieldName As String) As String
        Try
            If Not DR Is Nothing AndAlso DR.Length > 0 AndAlso DR(0).Table.Columns.Contains(FieldName) Then
                Return DR(0)(FieldName).ToString
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function
#End Region

#Region "NetworkDevices"

    ''' <summary>
    ''' Refreshes the given devices in RSNetworkDevices. With no result field the returned map is
    ''' empty and ignored. The DataSet is created on first use, because it is passed by reference.
    ''' </summary>
    Friend Sub GetNetDeviceData(deviceIds As IEnumerable(Of Integer), objdb As db)
        GetCacheData(deviceIds.ToArray(), Nothing, "deviceId", netDeviceFields, "networkdevices", RSNetworkDevices, objdb)
    End Sub

    ''' <summary>
    ''' Refreshes contacts in RSContacts and rebuilds the contact lists. Passing Contacts as the
    ''' cache-control column skips the one-hour CacheTime expiry, so cached contacts are refetched
    ''' only when absent.
    ''' </summary>
    Friend Sub GetContactData(contactIds As IEnumerable(Of Integer), objdb As db)
        GetCacheData(contactIds.ToArray(), Nothing, "contactId", contactFields, "contacts", RSContacts, objdb, "Contacts")
        BuildContactsLists()
    End Sub

    ''' <summary>
    ''' Caches rows of table in cacheDataSet by idField and returns a map from each requested ID to
    ''' resultField. IDs not yet cached are fetched. When no cache-control column is given and the
    ''' table has a CacheTime column, rows read over an hour ago are fetched again. Fetched rows go
    ''' into the first table, and a new DataSet gets its columns from the first load. resultField,
    ''' when given, must appear in fields (case-insensitive), and objdb must be supplied.
    ''' </summary>
    Friend Function GetCacheData(dataIds As IEnumerable(Of Integer), resultField As String, idField As String, fields As IEnumerable(Of String), table As String, ByRef cacheDataSet As DataSet, ByRef objdb As db, Optional ByVal cacheControlColumn As String = Nothing) As Dictionary(Of Integer, Object)
        If dataIds Is Nothing Then
            Throw New ArgumentNullException("dataIds", "dataIds cannot be null")
        End If

        Dim createdDS As Boolean = False
        ' A new DataSet gets one empty table. createdDS then skips the cached-row checks, so every
        ' requested ID is fetched.
        If cacheDataSet Is Nothing Then
            cacheDataSet = New DataSet
            cacheDataSet.Tables.Add()
            createdDS = True
        End If

        If objdb Is Nothing Then
            Throw New ArgumentException("objdb", "must supply reference to database")
        End If

        ' A resultField that is not among fields throws before any query runs, since it could
        ' never appear in the fetched rows.
        If resultField IsNot Nothing AndAlso Not fields.Select(Function(s) s.ToLower()).Contains(resultField.ToLower()) Then
            Throw New ArgumentException("resultField", "resultField no in fields list")
        End If

        Dim resultMap As New Dictionary(Of Integer, Object)
        ' Starts with every requested ID. When the cache already holds rows, this is narrowed to
        ' the missing IDs plus the expired ones.
        Dim itemsNotCached As List(Of Integer) = dataIds.ToList()

        If Not createdDS AndAlso cacheDataSet.Tables.Count > 0 AndAlso cacheDataSet.Tables(0).Rows.Count > 0 Then
            Dim cachedItems = From r As DataRow In cacheDataSet.Tables(0).Rows Where dataIds.Contains(CInt(r(idField)))
            Dim cachedIds = cachedItems.Select(Function(r) CInt(r(idField)))
            'Add items that aren't in cache to list to retrieve
            itemsNotCached = (From i In dataIds Where Not cachedIds.Contains(i)).ToList()

            Dim expireTime As DateTime = Now.Subtract(New TimeSpan(1, 0, 0))

            If cacheControlColumn Is Nothing AndAlso cacheDataSet.Tables(0).Columns.Contains("CacheTime") Then
                'Add items in cache but not refreshed to list to retrieve
                itemsNotCached.AddRange((From r As DataRow In cachedItems Where expireTime > CDate(r("CacheTime")) Select CInt(r(idField))))
            Else
                Try
                    Dim t As Date = CDate(objdb.GetValue("Select " & cacheControlColumn & " from cachecontrol", "-9999"))
                    Dim ch As Date = CDate(CurrentCacheDates.Tables(0).Rows(0)(cacheControlColumn))
                Catch
                End Try
            End If
        End If

        If itemsNotCached IsNot Nothing AndAlso itemsNotCached.Count > 0 Then
            Try
                ' Each query adds Now() as CacheTime, which the expiry test above reads on later
                ' calls.
                Dim sql As String = "SELECT " & NewLine &
                    "    " & String.Join("," & NewLine & "    ", fields.ToArray) & "," & NewLine &
                    "    Now() as 'CacheTime'" &
                    "FROM " & table & NewLine &
                    "WHERE " & idField & " in (" & String.Join(", ", itemsNotCached.Select(Function(i) i.ToString()).ToArray()) & ")"

                Dim DAT As DataSet = objdb.ExecuteDataTable(sql)

                Try
                    ' A query failure could be leaving us with a null DAT that has no "tables". I am
                    ' a bit worried about returning to the caller an accurate capture of the data present
                    ' when data not returned from DB is instead returned from cache, and yet is old data.
                    If DAT IsNot Nothing AndAlso DAT.Tables.Count > 0 Then
                        cacheDataSet.Tables(0).BeginLoadData()
                        ' OverwriteChanges makes fetched rows replace cached rows that share the
                        ' table's primary key, and rows without a match are appended. Query and
                        ' load errors are swallowed, so the map then reflects whatever was already
                        ' cached.
                        cacheDataSet.Tables(0).Load(New DataTableReader(DAT.Tables(0)), LoadOption.OverwriteChanges)
                        cacheDataSet.Tables(0).EndLoadData()
                    End If
                Catch ex As Exception
                End Try
            Catch
            End Try
        End If


        ' Only rows whose ID was requested are mapped. With no resultField, the map is returned
        ' empty.
        If resultField IsNot Nothing Then
            For Each cachedRow As DataRow In (From r As DataRow In cacheDataSet.Tables(0).Rows
                                              Where dataIds.Contains(CInt(r(idField))))
                resultMap.Add(CInt(cachedRow(idField)), cachedRow(resultField))
            Next
        End If

        Return resultMap
    End Function

#End Region

End Class 'clsCache
