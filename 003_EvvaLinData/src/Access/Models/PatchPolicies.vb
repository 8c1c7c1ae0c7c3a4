Imports System.ComponentModel.DataAnnotations

Namespace Access.Models
    ''' <summary>
    ''' A patch install policy (Microsoft updates, or third-party software when IsThirdParty). Options,
    ''' Dates, CustomDays and MonthlyOccurrence are bit masks; StartTime, Duration and Day are the
    ''' indexes the policy screen stores. BeforeScript and AfterScript hold script GUIDs ("" for none).
    ''' </summary>
    <Table("installsoftwarepolicies")>
    Public Class InstallSoftwarePolicy
        <Key()>
        Public Property ID As Integer
        Public Property Name As String
        Public Property Options As Integer
        Public Property UpdateMode As Integer
        Public Property CustomAction As Integer
        Public Property Dates As Integer
        Public Property LastDay As Boolean
        Public Property Occurrence As Integer
        Public Property CustomDays As Integer
        Public Property Day As Integer
        Public Property StartTime As Integer
        Public Property Duration As Integer
        Public Property DaysAfter As Integer
        Public Property MonthlyOccurrence As Integer
        Public Property Uptime As Integer
        Public Property ServiceBranch As Integer
        Public Property FeatureUpdatesDelay As Integer
        Public Property QualityUpdatesDelay As Integer
        Public Property BeforeScript As String
        Public Property AfterScript As String
        Public Property CVSS As Integer
        Public Property PromptInterval As Integer
        Public Property RebootDeadline As Integer
        Public Property SoftwareUpdateMessage As String
        Public Property IsThirdParty As Boolean
    End Class

    ''' <summary>
    ''' When and how devices restart after patching. RebootTicketCategory and RebootReportCategory
    ''' are the IDs of an info category and a report category.
    ''' </summary>
    <Table("rebootpolicies")>
    Public Class RebootPolicy
        <Key()>
        Public Property ID As Integer
        Public Property Name As String
        Public Property Options As Integer
        Public Property WorkstationSuppressedOptions As Integer
        Public Property RebootMode As Integer
        Public Property RebootAction As Integer
        Public Property RebootAlert As Integer
        Public Property DeadlinePromptDuration As Integer
        Public Property ExtendReboot As Integer
        Public Property CustomAction As Integer
        Public Property Dates As Integer
        Public Property LastDay As Boolean
        Public Property Occurrence As Integer
        Public Property CustomDays As Integer
        Public Property Day As Integer
        Public Property StartTime As Integer
        Public Property Duration As Integer
        Public Property MonthlyOccurrence As Integer
        Public Property IgnoreTime As Integer
        Public Property RebootTicketCategory As Integer
        Public Property RebootReportCategory As Integer
        Public Property ServerAlertMessage As String
        Public Property PromptInterval As Integer
        Public Property RebootDeadline As Integer
        Public Property RebootMessage As String
        Public Property DeadlineMessage As String
        Public Property BeforeScript As String
        Public Property AfterScript As String
    End Class

    ''' <summary>
    ''' Which patches a policy approves, ignores or denies: each of the three has criteria, category
    ''' and severity masks, a title list and (for approval) a CVSS threshold.
    ''' </summary>
    <Table("approvalpolicies")>
    Public Class ApprovalPolicy
        <Key()>
        Public Property ID As Integer
        Public Property Name As String
        Public Property RequiresApproval As Boolean
        Public Property StageDelay As Boolean
        Public Property PilotDelayTime As Integer
        Public Property ProductionDelayTime As Integer
        Public Property ApprovalCriteria As Integer
        Public Property ApprovalCategory As Integer
        Public Property ApprovalSeverity As Integer
        Public Property ApprovalTitle As String
        Public Property ApprovalCVSS As Integer
        Public Property IgnoreCriteria As Integer
        Public Property IgnoreCategory As Integer
        Public Property IgnoreSeverity As Integer
        Public Property IgnoreTitle As String
        Public Property DenyCriteria As Integer
        Public Property DenyCategory As Integer
        Public Property DenySeverity As Integer
        Public Property DenyTitle As String
    End Class

    ''' <summary>
    ''' One update category chosen for the approve (Type 0), ignore (1) or deny (2) list of an
    ''' approval policy.
    ''' </summary>
    <Table("approvalpoliciescategoryoptions")>
    Public Class ApprovalPoliciesCategoryOption
        <Key, Column(Order:=0)>
        Public Property ApprovalPolicyID As Integer
        <Key, Column(Order:=1)>
        Public Property CategoryID As Integer
        <Key, Column(Order:=2)>
        Public Property Type As Integer
    End Class

    ''' <summary>
    ''' The install, third-party software and reboot policies of a patching group (policy ID -1 for
    ''' none). A device's own override is the row with GroupID -1 and ComputerLevelOverride set to
    ''' the computer's ID.
    ''' </summary>
    <Table("patchgrouppolicies")>
    Public Class PatchGroupPolicy
        <Key, Column(Order:=0)>
        Public Property GroupID As Integer
        <Key, Column(Order:=1)>
        Public Property ComputerLevelOverride As Integer
        Public Property GroupName As String
        Public Property Membership As Integer
        Public Property Priority As Integer
        Public Property InstallPolicy As Integer
        Public Property SoftwarePolicy As Integer
        Public Property RebootPolicy As Integer
    End Class

    ''' <summary>
    ''' An approval policy applied to a patching group (or to a device's override, GroupID -1).
    ''' </summary>
    <Table("patchgroupapprovalpolicies")>
    Public Class PatchGroupApprovalPolicy
        <Key, Column(Order:=0)>
        Public Property GroupID As Integer
        <Key, Column(Order:=1)>
        Public Property ApprovalPolicyID As Integer
        <Key, Column(Order:=2)>
        Public Property ComputerLevelOverride As Integer
        Public Property GroupName As String
        Public Property PolicyName As String
        Public Property SetBy As String
        Public Property SetTime As Date
    End Class

    ''' <summary>
    ''' A patch's approval under one approval policy, set by hand or by the policy.
    ''' </summary>
    <Table("patchapprovalsettings")>
    Public Class PatchApprovalSetting
        <Key, Column(Order:=0)>
        Public Property HotFixID As String
        <Key, Column(Order:=1)>
        Public Property OS As String
        <Key, Column(Order:=2)>
        Public Property ApprovalPolicyID As Integer
        Public Property Approval As Integer
        Public Property Stage As Integer
        Public Property Action As Integer
        Public Property Version As String
        Public Property SetBy As String
        Public Property SetTime As Date
    End Class

    ''' <summary>
    ''' A patch manager setting by name, per user (UserId 0 for the system-wide ones).
    ''' </summary>
    <Table("patchmanagersettings")>
    Public Class PatchManagerSetting
        <Key, Column(Order:=0)>
        Public Property Name As String
        <Key, Column(Order:=1)>
        Public Property UserId As Integer
        Public Property Value As String
    End Class

    ''' <summary>
    ''' A saved patch filter of a user (UserID 0: everyone's) and the filter items it holds.
    ''' </summary>
    <Table("patchfilters")>
    Public Class PatchFilter
        <Key()>
        Public Property ID As Integer
        Public Property FilterName As String
        Public Property UserID As Integer
        Public Property IsSelected As Boolean
        Public Overridable Property PatchFilterItems As ICollection(Of PatchFilterItem) = New List(Of PatchFilterItem)
    End Class

    ''' <summary>
    ''' One choice a patch filter can hold: a value of a filter category.
    ''' </summary>
    <Table("patchfilteritems")>
    Public Class PatchFilterItem
        <Key()>
        Public Property ID As Integer
        Public Property Name As String
        Public Property Category As Integer
        Public Property Value As String
    End Class

    ''' <summary>
    ''' The patch state of a device: patching stage, compliance and the problems that keep it from
    ''' patching.
    ''' </summary>
    <Table("computerpatchingstats")>
    Public Class ComputerPatchingStats
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ComputerID As Integer
        Public Overridable Property Computer As Computer
        Public Property OS As String
        Public Property WUAVersion As String
        Public Property Stage As Integer
        Public Property OverallCompliance As Double
        Public Property DaytimePatching As Integer
        Public Property JobsRunning As Integer
        Public Property LastPatchJobFailed As Integer
        Public Property MissingBaseline As Integer
        Public Property NoPatchInventory As Integer
        Public Property OutOfDateWUA As Integer
        Public Property PendingReboot As Integer
        Public Property WSUSEnabled As Integer
        Public Property ManagedMicrosoft As Integer
        Public Property ManagedThirdParty As Integer
    End Class

    ''' <summary>
    ''' View: each patching group a device belongs to, with the group's policies (IDs and names)
    ''' and the number of approval policies applied to it.
    ''' </summary>
    <Table("v_pmcomputerpatchinggroups")>
    Public Class V_PMComputerPatchingGroup
        <Key, Column(Order:=0)>
        Public Property ComputerID As Integer
        <Key, Column(Order:=1)>
        Public Property GroupID As Integer
        Public Property GroupName As String
        Public Property Priority As Integer
        Public Property InstallPolicyID As Integer
        Public Property InstallPolicy As String
        Public Property SoftwarePolicyID As Integer
        Public Property SoftwarePolicy As String
        Public Property RebootPolicyID As Integer
        Public Property RebootPolicy As String
        Public Property ApprovalPolicies As Integer
    End Class

    ''' <summary>
    ''' View: a device's own policy override (the GroupID -1 row of patchgrouppolicies), like
    ''' V_PMComputerPatchingGroup.
    ''' </summary>
    <Table("v_pmcomputerleveloverrides")>
    Public Class V_PMComputerLevelOverride
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ComputerLevelOverride As Integer
        Public Property GroupName As String
        Public Property Priority As Integer
        Public Property InstallPolicyID As Integer
        Public Property InstallPolicy As String
        Public Property SoftwarePolicyID As Integer
        Public Property SoftwarePolicy As String
        Public Property RebootPolicyID As Integer
        Public Property RebootPolicy As String
        Public Property ApprovalPolicies As Integer
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A network probe's settings (probeconfig, one row per probe computer): scanning, SNMP, TFTP
    ''' and syslog. The values left empty fall back to the screen's defaults.
    ''' </summary>
    <Table("probeconfig")>
    Public Class ProbeConfig
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ProbeID As Integer
        Public Property Subnets As String
        Public Property ScanFrequency As Integer?
        Public Property PingTimeout As Integer?
        Public Property PortScanTimeout As Integer?
        Public Property CollectionEnabled As Boolean
        Public Property ScanWindowEnabled As Boolean
        Public Property ScanWindowStartTime As DateTime
        Public Property ScanWindowEndTime As DateTime
        Public Property Usernames As String
        Public Property EvvalinPush As Integer
        Public Property CommunityStrings As String
        Public Property CommunitySetStrings As String
        Public Property SnmpTrapPort As Integer?
        Public Property SnmpTimeout As Integer?
        Public Property SnmpV3User As String
        Public Property SnmpV3AuthPassword As String
        Public Property SnmpV3EncryptPassword As String
        Public Property SnmpV3AuthMethod As Integer
        Public Property SnmpV3EncryptMethod As Integer
        Public Property TftpPort As Integer
        Public Property TftpIpFilter As String
        Public Property TFTPUpload As Integer
        Public Property TFTPFiles As String
        Public Property SyslogPort As Integer?
        Public Property SyslogIpFilter As String
        ''' <summary>
        ''' The ports the probe scans ("80,443,1000-1010").
        ''' </summary>
        Public Property IpPorts As String
        ''' <summary>
        ''' The probe's state flags (bit 0: busy scanning).
        ''' </summary>
        Public Property StatusFlags As Integer?
        ''' <summary>
        ''' The technicians' notes on the probe.
        ''' </summary>
        Public Property Comment As String
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A category that reports (and a reboot policy's report) are filed under.
    ''' </summary>
    <Table("reportcategory")>
    Public Class ReportCategory
        <Key()>
        Public Property ID As Integer
        Public Property Name As String
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A saved search (sensor check): groups auto-join the computers its SQL finds.
    ''' </summary>
    <Table("sensorchecks")>
    Public Class SensorCheck
        <Key()>
        Public Property SensID As Integer
        Public Property Name As String
        Public Property QueryType As Integer
        Public Property SQL As String
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A command sent to a device's agent (commands): its code, state and when it last changed.
    ''' </summary>
    <Table("commands")>
    Public Class Command
        <Key()>
        Public Property CmdID As Integer
        Public Property ComputerID As Integer?
        <Column("Command")>
        Public Property RemoteCommandCode As Integer
        Public Property Parameters As String
        Public Property Output As String
        Public Property Status As Integer
        Public Property FastTalk As Integer
        Public Property DateUpdated As DateTime
        <ForeignKey("ComputerID")>
        Public Overridable Property Computer As Computer
    End Class

    ''' <summary>
    ''' The states a device's patch management can be in, as the patch filter offers them: Microsoft
    ''' updates or third-party software managed (OK) or not.
    ''' </summary>
    Public Class Computer_Patching_Stats
        Public Enum HotfixStates
            Not_OK = 0
            Not_OK_TP = 1
            OK = 2
            OK_TP = 3
        End Enum
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' An alert template (what is done when a monitor fails), as the lists of templates show it.
    ''' </summary>
    <Table("alerttemplate")>
    Public Class AlertTemplate
        <Key()>
        Public Property AlertActionId As Integer
        Public Property Name As String
    End Class

    ''' <summary>
    ''' An update category an approval policy can approve, ignore or deny
    ''' (ApprovalPoliciesCategoryOption.CategoryID).
    ''' </summary>
    <Table("approvalpolicycategories")>
    Public Class ApprovalPolicyCategory
        <Key()>
        Public Property Id As Integer
        Public Property CategoryName As String
    End Class

    ''' <summary>
    ''' A device's current maintenance mode (maintenancemode): since when, for how many minutes,
    ''' and which alerts it suppresses.
    ''' </summary>
    <Table("maintenancemode")>
    Public Class ComputerMaintenanceSetting
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ComputerID As Integer
        Public Property TimeStart As DateTime
        <Column("Durration")>
        Public Property Duration As Integer
        Public Property Mode As Integer
        Public Property UserID As Integer
    End Class

    ''' <summary>
    ''' A maintenance window queued for a device, started when its time comes.
    ''' </summary>
    <Table("maintenancemodequeue")>
    Public Class ComputerMaintenanceQueue
        <Key()>
        Public Property QueueID As Integer
        Public Property ComputerID As Integer
        Public Property TimeStart As DateTime
        Public Property Duration As Integer
        Public Property Mode As Integer
        Public Property Comments As String
        Public Property UserID As Integer
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A command for a network probe (probecommands): queued by the console, picked up and
    ''' answered by the probe, which writes its status and output back.
    ''' </summary>
    <Table("probecommands")>
    Public Class ProbeCommand
        <Key()>
        Public Property CmdId As Integer
        Public Property ProbeId As Integer
        Public Property Command As Integer
        Public Property Parameters As String
        Public Property Status As Integer
        Public Property FastTalk As Integer
        Public Property Output As String
        Public Property DateUpdated As DateTime
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A device that is a member of a group (subgroups).
    ''' </summary>
    <Table("subgroups")>
    Public Class SubGroup
        <Key, Column(Order:=0)>
        Public Property GroupID As Integer
        <Key, Column(Order:=1)>
        Public Property ComputerID As Integer
    End Class

    ''' <summary>
    ''' A device of a group or of one of its child groups (subgroupwchildren).
    ''' </summary>
    <Table("subgroupwchildren")>
    Public Class SubGroupsWithChildren
        <Key, Column(Order:=0)>
        Public Property GroupID As Integer
        <Key, Column(Order:=1)>
        Public Property ComputerID As Integer
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A vulnerability (CVE) a Microsoft patch fixes, per KB and OS, with its CVSS score.
    ''' PublishDate and LastUpdate are kept as text, as the feed gives them.
    ''' </summary>
    <Table("patchcvssinfo")>
    Public Class PatchCVSSInfo
        <Key, Column(Order:=0)>
        Public Property KbID As String
        <Key, Column(Order:=1)>
        Public Property OS As String
        <Key, Column(Order:=2)>
        Public Property CVEID As String
        Public Property BulletinID As String
        Public Property CVSSScore As Double
        Public Property SeverityText As String
        Public Property Description As String
        Public Property PublishDate As String
        Public Property LastUpdate As String
    End Class

    ''' <summary>
    ''' A vulnerability a third-party software patch fixes (by the patch's product key), for the
    ''' versions from StartVersion to EndVersion.
    ''' </summary>
    <Table("thirdpartycvssinfo")>
    Public Class ThirdPartyCvssInfo
        <Key, Column(Order:=0)>
        Public Property LTProductKey As String
        <Key, Column(Order:=1)>
        Public Property CVEID As String
        Public Property StartVersion As String
        Public Property EndVersion As String
        Public Property CVSSScore As Double
        Public Property Description As String
        Public Property PublishDate As String
        Public Property LastUpdate As String
    End Class
End Namespace
