Imports System.ComponentModel

''' <summary>
''' The Patch Manager's policy enums (whose descriptions the policy editors and group details
''' list), the stage, delay and CVSS titles, and the texts of the custom schedules of the install,
''' software and reboot policies.
''' </summary>
Partial Public Module modEnums

    ''' <summary>
    ''' An install policy's UpdateMode. The editor lists the descriptions in this order and stores
    ''' list index 0 and 1 as themselves and index n >= 2 as n + 1 (a stored 2 reads as index 0).
    ''' </summary>
    Public Enum WindowsUpdateAgentModes
        <Description("Disable Windows Update")> Disabled = 0
        <Description("Notify Only")> NotifyOnly = 1
        <Description("Download and Notify")> DownloadAndNotify = 3
        <Description("Download and Install on Schedule")> ScheduledInstall = 4
        <Description("Managed by Local Administrator")> LocalAdministrator = 5
    End Enum

    ''' <summary>The bits of an install (or software) policy's Options, by bit number.</summary>
    Public Enum InstallPolicyOptions
        <Description("Wake Offline Computers")> Wake = 0
        <Description("Create Restore Point")> RestorePoint = 1
        <Description("Daytime Patching")> DaytimePatching = 2
        <Description("Skip in Presentation Mode")> PresentationMode = 3
        <Description("Require Uptime")> Uptime = 4
        <Description("Continue if Script Fails")> ScriptFail = 5
        <Description("Install Baseline")> InstallBaseline = 6
    End Enum

    ''' <summary>The bits 0 to 2 of a third-party software policy's Options (bit 7 marks a manual schedule).</summary>
    Public Enum SoftwarePolicyOptions
        <Description("Wake Offline Computers")> Wake = 0
        <Description("Create Restore Point")> RestorePoint = 1
        <Description("Daytime Patching")> DaytimePatching = 2
    End Enum

    ''' <summary>
    ''' An install policy's ServiceBranch: the Windows servicing branch its computers follow, by
    ''' the index the editor lists.
    ''' </summary>
    Public Enum PatchServiceBranches
        <Description("Current Branch")> CurrentBranch = 0
        <Description("Current Branch for Business")> CurrentBranchForBusiness = 1
        <Description("Long Term Servicing Branch")> LongTermServicingBranch = 2
    End Enum

    ''' <summary>A reboot policy's RebootMode.</summary>
    Public Enum RebootModes
        <Description("Reboot Automatically")> Automatic = 0
        <Description("Prompt the User")> PromptUser = 1
        <Description("Do Not Reboot")> NoReboot = 2
    End Enum

    ''' <summary>The bits 0 and 1 of a reboot policy's Options (PatchingOptions.RAF_RebootPrior, RAF_IgnoreAlerts).</summary>
    Public Enum RebootPolicyOptions
        <Description("Reboot Prior to Patching")> RebootPrior = 0
        <Description("Ignore Alerts")> IgnoreAlerts = 1
    End Enum

    ''' <summary>
    ''' The values of the Management filter (FilterOptionCategories.ManagementValues): whether
    ''' Microsoft or third-party patching of a computer is managed.
    ''' </summary>
    Public Enum DeviceManagement
        <Description("Microsoft Managed")> MicrosoftManaged = 1
        <Description("Third Party Managed")> ThirdPartyManaged = 2
        <Description("Microsoft Unmanaged")> MicrosoftUnmanaged = 3
        <Description("Third Party Unmanaged")> ThirdPartyUnmanaged = 4
    End Enum

    ''' <summary>
    ''' The action a patch approval setting holds (PatchApprovalSetting.Action): the index the
    ''' action modal returns.
    ''' </summary>
    Public Enum ThirdPartyAction
        <Description("Install")> Install = 0
        <Description("Uninstall")> Uninstall = 1
    End Enum

    ''' <summary>The titles of the patching stages 0 to 2, as the dashboard's pie charts name them.</summary>
    Public ReadOnly PatchStageTitles As String() = {"Test", "Pilot", "Production"}

    ''' <summary>
    ''' The titles of an approval policy's PilotDelayTime and ProductionDelayTime: index n waits n
    ''' days before the next stage.
    ''' </summary>
    Public ReadOnly Property DelayTimeOptions As List(Of String)
        Get
            Dim titles As New List(Of String) From {"No Delay", "1 Day"}
            For days As Integer = 2 To 14
                titles.Add(days.ToString() & " Days")
            Next
            Return titles
        End Get
    End Property

    ''' <summary>
    ''' The titles of an approval policy's ApprovalCVSS: index 0 approves regardless of the score,
    ''' index n approves patches of CVSS n.0 and higher.
    ''' </summary>
    Public ReadOnly Property CVSSThresholdOptions As List(Of String)
        Get
            Dim titles As New List(Of String) From {"Any Score"}
            For score As Integer = 1 To 10
                titles.Add(score.ToString("0.0") & " and higher")
            Next
            Return titles
        End Get
    End Property

    ''' <summary>
    ''' The months of a MonthlyOccurrence mask (bit 1 January ... bit 12 December), comma
    ''' separated, or "Every Month" when all twelve are set.
    ''' </summary>
    Public Function GenerateSelectedMonths(monthlyOccurrence As Integer) As String
        Dim months As New List(Of String)
        For month As Integer = 1 To 12
            If CheckBit(month, monthlyOccurrence) Then months.Add(Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(month))
        Next
        If months.Count = 12 Then Return "Every Month"
        Return String.Join(", ", months)
    End Function

    ''' <summary>The days of month of a Dates mask (day N is bit N-1), comma separated.</summary>
    Public Function GenerateSelectedDates(dates As Integer) As String
        Dim days As New List(Of String)
        For day As Integer = 1 To 31
            If CheckBit(day - 1, dates) Then days.Add(day.ToString())
        Next
        Return String.Join(", ", days)
    End Function

    ''' <summary>
    ''' The weekdays of an Occurrence mask (DayOccurences bits) and a CustomDays mask
    ''' (DaysOfTheWeek bits): "First, Third Monday, Friday".
    ''' </summary>
    Public Function GenerateSelectedDays(occurrence As Integer, customDays As Integer) As String
        Dim occurrences As New List(Of String)
        For Each o As DayOccurences In [Enum].GetValues(GetType(DayOccurences))
            If CheckBit(o, occurrence) Then occurrences.Add(o.ToString())
        Next
        Dim days As New List(Of String)
        For Each d As DaysOfTheWeek In [Enum].GetValues(GetType(DaysOfTheWeek))
            If CheckBit(d, customDays) Then days.Add(d.ToString())
        Next
        Return (String.Join(", ", occurrences) & " " & String.Join(", ", days)).Trim()
    End Function
End Module
