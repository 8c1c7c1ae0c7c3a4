' Declares the shared constants, enumerations and image-index lookups used across this module's
' callers: image-list positions, agent and remote command codes, alert and permission bits, check
' types and port numbers. Four ImageIs functions sort a tree-image index into a category. Each
' builds a public list of indices on its first call, then tests membership, so later calls reuse
' that list. GetDescription is an extension on any enum that returns the Description attribute
' text of a value's member, or the value's ToString when there is none. TimeZones maps a numeric
' UTC offset in hours to a fixed name.
Imports System.ComponentModel
Imports System.Reflection

Public Module modEnums
    ''' <summary>
    ''' Custom .NET date format with a 24-hour HH and zero-padded fields. A time of 2:05:09 PM
    ''' renders as 14:05:09, and text in this layout sorts in the same order as the times it
    ''' encodes.
    ''' </summary>
    Public Const MySQLDateFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' Each list is Nothing until its ImageIs function first runs and fills it. Because the fields
    ''' are public, a list assigned elsewhere before that first call is used as is, and the built-in
    ''' indices are never added.
    ''' </summary>
    Public NetDeviceImgIndices As List(Of Integer)
    Public ComputerImgIndices As List(Of Integer)
    Public ContactImgIndices As List(Of Integer)
    Public GroupImgIndices As List(Of Integer)

    ''' <summary>
    ''' Returns True when imageIndex is a network-device image position. On first use the list gets
    ''' NetDevice (5), the literal 61, VOIP through WebCam (43 to 47), Printer through 148 (133 to
    ''' 148), then ten literals from 177 to 189. For example, 140 lies in 133..148 and returns True,
    ''' while 149 returns False here and True from ImageIsComputer.
    ''' </summary>
    Public Function ImageIsNetworkDevice(imageIndex As Integer) As Boolean
        If NetDeviceImgIndices Is Nothing Then
            NetDeviceImgIndices = New List(Of Int32)
            NetDeviceImgIndices.Add(LTImgIndex.NetDevice)
            NetDeviceImgIndices.Add(61)
            ' For loop bounds include both ends, so the unnamed 44 to 46 join VOIP and WebCam in
            ' the set.
            For i As Integer = LTImgIndex.VOIP To LTImgIndex.WebCam
                NetDeviceImgIndices.Add(i)
            Next

            ' Bookmarks (144), UnknownDevice (142) and PrinterOffline (134) fall inside this
            ' range, so all of them count as network devices.
            For i As Integer = LTImgIndex.Printer To 148
                NetDeviceImgIndices.Add(i)
            Next

            ' These ten indices have no LTImgIndex name, so this list is the only place that
            ' classifies them.
            NetDeviceImgIndices.AddRange({177,
                                          179,
                                          181,
                                          183,
                                          184,
                                          185,
                                          186,
                                          187,
                                          188,
                                          189})
        End If

        ' Contains scans the 33 entries one by one, and duplicate entries would not change the
        ' answer.
        Return NetDeviceImgIndices.Contains(imageIndex)
    End Function

    ''' <summary>
    ''' Returns True for computer image positions. The list holds 49 to 59, then 60, then 66 through
    ''' ComputerMacintosh (83), then 149 to 165, then 190. So 60 is a computer, 61 is a network
    ''' device, and 65 (RetiredAssets) is neither. MobileDevice (80) and ComputerLinux (81) lie
    ''' inside 66..83 and count as computers.
    ''' </summary>
    Public Function ImageIsComputer(imageIndex As Integer) As Boolean
        If ComputerImgIndices Is Nothing Then
            ComputerImgIndices = New List(Of Integer)

            ' The loop takes every integer between the two members, named or not, so changing
            ' either end value in LTImgIndex changes the set.
            For x As Integer = LTImgIndex.ComputerOnlineDefault To LTImgIndex.ComputerServerMaster
                ComputerImgIndices.Add(x)
            Next

            ' Adding 60 on its own extends the 49..59 range by one; its neighbour 61 belongs to
            ' the network-device list instead.
            ComputerImgIndices.Add(LTImgIndex.ComputerServerOffline)

            ' The range starts at a literal 66, so 64 and 65 stay outside, and renumbering
            ' ComputerMacintosh moves the end of the range.
            For x As Integer = 66 To LTImgIndex.ComputerMacintosh
                ComputerImgIndices.Add(x)
            Next

            ' 149 to 165 sit just above the printer range ending at 148 and just below GroupPerms
            ' at 166, so the three sets do not overlap there.
            For x As Integer = 149 To 165
                ComputerImgIndices.Add(x)
            Next

            ComputerImgIndices.Add(190)
        End If

        Return ComputerImgIndices.Contains(imageIndex)
    End Function

    ''' <summary>
    ''' Only ContactCard (28) counts as a contact; the Contacts folder image (27) returns False.
    ''' </summary>
    Public Function ImageIsContact(imageIndex As Integer) As Boolean
        If ContactImgIndices Is Nothing Then
            ContactImgIndices = New List(Of Integer)
            ContactImgIndices.Add(LTImgIndex.ContactCard)
        End If

        Return ContactImgIndices.Contains(imageIndex)
    End Function

    ''' <summary>
    ''' The group list holds exactly four values: Groups (37) and the three positions 166 to 168.
    ''' </summary>
    Public Function ImageIsGroup(imageIndex As Integer) As Boolean
        If GroupImgIndices Is Nothing Then
            GroupImgIndices = New List(Of Integer)
            GroupImgIndices.AddRange({LTImgIndex.Groups,
                                      LTImgIndex.GroupPerms,
                                      LTImgIndex.GroupPermsExclude,
                                      LTImgIndex.GroupsSearch})
        End If

        Return GroupImgIndices.Contains(imageIndex)
    End Function

    ''' <summary>
    ''' Extension callable as value.GetDescription() on any enum. It finds the member whose name
    ''' equals the value's ToString and returns the text of its first Description attribute. For
    ''' example, Actions.NetworkPing gives "Ping Check" and EDFForm.NetworkDevices gives "Network
    ''' Devices".
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function GetDescription(en As [Enum]) As String
        Dim Type = en.[GetType]()

        ' A value with no named member has a numeric ToString, so GetMember finds nothing and the
        ' number text comes back. CType(99, Actions) gives "99". AlertAction.Email Or
        ' AlertAction.Pager gives "6", since that enum carries no Flags attribute.
        Dim memInfo = Type.GetMember(en.ToString())

        If memInfo IsNot Nothing And memInfo.Length > 0 Then
            ' The False argument skips inherited attributes; only the first Description found is
            ' used.
            Dim attrs = memInfo(0).GetCustomAttributes(GetType(DescriptionAttribute), False)

            If attrs IsNot Nothing And attrs.Length > 0 Then
                Return DirectCast(attrs(0), DescriptionAttribute).Description
            End If
        End If

        ' Members without a Description return their own name, so AlertStyles.Once gives "Once".
        ' Only Actions and EDFForm here carry Description attributes.
        Return en.ToString()
    End Function


    ''' <summary>
    ''' Holds no state; its one shared function is a pure lookup.
    ''' </summary>
    Public Class TimeZones
        ''' <summary>
        ''' Compares the offset by exact Double equality in Select Case. Offsets such as 5.5, 5.75,
        ''' -3.5 and 9.5 are exactly representable and match. Any other value, such as 4.5, 13 or an
        ''' offset with rounding error, falls through to "ERR". Names are returned exactly as
        ''' written.
        ''' </summary>
        Public Shared Function GetTimezoneName(TZ As Double) As String
            Select Case TZ
                Case - 12
                    Return "Dateline Standard Time"
                Case - 11
                    Return "Samoa Standard Time"
                Case - 10
                    Return "Hawaiian Standard Time"
                Case - 9
                    Return "Alaskan Standard Time"
                Case - 8
                    Return "Pacific_Standard_Time"
                Case - 7
                    Return "Mountain_Standard_Time"
                Case - 6
                    Return "Central_Standard_Time"
                Case - 5
                    Return "Eastern_Standard_Time"
                Case - 4
                    Return "Atlantic_Standard_Time"
                Case - 3.5
                    Return "Newfoundland and Labrador Standard Time"
                Case - 3
                    Return "East South America Standard Time"
                Case - 2
                    Return "Mid-Atlantic_Standard_Time"
                Case - 1
                    Return "Azores_Standard_Time"
                Case 0
                    Return "GMT_Standard_Time"
                Case 1
                    Return "Central_European_Time"
                Case 2
                    Return "Eastern_European_Time"
                Case 3
                    Return "Russian_Standard_Time"
                Case 3.5
                    Return "Iran_Standard_Time"
                Case 4
                    Return "Arabian_Standard_Time"
                Case 5
                    Return "West_Asia_Standard_Time"
                Case 5.5
                    Return "India_Standard_Time"
                Case 5.75
                    Return "Nepal_Standard_Time"
                Case 6
                    Return "Central_Asia_Standard_Time"
                Case 6.5
                    Return "Myanmar_Standard_Time"
                Case 7
                    Return "North_Asia_Standard_Time"
                Case 8
                    Return "China_Standard_Time"
                Case 9
                    Return "Korea_Standard_Time"
                Case 9.5
                    Return "Central_Australia_Standard_Time"
                Case 10
                    Return "Australian_Eastern_Standard_Time"
                Case 11
                    Return "Central_Pacific_Standard_Time"
                Case 12
                    Return "New_Zealand_Standard_Time"
            End Select

            ' Sentinel for an unmatched offset; callers must test for this text, since Nothing is
            ' never returned.
            Return "ERR"
        End Function
    End Class

    ''' <summary>
    ''' Check-type codes whose display text comes from GetDescription. Values 9 to 13 reuse the
    ''' descriptions of Ping, TCP, UDP and SNMP, so the text alone cannot tell, for example, Ping
    ''' from NetworkPing; compare the values instead.
    ''' </summary>
    Public Enum Actions
        <Description("Invalid")>
        Invalid = -1
        <Description("Database Check")>
        DatabaseCheck = 0
        <Description("Ping Check")>
        Ping = 1
        <Description("TCP Network Check")>
        TCP = 2
        <Description("UDP Network Check")>
        UDP = 3
        <Description("SNMP OID Check")>
        SNMP = 4
        <Description("Performance Counter Check")>
        Perf = 5
        <Description("Service Check")>
        System = 6
        <Description("Bandwidth Monitor Check")>
        BandwidthMonitor = 7
        <Description("Sensor Check")>
        SensorCheck = 8
        <Description("Ping Check")>
        NetworkPing = 9
        <Description("TCP Network Check")>
        NetworkTcp = 10
        <Description("UDP Network Check")>
        NetworkUdp = 11
        <Description("Web-Based Enterprise Management Check")>
        NetworkWbem = 12
        <Description("SNMP OID Check")>
        NetworkSnmp = 13
    End Enum

    ''' <summary>
    ''' Values are explicit and skip 29, 31, 33 and 34. A new member written without a value takes
    ''' the previous value plus one, so give it an explicit number.
    ''' </summary>
    Public Enum AgentCommandIDs
        cmdStatus = 1
        cmdFinishCommand = 2
        cmdInventory = 3
        cmdGetSchedule = 4
        cmdAlert = 5
        cmdGetConfig = 6
        cmdSmart = 7
        cmdConfig = 8
        cmdSaveLogs = 9
        cmdReport = 10
        cmdProbeConfig = 11
        cmdProbeDeviceStatus = 12
        cmdProbeDeviceInventory = 13
        cmdProbeDeviceConfig = 14
        cmdProbeAlert = 15
        cmdGetTemplate = 16
        cmdSendTemplate = 17
        cmdSendChat = 18
        cmdSendMessage = 19
        cmdRunScriptonMe = 20
        cmdSendTicketStatus = 21
        cmdSendCollectedData = 22
        cmdGetBackupJobs = 23
        cmdBackupJobStatus = 24
        cmdGetDestinationImages = 25
        cmdGetPlugins = 26
        cmdGetSelfProbeTemplates = 27
        cmdSendCollectedSnmpData = 28
        cmdGetAvailbleLanguages = 30
        cmdSendTrendingData = 32
        cmdGetServerDetectedRoles = 35
    End Enum

    ''' <summary>
    ''' Each value is a distinct power of two, so actions combine with Or and are tested with And.
    ''' For example, RaiseAlert Or Email Or Ticket is 1 + 2 + 1024 = 1027, and (1027 And Email)
    ''' &lt;&gt; 0 shows that Email is set.
    ''' </summary>
    Public Enum AlertAction
        RaiseAlert = 1
        Email = 2
        Pager = 4
        Voice = 8
        Fax = 16
        Print = 32
        File = 64
        Messenger = 128
        InstantMsg = 256
        Script = 512
        Ticket = 1024
        RaiseWarning = 2048
        RaiseInformation = 4096
        CustomAlert1 = 8192
        CustomAlert2 = 16384
        CustomAlert3 = 32768
        TicketComment = 65536
        TicketResponse = 131072
        CustomAlert4 = 262144
        CustomAlert5 = 524288
    End Enum

    ''' <summary>
    ''' Continuous is 0 and Once is 1; from Second on, each numeric value equals the ordinal in its
    ''' name.
    ''' </summary>
    Public Enum AlertStyles
        Continuous = 0
        Once = 1
        Second = 2
        Third = 3
        Fourth = 4
        Fifth = 5
        Sixth = 6
        Seventh = 7
        Eighth = 8
        Ninth = 9
        Tenth = 10
    End Enum

    ''' <summary>
    ''' Uses the same numbers 0 to 8 as Actions, so converting by number lands on the Actions member
    ''' with the same value, although two names differ (Bandwidth and BandwidthMonitor, Sensor and
    ''' SensorCheck).
    ''' </summary>
    Public Enum CheckAction
        DatabaseCheck = 0
        Ping = 1
        TCP = 2
        UDP = 3
        SNMP = 4
        Perf = 5
        System = 6
        Bandwidth = 7
        Sensor = 8
    End Enum

    ''' <summary>
    ''' Pending is 0, so a default-initialized CmdStatus reads as Pending.
    ''' </summary>
    Public Enum CmdStatus
        Pending = 0
        Issued = 1
        Executing = 2
        Success = 3
        Failed = 4
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a zero value matches no comparison member.
    ''' </summary>
    Public Enum Comparors
        Equals = 1
        NotEquals = 2
        GreaterThan = 3
        LessThan = 4
        Contains = 5
        AnyThing = 6
        InSet = 7
        Between = 8
        NotContains = 9
        RegexLike = 10
        NotRegexLike = 11
    End Enum

    ''' <summary>
    ''' Windows10 is 0, so a default-initialized value reads as Windows10.
    ''' </summary>
    Public Enum Compatiblity
        Windows10 = 0
        Windows2012 = 1
        Windows7 = 2
        VISTA = 3
        Win2003 = 4
        WinXP = 5
        Win2000 = 6
        WinNT = 7
        WinME = 8
        Win98 = 9
        MAC = 10
        LINUX = 11
        BASIC = 12
    End Enum

    Public Enum ConfigOutlookItems
        SystemBox = 0
        AppSystem = 1
        AppInterface = 2
        TaskOpen = 3
        TaskOpenHigh = 4
        TaskOpenDue = 5
        TaskFinish = 6
        TaskFinishHigh = 7
        TaskFinishDue = 8
        TaskSystem = 9
        CRMURL = 10
    End Enum

    Public Enum DBAgentCommands
        Restart = 1
        RestartIIS = 2
        RegenerateProperties = 3
        ClearBadMonitors = 4
        GetLicense = 5
        DoDailyMaintenace = 6
        ApplyGroupPatching = 7
        RemoveOrphanedRecords = 8
        DoExternalSync = 9
        BackupDatabase = 10
        ChangePassword = 11
        WriteSQLDebugLog = 12
        RefreshEDFs = 13
        UpdateAllAgentPlugins = 14
        InsertReportFilters = 15
        RebuildSubgroups = 16
        RunSearches = 17
        RunGroupAutoJoins = 18
        FullGroupRebuild = 19
        DebugScriptInit = 20
        DebugScriptRun = 21
    End Enum

    ''' <summary>
    ''' Values have gaps (8 to 12 and 14 to 16 are unused), and every member carries a Description
    ''' that GetDescription returns as display text.
    ''' </summary>
    Public Enum EDFForm
        <Description("Computers")>
        Computers = 1
        <Description("Locations")>
        Locations = 2
        <Description("Clients")>
        Clients = 3
        <Description("Probes")>
        Probes = 4
        <Description("Network Devices")>
        NetworkDevices = 5
        <Description("Tickets")>
        Tickets = 6
        <Description("Groups")>
        Groups = 7
        <Description("Contacts")>
        Contacts = 13
        <Description("Services")>
        Services = 17
    End Enum

    Public Enum EDFType
        Textbox = 0
        Checkbox = 1
        Dropdown = 2
    End Enum

    ''' <summary>
    ''' Powers of two from 1 to 256 that combine with Or. A combined value prints as its number
    ''' through ToString and GetDescription, because no Flags attribute is applied.
    ''' </summary>
    Public Enum Flags
        FastTalk = 1
        ProcessFilter = 2
        LockDown = 4
        EventFilter = 8
        Master = 16
        MonitorEnabled = 32
        LocalAccount = 64
        ProbeEnabled = 128
        ShadowProtect = 256
    End Enum

    Public Enum FormatStringType
        ToLowerUpperFirst = 0
        URLEncode = 1
        RemoveBadChar = 2
        RemoveFormatingChar = 3
    End Enum

    Public Enum GroupTypes
        Original = 0
        Permissions = 1
        Exclusions = 2
        Patching = 3
        Organizational = 4
        Monitoring = 5
        Automation = 6
        Template = 7
    End Enum

    Public Enum IncidentType
        Normal = 0
    End Enum

    ''' <summary>
    ''' Each value is the port number itself, so CInt(KnownPorts.HTTPS) gives 443 for use with
    ''' socket APIs.
    ''' </summary>
    Public Enum KnownPorts
        FTP = 21
        SSH = 22
        Telnet = 23
        SMTP = 25
        WHOIS = 43
        DNS = 53
        Gopher = 70
        Finger = 79
        HTTP = 80
        POP3 = 110
        ident = 113
        NNTP = 119
        NetBIOSNS = 137
        NetBIOSS = 139
        IMAP4 = 143
        SNMP = 161
        LDAP = 389
        HTTPS = 443
        exec = 512
        Login = 513
        rsh = 514
        email = 587
        SOCKS = 1080
        MSSQL = 1433
        HP = 2381
        Xbox = 3074
        MySQL = 3306
        TermSvcs = 3389
        Ventrilo = 3784
        Radmin = 4899
        Universal = 5000
        Slingbox = 5001
        VNCJAVA = 5800
        Hewlett = 5814
        VNC = 5900
        X11 = 6000
        IRC = 6667
        BitTorrent = 6969
        HTTPP = 8080
        GoToMyPC = 8200
    End Enum

    ''' <summary>
    ''' Values are image-list positions, read as ranges by the ImageIs functions above. Alerts and
    ''' Notification share 26, and Search and Binoculars share 109, so converting 26 or 109 back to
    ''' a name yields only one of each pair. Unnamed positions such as 61 or 148 appear only as
    ''' literals in the ImageIs functions.
    ''' </summary>
    Public Enum LTImgIndex
        EvvaLin = 0
        Help = 1
        LinkFolder = 2
        Link = 3
        Options = 4
        NetDevice = 5
        Folder = 7
        DashBoard = 8
        TechCenter = 9
        Parts = 11
        Tickets = 12
        TimeSheet = 13
        Admin = 14
        User = 15
        ToolFolder = 16
        Tool = 17
        ScheduleFolder = 18
        Schedule = 19
        Report = 20
        CustomCommand = 21
        TemplateFolder = 24
        Template = 25
        Alerts = 26
        Notification = 26
        Contacts = 27
        ContactCard = 28
        ClientsRoot = 29
        ClientNode = 30
        LocationNode = 31
        Network = 32
        ComputerHistory = 33
        ScheduledScripts = 34
        Monitors = 35
        Monitor = 36
        Groups = 37
        ''' <summary>
        ''' VOIP (43) and WebCam (47) bound the range in ImageIsNetworkDevice that also takes the
        ''' unnamed 44 to 46.
        ''' </summary>
        VOIP = 43
        WebCam = 47
        ''' <summary>
        ''' ComputerOnlineDefault through ComputerServerMaster (49 to 59) form the loop range in
        ''' ImageIsComputer. ComputerServerOffline (60) is added there by itself.
        ''' </summary>
        ComputerOnlineDefault = 49
        ComputerHasAlerts = 50
        ComputerOfflineLongTerm = 51
        ComputerWithTrayRunning = 52
        ComputerMasterWorkstation = 53
        ComputerWorkstationOffline = 54
        ComputerServer = 55
        ComputerServerHasAlerts = 56
        ComputerServerOfflineLongTerm = 57
        ComputerServerWithTrayRunning = 58
        ComputerServerMaster = 59
        ComputerServerOffline = 60
        FolderEmpty = 62
        Script = 63
        RetiredAssets = 65
        MobileDevice = 80
        ComputerLinux = 81
        ''' <summary>
        ''' ComputerMacintosh (83) ends the 66..83 computer range, so MobileDevice and
        ''' ComputerLinux, which sit below it, are classed as computers.
        ''' </summary>
        ComputerMacintosh = 83
        Project = 85
        ProjectNew = 86
        TicketComplete = 87
        TicketCreate = 88
        TicketStatusNew = 89
        TicketStatusOpen = 90
        TicketStatusStalled = 91
        UserFolder = 93
        Users = 94
        ScriptFolder = 95
        Scripts = 96
        ReportFolder = 97
        Reports = 98
        SearchesRoot = 99
        SearchFolder = 100
        CustomCommandsFolder = 101
        Quotes = 102
        Operations = 103
        ReportsAlt = 104
        DataViews = 105
        DataViewsFolder = 106
        DataViewItem1 = 107
        DataViewItem2 = 108
        Search = 109
        Binoculars = 109
        MonitorGrey = 110
        Job = 111
        Software = 112
        Key = 113
        Page = 114
        PageExcel = 115
        PageWord = 116
        Drive = 117
        Links = 118
        GreenError = 119
        BlueInformation = 120
        OrangeMajor = 121
        RedCritical = 122
        Command = 123
        CommandExecuting = 124
        CommandFail = 125
        CommandSuccess = 126
        ViewSortAsc = 130
        ViewSortDesc = 131
        ''' <summary>
        ''' Printer (133) opens the range that ImageIsNetworkDevice carries on to the literal 148.
        ''' </summary>
        Printer = 133
        PrinterOffline = 134
        UnknownDevice = 142
        Bookmarks = 144
        GroupPerms = 166
        GroupPermsExclude = 167
        GroupsSearch = 168
        LinkedClient = 169
        LinkedLocation = 170
        ComputerSearch = 191
        NetDeviceSearch = 192
        ContactSearch = 193
        UserSearch = 194
        MobileSearch = 195
    End Enum

    Public Enum LTItemType
        Group = 0
        Client = 1
        Location = 2
        Computer = 3
        Device = 4
    End Enum

    Public Enum LTServiceCommands
        UpdateSchedule = 128
        SendInventory = 129
        SendDrives = 130
        SendProcesses = 131
        SendSpyware = 132
        SendApps = 133
        SendEvents = 134
        SendPrinters = 135
        SendStatus = 136
        SendScreen = 137
        SendServices = 138
        AnalyzeNetwork = 139
    End Enum

    ''' <summary>
    ''' Repeats the numbers 128 to 139 of LTServiceCommands and adds 140 to 142, so converting a
    ''' value by number between the two keeps the same name for 128 to 139.
    ''' </summary>
    Public Enum LTSvcCommandIDs
        UpdateSchedule = 128
        SendInventory = 129
        SendDrives = 130
        SendProcesses = 131
        SendSpyware = 132
        SendApps = 133
        SendEvents = 134
        SendPrinters = 135
        SendStatus = 136
        SendScreen = 137
        SendServices = 138
        AnalyzeNetwork = 139
        WriteLastContactDate = 140
        KillVNC = 141
        KillTrays = 142
    End Enum

    ''' <summary>
    ''' Bit values 1, 2, 4 and 8 that combine with Or; for example, Read Or Change Or Delete is 11.
    ''' </summary>
    Public Enum Permission
        Read = 1
        Change = 2
        Insert = 4
        Delete = 8
    End Enum

    ''' <summary>
    ''' Sequential numbers 1 to 93, one per name. Adding two of them just gives another member's
    ''' value, for example 1 + 2 = commandshistory (3), so unlike Permission they are used singly.
    ''' </summary>
    Public Enum Permissions
        allelse = 1
        appshistory = 2
        commandshistory = 3
        computershistory = 4
        driveshistory = 5
        processeshistory = 6
        spywarehistory = 7
        agentshistory = 8
        agents = 9
        agentalerts = 10
        alerts = 11
        clients = 12
        commands = 13
        computers = 14
        config = 15
        contacts = 16
        defragmentation = 17
        drives = 18
        locations = 19
        users = 20
        errmsgs = 21
        ipcountry = 22
        ipprotocol = 23
        ipservices = 24
        logs = 25
        network = 26
        printers = 27
        processes = 28
        schedule = 29
        scheduledcommands = 30
        smartattributes = 31
        software = 32
        services = 33
        availableapps = 34
        errorlogs = 35
        groups = 36
        smartattributenames = 37
        reports = 38
        autostartup = 39
        autostartupdefs = 40
        datacache = 41
        dynamicclients = 42
        virusScanners = 43
        routers = 44
        links = 45
        timeslips = 46
        tickets = 47
        ticketdata = 48
        documents = 49
        passwords = 50
        projects = 51
        usershistory = 52
        remotecommands = 53
        agentgroups = 54
        autofixignore = 55
        agentignore = 56
        orderparts = 57
        quotes = 58
        networkdevices = 59
        extrafield = 60
        extrafielddata = 61
        agentcommands = 62
        agentcomputerdata = 63
        auditactions = 64
        commandactions = 65
        configbackup = 66
        configoutlook = 67
        customcommands = 68
        custommenus = 69
        customtabs = 70
        diskcleanup = 71
        hotfixes = 72
        hotfixmaster = 73
        networkdrives = 74
        processlist = 75
        sensorchecks = 76
        ticketdatatypes = 77
        ticketstatus = 78
        timecategory = 79
        timers = 80
        tweaks = 81
        users_extend = 82
        applicationblacklist = 83
        applicationwhitelist = 84
        failedemails = 85
        informationbase = 86
        licensemanagement = 87
        productkeys = 88
        probealerts = 89
        snmptraps = 90
        syslogtraps = 91
        mactable = 92
        regions = 93
    End Enum

    Public Enum PrinterCapablities
        Other = 0
        Color = 1
        Duplex = 2
        Copies = 3
        Collation = 4
        Stapling = 5
        Transparency = 6
        Punch = 7
        Cover = 8
        Bind = 9
        Black_and_White = 10
        One_Sided = 11
        Two_Sided_Long = 12
        Two_Sided_Short = 13
        Portrait = 14
        Landscape = 15
        Reverse_Portrait = 16
        Reverse_Landscape = 17
        Quality_High = 18
        Quality_Normal = 19
        Quality_Low = 20
    End Enum

    Public Enum QuestionType
        Textbox = 0
        RadioButton = 1
        CheckBox = 2
        DropDownList = 3
        DateAndTime = 4
    End Enum

    Public Enum RegistryTypes
        rNone = 0
        rString = 1
        rBinary = 2
        rDWord = 3
        rMulti = 4
        rQWord = 5
    End Enum

    ''' <summary>
    ''' The first block runs to 313 with gaps. Where several names share a value, Select Case takes
    ''' the first Case that matches, and ToString or GetDescription returns only one of those names,
    ''' so compare by number.
    ''' </summary>
    Public Enum RemoteCommandIDs
        Update = 1
        Execute = 2
        Install = 3
        Upload = 4
        DownLoad_LT = 5
        DownLoad = 6
        Dir = 7
        MkDir = 8
        RemDir = 9
        MoveDir = 10
        Redirect = 11
        DnsLookup = 12
        Ping = 13
        ipRenew = 14
        ipConfig = 15
        getEvents = 16
        getHardware = 17
        getProcesses = 18
        getSpyware = 19
        getDiskInfo = 20
        getSoftware = 21
        UpdateSchedule = 22
        RegRead = 23
        RegWrite = 24
        RegDelete = 25
        INIRead = 26
        INIWrite = 27
        getServices = 28
        FastTalk = 35
        ProcessFilter = 36
        EventFilter = 38
        AutoStartupDelete = 39
        AutoStartupDeleteBoot = 40
        getPrinters = 43
        printCancelAll = 44
        printResume = 45
        printDefault = 46
        printTest = 47
        KillProcess = 48
        SaveTextFile = 49
        ReadTextFile = 50
        MoveFile = 51
        DelFile = 52
        CopyFile = 53
        EjectCD = 54
        Message = 55
        MapDrive = 56
        FindFile = 57
        Service_Start = 58
        Service_Stop = 59
        CloseCD = 60
        PlaySound = 61
        PingLTS = 62
        WaitForFile = 63
        WakeOnLan = 64
        IEOpenPage = 65
        Hibernate = 66
        Logoff = 67
        Reboot = 68
        Shutdown = 69
        Suspend = 70
        MasterPC = 72
        GET_ScreenShot = 73
        RP_Kill = 74
        RP_SendCommand = 75
        Sniff = 77
        Identify_OS = 78
        Scan4Hosts = 79
        PortScan = 80
        qPing = 81
        DoAnalysis = 82
        WindowsUpdate = 83
        LocalAgentMon = 84
        LocalAgentMonRemove = 85
        Defrag = 86
        ScanDisk = 87
        PerformanceCounter = 88
        ScheduleTask = 89
        RunProgram = 90
        UninstallApp = 91
        TestCPS = 92
        ShareDir = 93
        UnShareDir = 94
        AddUser = 95
        ChangePassword = 96
        SNMPString = 97
        InstallEvvalin_Obsolete = 98
        UpdateEvvalin_Obsolete = 99
        InstallHotFix = 100
        ScanForHotFixes = 101
        BackupSystem = 102
        InstallTweak = 103
        UninstallTweak = 104
        ChangeServerAddress = 105
        UpdateProbeDevice = 106
        TFTPSend_Obsolete = 107
        SNMPSET_Obsolete = 108
        SNMPWalk = 109
        ToggleProbe = 110
        ChangeServiceLogin = 111
        CheckFile = 112
        LocalEvvaLin = 113
        ZipFiles = 114
        GetPortString = 115
        ShadowProtectControl = 116
        ShadowProtectCreate = 117
        ShadowProtectEdit = 118
        RunAsUser = 119
        RunAsAdmin = 120
        ChatToUser = 121
        MessageToUser = 122
        SendSystemInfo = 123
        SendNetworkInventory = 124
        TestMonitor = 125
        ProbeControl = 126
        CreateTunnel = 127
        TunnelControl = 128
        UpdatePlugins = 129
        GetBackupJobs = 130
        VirtualTelnetOpen = 131
        VirtualTelnetSendRaw = 132
        VirtualTelnetSendSecure = 133
        VirtualTelnetClose = 134
        VirtualSshOpen = 135
        VirtualSshSendRaw = 136
        VirtualSshSendSecure = 137
        VirtualSshClose = 138
        BitsDownload = 139
        BitsUpload = 140
        AntiVirusServerPluginCommand = 150
        UploadMonitorTrendingData = 151
        VirtualSessionOpen = 152
        VirtualSessionSendSecure = 153
        VirtualSessionClose = 154
        ClearMonitorTrendingData = 155
        iSendScreenshot = 200
        iRemote_Success = 201
        iSendSnifferLog = 202
        iSubmitReport = 203
        CleanDisk = 204
        SendDirectoryCache = 205
        SendRegistryCache = 206
        SendDriveCache = 207
        SendRegKeyCache = 208
        LabVNC = 209
        LockDown = 210
        ScriptCheckin = 211
        ScriptRemoteCheckin = 212
        BackupJobUpdate = 213
        iSetTracingOptions = 214
        iDelay = 298
        iFlushAndSend = 299
        RunEvvalinReplacement = 300
        InvokeScript = 301
        RunPluginSchedule = 302
        NetCheckConnectivity = 303
        NetGetSNMPOID = 304
        NetSetSNMPOID = 305
        NetSSHOpen = 306
        NetSSHClose = 307
        NetSSHSendRaw = 308
        NetSSHSendSecure = 309
        NetTelnetOpen = 310
        NetTelnetClose = 311
        NetTelnetSendRaw = 312
        NetTelnetSendSecure = 313
        ' Other names of the ids above (and ids modEnums lacked) that the command classes use;
        ' the numbers are those of EvvaLinCommon.ManagedEnums.RemoteCommandIDs.
        AddWhitelistEntry = 400
        Add_New_Task = 89
        Add_User = 95
        AlterStartFolder = 39
        ApprovePatches = 100
        AuditInventory = 401
        BIOSInfo = 17
        CancelAllJobs = 44
        CancelPrinterJobs = 44
        Change_Password = 96
        CleanAll = 204
        ControlPanel = 90
        DefragDisk = 86
        DownloadandInstallLTechAgentUpdate = 402
        DriveInfo = 20
        EjectCDTray = 54
        EnableAgentTracing = 214
        HardwareScan_WMI = 17
        IgnoreDevice = 403
        Inventory_Patches = 101
        InvokeComputer = 301
        KnownDosCommand = 2
        OSShellExecute = 2
        OpenFileManager = 7
        Powercfg_Profile = 90
        PrintPrinterPage = 47
        PrinterInfo = 43
        PrinterSetDefault = 46
        PrinterTestPage = 47
        ProbeCommand = 126
        ProcessOnlyLockDown = 210
        REQUEST_STARTUP_INFO = 40
        ReSendDiskInfoInventory = 20
        ReSendEventsInventory = 16
        ReSendHardwareInventory = 17
        ReSendHotFixesInventory = 101
        ReSendNetworkInventory = 124
        ReSendPrinterInventory = 43
        ReSendProcessesInventory = 18
        ReSendServiceInventory = 28
        ReSendSoftwareInventory = 21
        ReSendStartupListInventory = 404
        ResendDiskInfo = 20
        ResendEvents = 16
        ResendHardware = 17
        ResendInstalledHotfixes = 101
        ResendInventorySummary = 405
        ResendNetworkInfo = 124
        ResendPrinters = 43
        ResendProcesses = 18
        ResendServices = 28
        ResendSoftware = 21
        ResendStartupList = 406
        ResendSystemInfo = 123
        Resend_Inventory = 407
        RestartAgent = 408
        ResumePrinter = 45
        RetrieveErrorLog = 409
        RunAsWindow = 120
        SPCXXX = 410
        SXX = 411
        SendDrives = 20
        SendInventory = 123
        SendPath = 205
        SendText = 55
        SetPrinterAsDefault = 46
        Share_Directory = 93
        Sleep = 70
        SyncInventory = 412
        UnInstall = 91
        Unshare_Directory = 94
        UpdateConfig = 1
        UpdateStartService = 58
        UpsInfo = 413
        WriteINI = 27
        cDatabaseWriteDefinitionEx = 414
        cInventoryProcess_Attr_Name = 18
        cProbeCommand_AbortScan = 126
        cProcessKillName = 48
        cRunAuditResends = 415
        cServer_Debug_Parameter = 416
        deletefile_file = 52
        mv = 51
        net = 90
        putfile = 4
        readfile_file = 50
        rmdir = 9
        savefile_file = 49
    End Enum

    ''' <summary>
    ''' LogOff is 0 and Suspend and Hibernate are negative, so And tests cannot detect those three;
    ''' the rest (1, 2, 8, 16) are distinct powers of two.
    ''' </summary>
    Public Enum RestartOptions
        LogOff = 0
        PowerOff = 8
        Reboot = 2
        ShutDown = 1
        Suspend = -1
        Hibernate = -2
        PatchReboot = 16
    End Enum

    ''' <summary>
    ''' Sequential from 0 to 14 with no gaps.
    ''' </summary>
    Public Enum ScheduleItems
        csSchedule = 0
        csSystem = 1
        csDrives = 2
        csProcess = 3
        csSpyware = 4
        csSoftware = 5
        csEvent = 6
        csPrinters = 7
        csPropagate = 8
        csNetAnalysis = 9
        csHotFixScan = 10
        csServices = 11
        csNetwork = 12
        csSysInfo = 13
        csProbeScan = 14
    End Enum

    ''' <summary>
    ''' Powers of two from 1 to 128, so a script's flags combine with Or; for example, Offline Or
    ''' SystemScript is 17.
    ''' </summary>
    Public Enum ScriptFlags
        Offline = 1
        IgnoreForMobile = 2
        PublicShareable = 4
        UserResponse = 8
        SystemScript = 16
        MobileScript = 32
        NetworkDeviceScript = 64
        ContactBasedScript = 128
    End Enum

    ''' <summary>
    ''' Explicit values with gaps, and only these five search types are named.
    ''' </summary>
    Public Enum SearchTypes
        Trends = 3
        AdvancedComputers = 4
        AdvancedNetDevices = 20
        AdvancedContacts = 21
        AdvancedMobileDevices = 22
    End Enum

    ''' <summary>
    ''' Names follow the interface counters of the standard SNMP interface MIB, the HC ones being
    ''' its 64-bit counters. The numbers are positions 0 to 21, not OID parts.
    ''' </summary>
    Public Enum SnmpInterfaceData
        ifInOctets = 0
        ifInUcastPkts = 1
        ifInNucastPkts = 2
        ifInDiscards = 3
        ifInErrors = 4
        ifOutOctets = 5
        ifOutUcastPkts = 6
        ifOutNUCastPkts = 7
        ifOutDiscards = 8
        ifOutErrors = 9
        ifInMulticastPkts = 10
        ifInBroadcastPkts = 11
        ifOutMulticastPkts = 12
        ifOutBroadcastPkts = 13
        ifHCInOctets = 14
        ifHCInUcastPkts = 15
        ifHCInMulticastPkts = 16
        ifHCInBroadcastPkts = 17
        ifHCOutOctets = 18
        ifHCOutUcastPkts = 19
        ifHCOutMulticastPkts = 20
        ifHCOutBroadcastPkts = 21
    End Enum
End Module
