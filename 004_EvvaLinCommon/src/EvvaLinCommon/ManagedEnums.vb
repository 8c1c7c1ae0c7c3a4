Namespace EvvaLinCommon.ManagedEnums
    Public Enum AgentCheckAction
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

    <Flags>
    Public Enum AgentFlags
        LockedDown = 1
        SELECTIONFLAG_INLOCKDOWN = 1
        NetworkProbe = 2
        SELECTIONFLAG_PROBE = 2
        RebootRequired = 4
        SELECTIONFLAG_REBOOTREQUIRED = 4
        SELECTIONFLAG_VIRTUALMACHINE = 8
        VirtualMachine = 8
        SELECTIONFLAG_VIRTUALMACHINEHOST = 16
        VirtualMachineHost = 16
        Master = 32
        FASTTALKCONNECTED = 64
        FasTalk = 64
        HasReverseTunnels = 128
    End Enum

    Public Enum AgentMasterMode
        Active = 0
        Master = 1
        None = 2
        Standby = 3
    End Enum

    Public Enum AgentSensorCheckAction
        Unknown = 0
        Temperature = 1
        Fan = 2
        Voltage = 3
        Power = 4
        Current = 5
        Humidity = 6
    End Enum

    Public Enum AlertSeverity
        Informational = 1
        Warning = 2
        [Error] = 3
        Critical = 4
        Virus = 5
    End Enum

    Public Enum AlertStyle
        Eventlog = 0
    End Enum

    Public Enum AutoStartupCrossReferenceType
        All = 0
        Client = 1
        Computer = 2
        [Global] = 3
        Location = 4
    End Enum

    Public Enum AutoStartupLocationType
        All_Users = 0
        Computer = 1
        Current_User = 2
        Services = 3
        Special_Folder = 4
    End Enum

    Public Enum AutoStartupRemovalType
        CreateAndRenameValueAndDA = 0
        DeleteFileAndValue = 1
        DeleteOnBoot = 2
        KillAllAndDeleteDirectory = 3
        KillAndDeleteFile = 4
        RemoveValue = 5
        rmAllUsers = 6
        rmAllUsersModify = 7
        rmComputer = 8
        rmCurrentUser = 9
        rmSpecialFolder = 10
    End Enum

    Public Enum ComputerMaintenanceState
        Active = 0
        None = 1
        Pending = 2
    End Enum

    Public Enum CustomCommandCategory
        Client = 0
        Computer = 1
        ComputerCommands = 2
        ComputerFiles = 3
        ComputerInventory = 4
        ComputerShutDown = 5
        ComputerSystemTools = 6
        Desktop = 7
        File = 8
        File_Commands = 9
        Files = 10
        Inventory = 11
        Location = 12
        Network = 13
        PowerState = 14
        Shutdown = 15
        SystemTools = 16
        System_Tools = 17
        UserAndDesktop = 18
    End Enum

    Public Enum CustomMenuLocation
        ClientContextMenu = 0
        ComputerScreen = 1
        RemoteCommands = 2
    End Enum

    Public Enum EventLogType
        [Error] = 0
        Information = 1
        Warning = 2
    End Enum

    Public Enum ExtraFieldFormId
        Computer = 0
        NetworkProbes = 1
    End Enum

    Public Enum ExtraFieldTitleType
        None = 0
    End Enum

    Public Enum ExtraFieldType
        [Boolean] = 0
        Combo = 1
        [Date] = 2
        Selection = 3
        [String] = 4
        Text = 5
    End Enum

    <Flags>
    Public Enum FeatureFlags
        HPiLOEnabled = 4
        ILO_SUPPORT = 4
        AMT_SUPPORT = 2
        IntelAMTEnabled = 2
        VPRO_SUPPORT = 16
        vProEnabled = 16
        CLIENT_HEARTBEAT_SUPPORT = 8
        Heartbeat = 8
    End Enum

    Public Enum HotfixApprovedState
        Approved = 0
        Declined = 1
        Disabled = 2
        Enabled = 3
        None = 4
        Unknown = 5
    End Enum

    Public Enum InternalCommandIDs
        AddFoundDeviceManuallyMessage = 0
        AddSnmpTrapAcceptanceCriteria = 1
        AddSyslogMonitor = 2
        BlacklistEvent = 3
        ChangeAgentMastering = 4
        ChangeComment = 5
        ChangeNetworkManagement = 6
        Classify = 7
        ClearComputerMaintenanceSettings = 8
        CloseTunnel = 9
        ComputerRoleApply = 10
        ComputerRoleIgnore = 11
        CreateEventInternalMonitor = 12
        CreateEventMonitor = 13
        CreateGlobalWorkspace = 14
        CreateProcessMonitor = 15
        CreateSensorMonitor = 16
        CreateUserClassWorkspace = 17
        CreateUserWorkspace = 18
        DeleteDeviceMessage = 19
        DeleteFoundDeviceMessage = 20
        DeleteProbeCommand = 21
        DeleteQueuedScript = 22
        DeleteReceivedSnmpTrap = 23
        DeleteSnmpTrapAcceptanceCriteria = 24
        DeleteSyslogMonitor = 25
        DeleteWorkspace = 26
        DisableNetworkProbeCollection = 27
        ElevateDialog = 28
        EnableNetworkProbeCollection = 29
        ExecuteIFunction = 30
        FinishTicket = 31
        IgnoreDeviceMessage = 32
        ModifyWorkspace = 33
        OpenWorkOrder = 34
        OpenedTunnel = 35
        OpeningTunnel = 36
        PrintWorkOrder = 37
        PurgeDevicesAndDisableCollection = 38
        ' The tunnel manager's names for the ids its tunnel messages carry (CloseTunnelMessage.vb).
        RedirectorStarted = StartRedirector
        RedirectorStopped = StopRedirector
        ReorderWorkspaceTiles = 41
        ReplyDialog = 42
        ResetExtraFieldData = 43
        ResetScriptStat = 44
        SetComputerMaintenanceSettings = 45
        StallDialog = 46
        StartRedirector = 47
        StopRedirector = 48
        ToggleTimer = 49
        ' As RedirectorStarted: the ids of the tunnel messages under the tunnel manager's names.
        TunnelClosed = CloseTunnel
        TunnelOpened = OpenedTunnel
        TunnelOpening = OpeningTunnel
        UpdateComputerRemoteBackup = 53
        UpdateExtraFieldData = 54
        UpdateInformation = 55
        UpdateNetworkProbeComments = 56
        UpdateNetworkProbeSettings = 57
        UpdateSnmpTrapAcceptanceCriteria = 58
        UpdateSyslogMonitor = 59
        ViewWorkOrder = 60
        ' The computer screen's alert, drive, role, self collection and ticket dialog messages.
        AlertDelete = 61
        AlertIgnore = 62
        DriveDelete = 63
        DriveUnmap = 64
        DriveModifyType = 65
        DriveModifyLocality = 66
        ComputerRoleDelete = 67
        ComputerRoleCreate = 68
        ChangeSelfCollection = 69
        CommentDialog = 70
        AssignDialog = 71
    End Enum

    ''' <summary>
    ''' The kind of a drive (drives.SSD: 1 a solid state drive, 0 not known).
    ''' </summary>
    Public Enum DriveType
        Unknown = 0
        Ssd = 1
    End Enum

    Public Enum InventoryTypes
        AutoStartup = 26
        BIOS = 1
        Chassis = 2
        ComputerInformation = 3
        DiskDrive = 5
        DiskInfo = 5
        Drives = 6
        [Event] = 9
        EventLogs = 9
        Events = 9
        Executables = 10
        General = 11
        Hardware = 12
        HotFixes = 13
        Network = 14
        Networks = 14
        Patch = 16
        PatchManagement = 17
        Patches = 18
        Printer = 20
        Printers = 20
        Process = 21
        Roles = 22
        Service = 23
        Services = 23
        Software = 25
        Startup = 26
        System = 28
        SystemInfo = 28
        Ups = 29
        WindowsUpdate = 30
    End Enum

    Public Enum ManagedTargetType
        Computer = 1
        ttComputer = 1
        NetworkDevice = 2
        ttNetworkDevice = 2
    End Enum

    Public Enum MonitorState
        None = 0
        Pass = 1
        Success = 1
        Critical = 2
        Fail = 2
        Failed = 2
        Warning = 3
        Unknown = 4
        Installing = 5
        DataCollectionOnly = 6
    End Enum

    Public Enum NetworkDeviceType
        Unknown = 0
        Computer = 1
        NetworkDevice = 2
        Printer = 3
    End Enum

    Public Enum NetworkNeighborhoodDeviceType
        Container = 0
        Domain = 1
        Drive = 2
        Workgroup = 3
    End Enum

    Public Enum NetworkProbeCommandID
        Unknown = 0
        RefreshConfig = 1
        UpdateConfiguration = 1
        GetOid = 2
        RetrieveOid = 2
        SetOid = 3
        Walk = 4
        PushEvvaLin = 5
        PushRemoteAgent = 5
        StopService = 6
        StopServices = 6
        InitiateNetworkScan = 7
        RescanNetwork = 7
        FastTalk = 8
        CollectASAP = 9
        ToggleDebugging = 10
        ForceDetection = 11
        NetworkProbeTFTPSend = 12
        TFTPSend = 12
        UpdateEvvaLin = 14
        UpdateEvvaLinRemoteAgent = 14
        RefreshLTSilent = 15
        UpdateLTInstallerSilent = 15
        NetworkProbeTraceDump = 16
        TraceDump = 16
        EnableCollectOnDevice = 17
        EnableCollection = 17
        DisableCollectOnDevice = 18
        DisableCollection = 18
        PurgeAllDevices = 19
        PurgeDevices = 19
        UnignoreAllDevices = 20
        UnignoreDevices = 20
        PauseDevicePolling = 21
        ResetCollectionTimers = 22
    End Enum

    Public Enum NetworkProbeCommandStatus
        Unknown = -1
        WaitingForRetrieval = 0
        BeingRetrieved = 1
        Retrieved = 2
        Running = 3
        Complete = 4
        Success = 4
        Failed = 5
        Cancelled = 6
    End Enum

    Public Enum NotificationMessageGrade
        [Error] = 0
        Failure = 1
        Quiet = 2
        Success = 3
    End Enum

    Public Enum NotificationMessageSeverity
        Notification = 0
    End Enum

    Public Enum NotificationMessageType
        NetworkProbeCommand = 0
    End Enum

    <Flags>
    Public Enum PrinterAttribute
        Queued = 1
        Direct = 2
        [Default] = 4
        [Shared] = 8
        Network = 16
        Hidden = 32
        Local = 64
        EnableDevq = 128
        KeepPrintedJobs = 256
        DoCompleteFirst = 512
        WorkOffline = 1024
        EnableBidi = 2048
        RawOnly = 4096
        Published = 8192
    End Enum

    Public Enum Priority
        Low = 0
    End Enum

    Public Enum ProcessClassification
        CLEAR = 0
        Unknown = 0
        AMBIVALENT = 2
        BENEVOLENT = 4
        MALEVOLENT = 5
    End Enum

    Public Enum RemoteCommandIDs
        UpdateConfig = 1
        KnownDosCommand = 2
        OSShellExecute = 2
        UserLevelExecute = 2
        execute = 2
        putfile = 4
        OpenFileManager = 7
        mkdir = 8
        rmdir = 9
        ReSendEventsInventory = 16
        ResendEvents = 16
        getEvents = 16
        BIOSInfo = 17
        HardwareScan_WMI = 17
        ReSendHardwareInventory = 17
        ResendHardware = 17
        ReSendProcessesInventory = 18
        ResendProcesses = 18
        cInventoryProcess_Attr_Name = 18
        DriveInfo = 20
        ReSendDiskInfoInventory = 20
        ResendDiskInfo = 20
        SendDrives = 20
        ReSendSoftwareInventory = 21
        ResendSoftware = 21
        WriteINI = 27
        ReSendServiceInventory = 28
        RequestServices = 28
        ResendServices = 28
        AlterStartFolder = 39
        REQUEST_STARTUP_INFO = 40
        PrinterInfo = 43
        ReSendPrinterInventory = 43
        ResendPrinters = 43
        CancelAllJobs = 44
        CancelPrinterJobs = 44
        ResumePrinter = 45
        PrinterSetDefault = 46
        SetPrinterAsDefault = 46
        PrintPrinterPage = 47
        PrinterTestPage = 47
        cProcessKillName = 48
        savefile_file = 49
        readfile_file = 50
        mv = 51
        deletefile_file = 52
        EjectCD = 54
        EjectCDTray = 54
        SendText = 55
        FindFile = 57
        StartService = 58
        UpdateStartService = 58
        StopService = 59
        WakeOnLan = 64
        Hibernate = 66
        Logoff = 67
        Reboot = 68
        Shutdown = 69
        Sleep = 70
        Suspend = 70
        RunWindowsUpdate = 83
        DefragDisk = 86
        ScanDisk = 87
        Add_New_Task = 89
        ControlPanel = 90
        Powercfg_Profile = 90
        net = 90
        UnInstall = 91
        Share_Directory = 93
        Unshare_Directory = 94
        Add_User = 95
        Change_Password = 96
        ApprovePatches = 100
        rcPatchInstall = 100
        Inventory_Patches = 101
        ReSendHotFixesInventory = 101
        ResendInstalledHotfixes = 101
        rcPatchInventory = 101
        RunAsWindow = 120
        ResendSystemInfo = 123
        SendInventory = 123
        ReSendNetworkInventory = 124
        ResendNetworkInfo = 124
        rcNetworkInventory = 124
        ProbeCommand = 126
        cProbeCommand_AbortScan = 126
        UpdatePlugins = 129
        FullSystemVirusScan = 150
        UpdateVirusDefs = 150
        CleanAll = 204
        SendPath = 205
        ProcessOnlyLockDown = 210
        EnableAgentTracing = 214
        InvokeComputer = 301
        AddWhitelistEntry = 400
        AuditInventory = 401
        DownloadandInstallLTechAgentUpdate = 402
        IgnoreDevice = 403
        ReSendStartupListInventory = 404
        ResendInventorySummary = 405
        ResendStartupList = 406
        Resend_Inventory = 407
        RestartAgent = 408
        RetrieveErrorLog = 409
        SPCXXX = 410
        SXX = 411
        SyncInventory = 412
        UpsInfo = 413
        cDatabaseWriteDefinitionEx = 414
        cRunAuditResends = 415
        cServer_Debug_Parameter = 416
        rcScheduledInventoryScript = 417
        rcScriptAlert = 418
        rcScriptDrive = 419
        rcScriptHardware = 420
        rcScriptParameters = 421
        rcScriptPrinter = 422
        rcScriptProcess = 423
        rcScriptService = 424
        rcScriptSoftware = 425
        rcScriptStartup = 426
        rcSetWindowsUpdateDefaults = 427
    End Enum

    Public Enum RemoteCommandStatus
        PENDING = 0
        Scheduled = 0
        Staging = 0
        ProcessedByServer = 1
        SENT = 1
        EXECUTING = 2
        Running = 2
        Complete = 3
        Completed = 3
        Succeeded = 3
        Success = 3
        FAILED = 4
        TIMEDOUT = 4
        [Error] = 4
        Canceled = 5
        PartiallyCompleted = 6
    End Enum

    Public Enum RoleAdministerType
        Administer = 0
        DetectAndApply = 1
        DetectButDontApply = 2
        Required = 3
    End Enum

    Public Enum SnmpV3AuthType
        MD5 = 0
        SHA1 = 1
    End Enum

    Public Enum SnmpV3EncryptionType
        DES = 0
        NONE = 1
    End Enum

    Public Enum SnmpValueType
        [Integer] = 0
        OctetString = 1
        ObjectIdentifier = 2
        IpAddress = 3
        Counter = 4
        Gauge = 5
        TimeTicks = 6
    End Enum

    Public Enum Status
        StatusOpen = 0
    End Enum

    Public Enum SyslogMonitorFacility
        Kernel = 0
        User = 1
        Mail = 2
        System = 3
        Security = 4
        Syslog = 5
        Printer = 6
        News = 7
        Uucp = 8
        Clock = 9
        Authorization = 10
        Ftp = 11
        Ntp = 12
        Audit = 13
        Alert = 14
        Clock2 = 15
        Local0 = 16
        Local1 = 17
        Local2 = 18
        Local3 = 19
        Local4 = 20
        Local5 = 21
        Local6 = 22
        Local7 = 23
    End Enum

    Public Enum SyslogMonitorSeverity
        Emergency = 0
        Alert = 1
        Critical = 2
        [Error] = 3
        Warning = 4
        Notice = 5
        Informational = 6
        Debug = 7
    End Enum

    Public Enum TicketLevel
        Level1 = 0
    End Enum

    Public Enum TicketStatuses
        [New] = 1
        Open = 2
        Stalled = 3
        Resolved = 4
    End Enum

    Public Enum TunnelState
        Closed = 0
        Disabled = 1
        Open = 2
        Opening = 3
    End Enum

End Namespace

Namespace EvvaLinCommon.ManagedConstants
    <Flags>
    Public Enum ManagedTypeFlags
        Client = 1
        Location = 2
        ST_Location = 2
        Computer = 4
        Contact = 8
        ST_Contact = 8
        NetworkDevice = 16
        ST_NetworkDevice = 16
        Group = 32
        Search = 64
        ST_Internal = 128
        ST_Script = 256
        Service = 512
        ServiceBasic = 1024
        ServiceForServers = 2048
        FlatRateService = 4096
        ComputerOptimizationService = 8192
        ToBeDecidedService = 16384
    End Enum

End Namespace

Namespace EvvaLinCommon.CommonEnums
    <Flags>
    Public Enum DaysOfWeek
        Sun = 1
        Sunday = 1
        Mon = 2
        Monday = 2
        Tue = 4
        Tuesday = 4
        Wed = 8
        Wednesday = 8
        Thu = 16
        Thursday = 16
        Fri = 32
        Friday = 32
        Sat = 64
        Saturday = 64
    End Enum

End Namespace
