Namespace Classes.Constants
    ''' <summary>
    ''' The images the console shows for tiles, flags and menu entries. Empty (0) shows nothing; an
    ''' icon is drawn from the resource of the same name (see Controls.IconImage).
    ''' </summary>
    Public Enum Icons
        Empty = 0
        Agent = 1
        AgentHasTunnel = 2
        AgentOffline = 3
        AgentOnline = 4
        AgentStatus = 5
        Alerts = 6
        Amt = 7
        AntiVirus = 8
        AutomateMaster = 9
        Automation = 10
        AutomationWorkspaceTile = 11
        Computer = 12
        DeviceWorkspaceTile = 13
        DT_Patching = 14
        DT_Process = 15
        DT_Roles = 16
        ENVELOPE = 17
        EXCLAMATION_SHIELD = 18
        FasTalk = 19
        File_Executable_8x8 = 20
        Folder_Multiple_Blue_8x8 = 21
        Games = 22
        Gear_8x8 = 23
        Heartbeat = 24
        HeartBeatEnabled = 25
        HpIlo = 26
        Info = 27
        Info_8x8 = 28
        IntelAmt = 29
        LocalAccount = 30
        LocalUser = 31
        Maintenance = 32
        MaintenanceMode = 33
        Master = 34
        Monitoring = 35
        MonitorsTile = 36
        NetworkProbe = 37
        NetworkTile = 38
        Photos = 39
        Plugins = 40
        PluginWorkspaceTile = 41
        ProfessionalLockdown = 42
        Puzzle = 43
        RebootRequired = 44
        ScriptsIcon = 45
        SelfCollectionIcon = 46
        ServicesIcon = 47
        SHIELD = 48
        Shopping = 49
        SimpleIcons_BlueTiles = 50
        SoftwareIcon = 51
        StandardTreeProject_8x8 = 52
        StartupIcon = 53
        StorageIcon = 54
        System = 55
        Tag = 56
        Tunnels = 57
        VelriRen = 58
        VirtualMachine = 59
        VirtualMachineHost = 60
        VM = 61
        VMHost = 62
        vPro = 63
    End Enum
End Namespace
