Imports System.ComponentModel.DataAnnotations

Namespace Access.Models
    ' Rows that EvvaLin.Data.Models maps as well, as the console's data access reads them: the
    ' same tables and columns, without navigation properties. They can't be subclasses of those
    ' models: Entity Framework refuses two classes of one simple name in a model, even with the
    ' base class left out of it.

    <Table("computers")>
    Public Class Computer
        <Key()>
        Public Property ComputerID As Integer
        Public Property ClientID As Integer
        Public Property LocationID As Integer
        Public Property Name As String
        Public Property Domain As String
        Public Property Username As String
        Public Property PCDate As String
        Public Property TimeZone As Integer
        Public Property OS As String
        Public Property WinDir As String
        Public Property Version As String
        Public Property BiosName As String
        Public Property BiosVer As String
        Public Property BiosMFG As String
        Public Property BiosFlash As String
        Public Property USB As String
        Public Property Tape As String
        Public Property Sound As String
        Public Property SCSI As String
        Public Property Serial As String
        Public Property Parallel As String
        Public Property IRQ As String
        Public Property DMA As String
        Public Property Address As String
        Public Property Ports As String
        Public Property Comment As String
        Public Property Permissions As String
        Public Property ServiceVersion As String
        Public Property LastContact As DateTime
        Public Property Password As String
        Public Property Memory As String
        Public Property Video As String
        Public Property Processors As String
        Public Property Nic As String
        Public Property DNSInfo As String
        Public Property LastInventory() As DateTime
        Public Property CPUUsage As Integer
        Public Property TotalMemory As Integer
        Public Property MemoryAvail As Integer
        Public Property LocalAddress As String
        Public Property RouterAddress As String
        Public Property flags As Integer
        Public Property Modems As String
        Public Property DistributedApps As String
        Public Property Shares As String
        Public Property BrowseList As String
        Public Property VirusScanner As String
        Public Property VirusDefs As String
        Public Property VirusAP As Integer
        Public Property WindowsUpdate As String
        Public Property AssetTag As String
        Public Property UserAccounts As String
        Public Property Licenses As String
        Public Property LicensesInUse As String
        Public Property ContactID As Integer
        Public Property UpTime As Long
        Public Property DataIn As Long
        Public Property DataOut As Long
        Public Property UPS As String
        Public Property Tweaks As String
        Public Property tempfiles As Long
        Public Property Assetdate As DateTime
        Public Property MAC As String
        Public Property DateAdded() As DateTime
        Public Property bandwidth As Integer
        Public Property LastUsername As String
        Public Property ScoreCPU As Decimal
        Public Property ScoreD3D As Decimal
        Public Property ScoreDisk As Decimal
        Public Property ScoreGraphics As Decimal
        Public Property ScoreMemory As Decimal
        Public Property PowerProfiles As String
        Public Property CurrentPwrProfile As String
        Public Property SNMPCommunity As String
        Public Property FeatureFlags As Integer
        Public Property Tracker As String
        Public Property SNMPSysInfo As String
        Public Property CollectionTemplate As Integer
        Public Property DefaultRedirector As Integer
        Public Property ManagementPort As Integer
        Public Property ManagementIP As String
        Public Property IdleTime As Integer
        <ForeignKey("ClientID")>
        Public Overridable Property Client As Client
        <ForeignKey("LocationID")>
        Public Overridable Property Location As Location
        Public Overridable Property PatchingStats As ComputerPatchingStats
        ''' <summary>The groups the computer is a member of (subgroups).</summary>
        Public Overridable Property Groups As ICollection(Of SubGroup)
        ''' <summary>The groups the computer is in, with the groups above them (subgroupwchildren).</summary>
        Public Overridable Property GroupsWithChildren As ICollection(Of SubGroupsWithChildren)
        ''' <summary>The searches that found the computer (searches).</summary>
        Public Overridable Property SearchResults As ICollection(Of SearchResult)

        ''' <summary>
        ''' The agent's own status, which it writes to Permissions as "running checks|pending
        ''' checks|remote monitors|probe position|start time|active threads" (as the computer
        ''' window reads it); the part at index, or "" when there is none.
        ''' </summary>
        Private Function StatusPart(index As Integer) As String
            Dim parts As String() = If(Permissions, "").Split("|"c)
            Return If(index < parts.Length, parts(index), "")
        End Function

        Private Function StatusCount(index As Integer) As Integer
            Dim value As Integer
            Integer.TryParse(StatusPart(index), value)
            Return value
        End Function

        <NotMapped>
        Public ReadOnly Property RunningCommandsCount As Integer
            Get
                Return StatusCount(0)
            End Get
        End Property

        <NotMapped>
        Public ReadOnly Property PendingCommandsCount As Integer
            Get
                Return StatusCount(1)
            End Get
        End Property

        <NotMapped>
        Public ReadOnly Property RemoteMonitorsRunningCount As Integer
            Get
                Return StatusCount(2)
            End Get
        End Property

        ''' <summary>
        ''' Where the probe's scan is ("Done" when it has finished: -1).
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property ProbeScannerPosition As String
            Get
                Dim position As String = StatusPart(3)
                Return If(position.Trim() = "-1", "Done", position)
            End Get
        End Property

        ''' <summary>
        ''' When the agent's service started: a date, or a Windows file time (UTC).
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property ServiceRunningTime As String
            Get
                Return StatusPart(4)
            End Get
        End Property

        <NotMapped>
        Public ReadOnly Property ActiveThreadsCount As Integer
            Get
                Return StatusCount(5)
            End Get
        End Property

        ''' <summary>
        ''' The workgroup or domain the computer shows under in the network neighborhood.
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property NetworkNeighborhoodName As String
            Get
                Return Domain
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A computer found by a search (searches).
    ''' </summary>
    <Table("searches")>
    Public Class SearchResult
        <Key, Column("SearchID", Order:=0)>
        Public Property SearchId As Integer
        <Key, Column(Order:=1)>
        Public Property ComputerID As Integer
    End Class

    <Table("clients")>
    Public Class Client
        <Key()>
        Public Property ClientID As Integer
        Public Property Name As String
        Public Property Company As String
        Public Property ExternalID As Integer
    End Class

    <Table("locations")>
    Public Class Location
        <Key()>
        Public Property LocationID As Integer
        Public Property ClientID As Integer
        Public Property Name As String
        Public Property Address As String
        Public Property City As String
        Public Property State As String
        Public Property Zip As String
        Public Property Phone As String
        Public Property Fax As String
        Public Property ContactID As Integer
        Public Property Comments As String
        Public Property Schedule As Integer
        Public Property Router As String
        Public Property RouterPort As Integer
        Public Property Last_Date As Date
        Public Property Last_User As String
        Public Property Data1 As Integer
        Public Property Data2 As Integer
        Public Property Country As String
        Public Property PasswordID As Integer
        Public Property GroupID As Integer
        Public Property ProbeID As Integer
        Public Property AlertMessage As String
        Public Property AlertAction As Integer
        Public Property TemplateID As Integer
        Public Property SCDrive As String
        Public Property SCUsername As String
        Public Property SCPassword As String
        Public Property SCRouterAddress As String
        Public Property SCExtra1 As String
        Public Property SCExtra2 As String
        Public Property MaintenanceID As Integer
        Public Property MaintWindowApplied As DateTime
        Public Property SNMPCommunity As String
        Public Property DestinationID As Integer
    End Class

    <Table("mastergroups")>
    Public Class MasterGroup
        <Key()>
        Public Property GroupID As Integer
        Public Property ParentID As Integer
        Public Property Parents As String
        Public Property Children As String
        Public Property depth As Integer
        Public Property Name As String
        Public Property FullName As String
        Public Property Permissions As Integer
        Public Property Template As Integer
        Public Property AutoJoinScript As Integer
        Public Property Master As Integer
        Public Property LimitToParent As Integer
        Public Property Control As Integer
        Public Property ControlID As Integer
        Public Property Notes As String
        Public Property MaintenanceID As Integer
        Public Property MaintWindowApplied As Date
        Public Property GroupType As Integer
        Public Property Priority As Integer
        Public Property GUID As String
        Public Overridable Property PatchGroups As ICollection(Of PatchGroupPolicy)
    End Class

    <Table("hotfix")>
    Public Class Hotfix
        <Key, Column(Order:=0)>
        Public Property ComputerID As Integer
        <Key, Column(Order:=1)>
        Public Property HotFixID As String
        Public Property Installed As Integer
        Public Property Approved As Integer
        Public Property Pushed As Integer
        Public Property Last_Date As Date
        Public Property InstallDate As Date
        Public Property Failed As Integer
        Public Property Success As Integer
        Public Property QueuedDate As Date
        Public Property FinishedDate As Date
        Public Property CmdID As Integer
        Public Property InstallType As Integer
        Public Property OS As String
        Public Property Stage As Integer
        <ForeignKey("ComputerID")>
        Public Overridable Property Computer As Computer
        <ForeignKey("HotFixID, OS")>
        Public Overridable Property Data As HotfixData
    End Class

    <Table("hotfixdata")>
    Public Class HotfixData
        <Key, Column(Order:=0)>
        Public Property HotFixID As String
        <Key, Column(Order:=1)>
        Public Property OS As String
        Public Property kbID As String
        Public Property Title As String
        Public Property Category As Integer
        Public Property DownloadURL As String
        Public Property FileName As String
        Public Property Switches As String
        Public Property Restart As Integer
        Public Property Date_Added As Date
        Public Property Description As String
        Public Property SupportURL As String
        Public Property Severity As String
        Public Property CategoryName As String
        Public Property PatchType As String
        Public Property Uninstall As Integer
        Public Property Ignore As Integer
        Public Property Discovered As Integer
        Public Property Missing As Integer
        Public Property EvvaLinApproved As Integer
        Public Property CommunityApproved As Integer
        Public Property UserApproved As Integer
        Public Property LTProductKey As String
        Public Property ApprovalPolicyCount As Integer
        Public Property Manufacturer As String
    End Class

    <Table("h_patching")>
    Public Class HotfixHistory
        <Key>
        Public Property HisId As Integer
        Public Property ComputerId As Integer
        Public Property CmdID As Integer
        Public Property QueuedDate As Date
        Public Property Result As String
        Public Property Success As Integer
        Public Property Patches As String
        Public Property FinishedDate As Date
        Public Property Install As Integer
        ''' <summary>
        ''' The remote command (its id) the patch job ran as.
        ''' </summary>
        Public Property Status As Integer
    End Class

    <Table("inv_networkcard")>
    Public Class InventoryNetworkCard
        <Key>
        <Column(Order:=1)>
        Public Property ComputerId As Integer
        <Key>
        <Column(Order:=2)>
        Public Property PnPDeviceId As String
        Public Property AdapterType As String
        Public Property MAC As String
        Public Property IPAddress As String
        Public Property NetMask As String
        Public Property Gateway As String
        Public Property DateUpdated As DateTime
        Public Property IPv6 As String
        Public Property Status As String
        Public Property Speed As Integer
        Public Property Description As String
        Public Property BytesRec As Long
        Public Property BytesSent As Long
        Public Property MTU As Integer
        Public Property DHCPEnabled As Integer
        Public Property RoutingEnabled As Integer
    End Class

End Namespace
