Imports System.ComponentModel.DataAnnotations

Namespace Access.Models
    ''' <summary>
    ''' A drive of a computer (drives); Size and Free in MB.
    ''' </summary>
    <Table("drives")>
    Public Class Drive
        <Key()>
        Public Property DriveID As Integer
        Public Property ComputerID As Integer
        Public Property Letter As String
        Public Property Size As Integer
        Public Property Free As Integer
        Public Property FileSystem As String
        Public Property Model As String
        Public Property VolumeName As String
        Public Property Missing As Boolean
        Public Property Internal As Boolean
        Public Property SSD As Boolean

        ''' <summary>
        ''' Free space in percent of the size (0 for a drive of no size).
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property FreePercentage As Integer
            Get
                If Size <= 0 Then Return 0
                Return CInt(Math.Round(Free * 100.0 / Size))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A task the agent was told to run on a schedule (scheduledtasks).
    ''' </summary>
    <Table("scheduledtasks")>
    Public Class ScheduledTask
        <Key()>
        Public Property TaskID As Integer
        Public Property ComputerID As Integer
        Public Property Command As Integer
        Public Property JobID As Integer
        Public Property StartTime As Date
        Public Property DaysOfWeek As Integer
        Public Property RunRepeatedly As Integer
        Public Property Interactive As Integer
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A device a location's network probe found at an address (founddevice).
    ''' </summary>
    <Table("founddevice")>
    Public Class FoundDevice
        <Key()>
        Public Property Id As Integer
        Public Property LocationId As Integer
        Public Property IpAddress As String
        Public Property LastUpdate As Date
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A computer's patching state counters as they were at the last snapshot (one row per
    ''' computer), for the patch dashboard's change since then.
    ''' </summary>
    <Table("computerpatchingstatshistory")>
    Public Class ComputerPatchingStatsHistory
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ComputerID As Integer
        Public Property DaytimePatching As Integer
        Public Property JobsRunning As Integer
        Public Property NoPatchInventory As Integer
        Public Property PendingReboot As Integer
        Public Property WSUSEnabled As Integer
        Public Property OutOfDateWUA As Integer
        Public Property MissingBaseline As Integer
    End Class

    ''' <summary>
    ''' The App Care usage count of a month (appcareusage).
    ''' </summary>
    <Table("appcareusage")>
    Public Class AppCareLicense
        <Key()>
        Public Property AppCareUsageId As Integer
        Public Property [Date] As Date
        Public Property UsageCount As Integer
    End Class
End Namespace

Namespace Access.ViewModels
    ''' <summary>
    ''' A file the product server keeps for the agents (an upload, a TFTP file, a screenshot).
    ''' </summary>
    Public Class ElnoLinFile
        Public Property Name As String
        Public Property FullPath As String
        Public Property Size As Long
        Public Property LastModified As Date
        Public Property Data As Byte()
    End Class

    ''' <summary>
    ''' A computer with the names of its client and location, as the group membership lists show it.
    ''' </summary>
    Public Class ComputerViewModel
        Public Property ComputerID As Integer
        Public Property Name As String
        Public Property Client As String
        Public Property Location As String

        ''' <summary>
        ''' The computer's name (Name), as the membership window binds it.
        ''' </summary>
        Public ReadOnly Property ComputerName As String
            Get
                Return Name
            End Get
        End Property
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' An SNMP trap a network probe received (probe_receivedsnmptraps). The table has no key
    ''' column: a trap is told apart by its probe, time and OIDs.
    ''' </summary>
    <Table("probe_receivedsnmptraps")>
    Public Class ReceivedSnmpTrap
        <Key, Column("ProbeId", Order:=0)>
        Public Property NetworkProbeID As Integer
        <Key, Column("RecTime", Order:=1)>
        Public Property Created As Date
        <Key, Column(Order:=2)>
        Public Property Oid As String
        <Key, Column(Order:=3)>
        Public Property TrapOid As String
        Public Property TrapValue As String

        ''' <summary>
        ''' When the probe received the trap (Created).
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property ReceivedTime As Date
            Get
                Return Created
            End Get
        End Property
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A program installed on a computer, as the agent's software inventory reports it (software).
    ''' </summary>
    <Table("software")>
    Public Class Software
        <Key, Column("AppId")>
        Public Property SoftwareId As Long
        <Column("computerid")>
        Public Property ComputerId As Integer
        <Column("name")>
        Public Property SoftwareName As String
        <Column("Location")>
        Public Property InstallPath As String
        <Column("Uninstall")>
        Public Property UninstallPath As String
        Public Property Version As String
        <Column("Size")>
        Public Property SoftwareSize As Integer
        ''' <summary>
        ''' When it was installed, as the agent wrote it (text).
        ''' </summary>
        <Column("DateInstalled")>
        Public Property EntryDateTime As String
        Public Property InstallType As Integer
        Public Property UninstallDateTime As Date?
        Public Property Language As String
    End Class

    ''' <summary>
    ''' The operating system the agent's inventory found on a computer (inv_operatingsystem).
    ''' </summary>
    <Table("inv_operatingsystem")>
    Public Class DeviceCollectionAgentInfoFT
        <Key, Column("computerid")>
        <DatabaseGenerated(DatabaseGeneratedOption.None)>
        Public Property ComputerID As Integer
        ''' <summary>
        ''' The operating system's full name ("Microsoft Windows 10 Pro").
        ''' </summary>
        <Column("Name")>
        Public Property OS As String
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A patch of a computer with the approval it has under the computer's approval policy (as
    ''' text), for the patch dashboard's filters. Nothing reads it from the database yet: the
    ''' dashboard only narrows a query of it (FilterPatchDeploymentInfos).
    ''' </summary>
    <Table("v_patchdeploymentinfo")>
    Public Class V_PatchDeploymentInfo
        <Key, Column(Order:=0)>
        Public Property ComputerID As Integer
        <Key, Column(Order:=1)>
        Public Property HotFixID As String
        Public Property ApprovalPolicy As String
        <ForeignKey("ComputerID")>
        Public Overridable Property Computer As Computer
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A syslog monitor of a network probe: messages of the facility, at the level or above, that
    ''' hold the keyword are reported (probe_syslogmonitors).
    ''' </summary>
    <Table("probe_syslogmonitors")>
    Public Class SyslogMonitor
        <Key()>
        Public Property SyslogMonitorID As Integer
        Public Property NetworkProbeID As Integer
        Public Property Level As Integer
        Public Property Keyword As String
        Public Property Facility As Integer
        Public Property ExcludeConfiguredActionsOnMatch As Boolean
    End Class

    ''' <summary>
    ''' A rule of the SNMP traps a network probe accepts: what part of the trap (AcceptanceType)
    ''' must match the value (probe_snmptrapacceptancecriteria).
    ''' </summary>
    <Table("probe_snmptrapacceptancecriteria")>
    Public Class SnmpTrapAcceptanceCriteria
        <Key()>
        Public Property SnmpTrapAcceptanceCriteriaID As Integer
        Public Property NetworkProbeID As Integer
        Public Property AcceptanceType As Integer
        Public Property Value As String
        Public Property IgnoreCase As Boolean
    End Class
End Namespace

Namespace Access.Models
    ''' <summary>
    ''' A patch's approval in a group of the old patch manager (hotfixgroups), which the patch
    ''' manager wizard imports into approval policies. The table has no key column: a group holds
    ''' a patch once.
    ''' </summary>
    <Table("hotfixgroups")>
    Public Class HotfixGroup
        <Key, Column(Order:=0)>
        Public Property GroupID As Integer
        <Key, Column(Order:=1)>
        Public Property HotFixID As String
        Public Property Approved As Integer
    End Class

    ''' <summary>
    ''' A network device (networkdevices): its location, and the probe computer that looks after it.
    ''' Not named NetworkDevice: code that imports this namespace and EvvaLin.Models means the REST
    ''' model by that name.
    ''' </summary>
    <Table("networkdevices")>
    Public Class NetworkDeviceRecord
        <Key()>
        Public Property DeviceID As Integer
        Public Property Name As String
        Public Property LocationID As Integer
        Public Property ComputerID As Integer
    End Class
End Namespace
