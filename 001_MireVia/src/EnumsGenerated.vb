''' <summary>
''' Holds the numeric codes shared by probe and agent code: command identifiers, command states,
''' storage kinds, log levels and sections, request codes numbered from 100, and the codes that
''' select detection rules, SSDP fields, query and collection kinds, storage targets and value
''' parsing. Most groups are plain Integer constants, so the compiler does not stop a value from one
''' group being used where another group is expected. Several groups reuse the same small numbers,
''' and only the group a value was read from tells them apart.
''' </summary>
Public Class ProbeConstants
    Public Const TemplateTargetNetworkDevice As Integer = 1
    Public Const TemplateTargetComputer As Integer = 2

    ''' <summary>
    ''' Every value is explicit and 13 is skipped, so casting 13 to ProbeCommands gives a value with
    ''' no member name. Unknown is 0, the default of an unset field.
    ''' </summary>
    Public Enum ProbeCommands
        Unknown = 0
        RefreshConfig = 1
        GetOid = 2
        SetOid = 3
        Walk = 4
        PushEvvaLin = 5
        StopService = 6
        InitiateNetworkScan = 7
        FastTalk = 8
        CollectAsap = 9
        ToggleDebugging = 10
        ForceDetection = 11
        TftpSend = 12
        UpdateEvvaLin = 14
        RefreshLtSilent = 15
        TraceDump = 16
        EnableCollection = 17
        DisableCollection = 18
        PurgeDevices = 19
        UnignoreDevices = 20
    End Enum

    ''' <summary>
    ''' Unknown is -1, so an unset field of this type holds 0, which is WaitingForRetrieval rather
    ''' than Unknown.
    ''' </summary>
    Public Enum ProbeCommandStatus
        Unknown = -1
        WaitingForRetrieval = 0
        BeingRetrieved = 1
        Retrieved = 2
        Running = 3
        Complete = 4
        Failed = 5
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the default 0 names no member. Unknown sits apart at 99.
    ''' </summary>
    Public Enum ProbeDeviceStorageTypes
        Other = 1
        RAM = 2
        VirtualMemory = 3
        FixedDisk = 4
        RemovableDisk = 5
        FloppyDisk = 6
        CompactDisc = 7
        RAMDisk = 8
        FlashMemory = 9
        NetworkDisk = 10
        Unknown = 99
    End Enum

    ''' <summary>
    ''' Levels rise from None to NormalActivity, so they order correctly when compared as integers.
    ''' </summary>
    Public Enum ProbeLogLevel
        None = 0
        Errors = 1
        SignificantActivity = 2
        NormalActivity = 3
    End Enum

    Public Enum ProbeLogSection
        Generic = 0
        Supervisor = 1
        SnmpTraps = 2
        Syslogs = 3
        NetFlow = 4
        Discovery = 5
        Detection = 6
        Collection = 7
        Push = 8
        ''' <summary>
        ''' Count takes the next value, 9, which equals the number of sections listed before it.
        ''' </summary>
        Count
    End Enum

    ''' <summary>
    ''' Request codes run from 100 to 120 without gaps.
    ''' </summary>
    Public Const cmdGetHelloMessage As Integer = 100
    Public Const cmdGetProbeConfigurationData As Integer = 101
    Public Const cmdGetNetworkDevices As Integer = 102
    Public Const cmdGetKnownDevices As Integer = 103
    Public Const cmdGetDetectionTemplates As Integer = 104
    Public Const cmdGetCollectionTemplates As Integer = 105
    Public Const cmdSaveCollectedSnmpData As Integer = 106
    Public Const cmdAddNewNetworkDevice As Integer = 107
    Public Const cmdUpdateNetworkDevice As Integer = 108
    Public Const cmdSaveToCustomTable As Integer = 109
    Public Const cmdGetTableChecksums As Integer = 110
    Public Const cmdProbeHeartbeat As Integer = 111
    Public Const cmdUpdateCommandStatus As Integer = 112
    Public Const cmdStoreWalkInformation As Integer = 113
    Public Const cmdGetSnmpTrapFilters As Integer = 114
    Public Const cmdGetSyslogTrapFilters As Integer = 115
    Public Const cmdProcessSnmpTrapData As Integer = 116
    Public Const cmdProcessSyslogTrapData As Integer = 117
    Public Const cmdUpdateNetworkDeviceStatus As Integer = 118
    Public Const cmdBatchUpdateNetworkDeviceStatus As Integer = 119
    Public Const cmdProcessCollectionTemplateMonitorAlert As Integer = 120

    ''' <summary>
    ''' The rule codes 1 to 5 and the SSDP field codes 0 to 7 overlap. For example, 2 means
    ''' DRRC_VERIFY_EXISTS or DRRC_SSDP_FIELD_MODEL_NUMBER, depending on which group it is read as.
    ''' </summary>
    Public Const DRRC_INTERNAL_TEST As Integer = 1
    Public Const DRRC_VERIFY_EXISTS As Integer = 2
    Public Const DRRC_REG_EX As Integer = 3
    Public Const DRRC_VERIFY_NON_EXISTANCE As Integer = 4
    Public Const DRRC_VERIFY_SSDP_REGEX_MATCH As Integer = 5
    Public Const DRRC_SSDP_FIELD_MANUFACTURER As Integer = 0
    Public Const DRRC_SSDP_FIELD_MODEL As Integer = 1
    Public Const DRRC_SSDP_FIELD_MODEL_NUMBER As Integer = 2
    Public Const DRRC_SSDP_FIELD_SERIAL As Integer = 3
    Public Const DRRC_SSDP_FIELD_DESCRIPTION As Integer = 4
    Public Const DRRC_SSDP_FIELD_DATA As Integer = 5
    Public Const DRRC_SSDP_FIELD_LOCATION_URI As Integer = 6
    Public Const DRRC_SSDP_FIELD_LOCATION_URI_DATA As Integer = 7

    Public Const ITC_QUERY_SNMP_INFORMATION As Integer = 1

    Public Const RETRIEVE_METHOD_SEQUENTIAL As Integer = 0
    Public Const RETRIEVE_METHOD_QUICK_GET As Integer = 1

    Public Const CTGC_INTERNAL_QUERY As Integer = 1
    Public Const CTGC_OID_QUERY As Integer = 2
    Public Const CTGC_SUB_COLLECTION As Integer = 3
    Public Const CTGC_PERFORM_WALK As Integer = 4
    Public Const CTGC_PERFORM_TABLE_WALK As Integer = 5

    Public Const IQC_QUERY_SNMP_SYSTEM_INFORMATION As Integer = 1
    Public Const IQC_QUERY_INTERFACE_TABLE As Integer = 2
    Public Const IQC_QUERY_HOSTED_RESOURCES_TABLE As Integer = 3
    Public Const IQC_QUERY_PRINTER_MARKERS_TABLE As Integer = 4
    Public Const IQC_QUERY_PRINTER_MARKER_SUPPLY_TABLE As Integer = 5
    Public Const IQC_QUERY_HOSTED_STORAGE_AREAS_TABLE As Integer = 6

    ''' <summary>
    ''' The ICQ codes continue the IQC numbering at 7, so no value repeats across the two groups
    ''' despite the different prefix.
    ''' </summary>
    Public Const ICQ_QUERY_IF_MIB_TABLE As Integer = 7
    Public Const ICQ_QUERY_PRINTER_ERRORS As Integer = 8
    Public Const ICQ_QUERY_PING_LATENCY As Integer = 9
    Public Const ICQ_QUERY_INTERFACE_SAMPLE_I As Integer = 10
    Public Const ICQ_QUERY_INTERFACE_SAMPLE_II As Integer = 11

    Public Const CDM_STORE_TO_DATA_TABLE As Integer = 1
    Public Const CDM_STORE_TO_CUSTOM_TABLE As Integer = 2

    Public Const PARSE_AS_INTEGER As Integer = 1
    Public Const PARSE_AS_READABLE_STRING As Integer = 2
    Public Const PARSE_AS_STANDARD_TIME As Integer = 3
    Public Const PARSE_AS_MAC_ADDRESS As Integer = 4
    Public Const PARSE_AS_BIT_STRING As Integer = 5
    Public Const PARSE_AS_UNSIGNED_INTEGER As Integer = 6
End Class


Public Class AgentConstants
    Public Enum LogSection
        Generic = 0
        Inventory = 1
        Commands = 2
        Communication = 3
        MainThread = 4
        Monitors = 5
        SelfSnmp = 6
        ''' <summary>
        ''' Count takes the value 7, the number of sections before it.
        ''' </summary>
        Count
    End Enum

    ''' <summary>
    ''' These are the same values as ProbeLogLevel but a separate type, so moving a level between
    ''' the two needs a conversion.
    ''' </summary>
    Public Enum LogLevel
        None = 0
        Errors = 1
        SignificantActivity = 2
        NormalActivity = 3
    End Enum
End Class
