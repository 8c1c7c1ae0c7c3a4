Imports System.ComponentModel

''' <summary>
''' The enums of modEnums that the contact, import, search and Patch Manager code names, and the
''' bit helpers of the policy masks.
''' </summary>
Partial Public Module modEnums

    ''' <summary>
    ''' True when bit number bit of mask is set (bit 0 is the lowest).
    ''' </summary>
    Public Function CheckBit(bit As Integer, mask As Long) As Boolean
        Return (mask And (1L << bit)) <> 0
    End Function

    ''' <summary>
    ''' The mask with bit number bit switched over.
    ''' </summary>
    Public Function ToggleOption(bit As Integer, mask As Long) As Long
        Return mask Xor (1L << bit)
    End Function

    ''' <summary>
    ''' The descriptions (DescriptionAttribute, else the names) of all values of an enum, in order.
    ''' </summary>
    Public Function GetDescriptionList(enumType As Type) As List(Of String)
        Dim result As New List(Of String)
        For Each value As [Enum] In [Enum].GetValues(enumType)
            result.Add(GetDescription(value))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Bit numbers (CheckBit/ToggleOption) of a reboot policy's masks: Options holds the RAF_ bits,
    ''' WorkstationSuppressedOptions the RAF_WS_ bits.
    ''' </summary>
    Public Enum PatchingOptions
        RAF_RebootPrior = 0
        RAF_IgnoreAlerts = 1
        RAF_IgnoreOtherScripts = 2
        RAF_ScriptFailsToRunAllowReboot = 3
        RAF_SetMaintenance = 4
        RAF_WS_WakeIfSleeping = 0
        RAF_WS_NoUser = 1
        RAF_WS_IfNoPresentation = 2
    End Enum

    ''' <summary>What a contact window was opened for.</summary>
    Public Enum ContactLoadModeType
        None = 0
        Client = 1
        Location = 2
        Computer = 3
    End Enum

    ''' <summary>What an import file holds.</summary>
    Public Enum ImportType
        SqlFile = 0
        XmlExpansion = 1
        Script = 2
        PackedScript = 3
        Clients = 4
        Contacts = 5
        Contact = 6
        Links = 7
    End Enum

    ''' <summary>The simple searches (sp_*SimpleSearch).</summary>
    Public Enum SearchCategory
        All = 0
        Computers = 1
        Computers_Fast = 2
        Contacts = 3
        Network_Devices = 4
    End Enum

    ''' <summary>What an alert is raised for.</summary>
    Public Enum AlertType
        Computer = 0
        Location = 1
        Client = 2
    End Enum

    Public Enum LogLevel
        Normal = 0
        Verbose = 1
    End Enum

    ''' <summary>
    ''' Patch severities and CVSS bands: bit numbers of the approval severity mask.
    ''' </summary>
    Public Enum ComplianceSeverities
        Unspecified = 0
        Low = 1
        Moderate = 2
        Important = 3
        Critical = 4
        CVSSLow = 5
        CVSSMedium = 6
        CVSSHigh = 7
    End Enum

    Public Enum DayOptions
        <Description("None")> None = 0
        <Description("Day")> Everyday = 1
        <Description("Custom")> Custom = 2
    End Enum

    ''' <summary>Bit numbers of the week day mask.</summary>
    Public Enum DaysOfTheWeek
        Sunday = 0
        Monday = 1
        Tuesday = 2
        Wednesday = 3
        Thursday = 4
        Friday = 5
        Saturday = 6
    End Enum

    Public Enum DayOccurences
        First = 0
        Second = 1
        Third = 2
        Fourth = 3
        Last = 4
    End Enum

    Public Enum CustomActionTypes
        Dates = 0
        Days = 1
    End Enum

    Public Enum RebootPolicyAction
        RebootImmediately = 0
        PromptUser = 1
        Remind = 2
        SuppressNoAlert = 3
    End Enum

    ''' <summary>State of a patch on a computer.</summary>
    Public Enum PatchStates
        NotAttempted = 0
        Pushed = 1
        Failed = 2
        Installed = 3
    End Enum

    Public Enum PatchFilterType
        StatusFilter = 0
        OsFilter = 1
        ReleaseFilter = 2
        SoftwareOsFilter = 3
    End Enum

    Public Enum PatchFilterCategoryStatusItems
        MissingPatches = 0
        ReadyInstall = 1
        InstalledPatches = 2
        IgnoredPatches = 3
    End Enum

    Public Enum PatchingStages
        <Description("Testing")> Testing = 0
        <Description("Production")> Production = 1
    End Enum

    Public Enum PatchSortOptions
        Name = 0
        Compliance = 1
    End Enum

    ''' <summary>The hour a patch window starts; the description is the clock time.</summary>
    Public Enum StartTime
        <Description("12:00 AM")> Twelve_AM = 0
        <Description("1:00 AM")> One_AM = 1
        <Description("2:00 AM")> Two_AM = 2
        <Description("3:00 AM")> Three_AM = 3
        <Description("4:00 AM")> Four_AM = 4
        <Description("5:00 AM")> Five_AM = 5
        <Description("6:00 AM")> Six_AM = 6
        <Description("7:00 AM")> Seven_AM = 7
        <Description("8:00 AM")> Eight_AM = 8
        <Description("9:00 AM")> Nine_AM = 9
        <Description("10:00 AM")> Ten_AM = 10
        <Description("11:00 AM")> Eleven_AM = 11
        <Description("12:00 PM")> Twelve_PM = 12
        <Description("1:00 PM")> One_PM = 13
        <Description("2:00 PM")> Two_PM = 14
        <Description("3:00 PM")> Three_PM = 15
        <Description("4:00 PM")> Four_PM = 16
        <Description("5:00 PM")> Five_PM = 17
        <Description("6:00 PM")> Six_PM = 18
        <Description("7:00 PM")> Seven_PM = 19
        <Description("8:00 PM")> Eight_PM = 20
        <Description("9:00 PM")> Nine_PM = 21
        <Description("10:00 PM")> Ten_PM = 22
        <Description("11:00 PM")> Eleven_PM = 23
    End Enum
    ''' <summary>What a reboot policy does after patching (policy RebootAction).</summary>
    Public Enum RebootActions
        SuppressReboot = 0
        AfterPatch = 1
        Scheduled = 2
        DoNotReboot = 3
    End Enum

    ''' <summary>The sections of the patch filter panel, in the order they are shown.</summary>
    Public Enum FilterOptionCategories
        <Description("Operating Systems")> OperatingSystems = 0
        <Description("Operating Systems by Product")> OperatingSystemsByProduct = 1
        <Description("Category")> Category = 2
        <Description("Manufacturer")> Manufacturer = 3
        <Description("Severity")> Severity = 4
        <Description("CVSS")> CVSS = 5
        <Description("Approval Status")> ApprovalStatuses = 6
        <Description("Management")> ManagementValues = 7
        <Description("Patch Stage")> PatchStage = 8
        <Description("Servers")> Servers = 9
        <Description("Workstations")> Workstations = 10
    End Enum

    ''' <summary>
    ''' The lengths a patch window can have, by the index a policy stores (Duration): the window's
    ''' hours are DurationOptions(index); the names give the indexes.
    ''' </summary>
    Public NotInheritable Class PatchDurations
        Public Const Zero_Minutes As Integer = 0
        Public Const Thirty_Minutes As Integer = 1
        Public Const One_Hour As Integer = 2
        Public Const Two_Hours As Integer = 3
        Public Const Three_Hours As Integer = 4
        Public Const Four_Hours As Integer = 5
        Public Const Six_Hours As Integer = 6
        Public Const Eight_Hours As Integer = 7
        Public Const Twelve_Hours As Integer = 8

        Private Shared ReadOnly Hours() As Double = {0, 0.5, 1, 2, 3, 4, 6, 8, 12}

        ''' <summary>The hours of a duration index; an unknown index counts as no time.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Double
            Get
                If index < 0 OrElse index >= Hours.Length Then Return 0
                Return Hours(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Hours.Length
            End Get
        End Property
    End Class

    ''' <summary>The duration of a patch window by index (DurationOptions(i) hours, DurationOptions.Zero_Minutes ...).</summary>
    Public ReadOnly DurationOptions As New PatchDurations

    ''' <summary>The clock time of a StartTime index (today at that hour).</summary>
    Public Function GetTime(startTime As Integer) As Date
        Return Date.Today.AddHours(Math.Max(0, Math.Min(23, startTime)))
    End Function

    ''' <summary>
    ''' The window titles for a start time, one per duration index: "8:00 PM - 11:00 PM".
    ''' </summary>
    Public Function GenerateDurationList(start As Date) As List(Of String)
        Dim titles As New List(Of String)
        For i As Integer = 0 To DurationOptions.Count - 1
            titles.Add(start.ToString("t") & " - " & start.AddHours(DurationOptions(i)).ToString("t"))
        Next
        Return titles
    End Function
End Module
