' Holds the general and live status data for one computer as a view model whose properties the
' screen binds to. FromDataRow builds an instance from the single row returned by GetDataRowSql.
' It maps the columns, decodes the agent and feature flag bits, picks the OS from its name and
' builds any active maintenance setting. UpdateActiveData is then called repeatedly. Its helper
' UpdateCheckinFieldsAsync uses elapsed times to decide whether heartbeat or last-contact data is
' due, queries only those columns, and writes them back before notifications are raised on the UI
' thread. Derived read-only values such as IsOnline, UserIdleTime and the maintenance texts are
' recomputed on each read, so views see them change only when a notification for their name is
' raised.
Imports System.Text
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Extensions
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.Common.ExtensionMethods
Imports MireVia.Common.Logger
Imports MireVia.ComputerScreen.Converters
Imports MireVia.ComputerScreen.Temporary
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.Localization
Imports ElleNex.Messages
Imports Newtonsoft.Json
Imports System.Data.SqlClient

Namespace ComputerScreen.Classes
Public Class GeneralComputerInfo
    Inherits ViewModelBase

    ''' <summary>
    ''' One converter per instance turns a maintenance Mode value into the display text returned by
    ''' ComputerMaintenanceType.
    ''' </summary>
    Private _maintConverter As New VerboseMaintenanceModeConverter()

    ''' <summary>
    ''' The constructor is private, so code outside this class gets instances through FromDataRow,
    ''' which fills the mapped fields from a query row.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "Summary"

    Private _ComputerId As Integer
    Private _ComputerName As String
    Private _ComputerDomain As String
    Private _ComputerClient As String
    Private _ComputerClientId As Integer
    Private _ComputerLocation As String
    Private _ComputerLocationId As Integer
    Private _ComputerContact As String
    Private _ComputerContactId As Integer
    Private _ComputerUpTime As Long
    Private _ComputerUserList As String
    Private _ComputerLastUser As String
    ''' <summary>
    ''' Holds seconds: UserIdleTime multiplies it by TimeSpan.TicksPerSecond, IsUserActive compares
    ''' it with 600, and -1 marks no logged-in user.
    ''' </summary>
    Private _ComputerIdleTime As Integer
    Private _ComputerLastLogin As DateTime
    Private _ComputerTempFileSize As Long
    Private _ComputerAssetTag As String
    Private _ComputerAssetDate As DateTime
    Private _ComputerInstalledDate As DateTime
    Private _ComputerLastStartup As String
    Private _ComputerLastContact As DateTime
    Private _ComputerSnmpCommunityString As String
    Private _ComputerSnmpCollectionTemplate As Integer
    ''' <summary>
    ''' _totalMemory and _ComputerAvailableMemory feed the MemoryStatus percentage that the
    ''' ComputerTotalMemory setter computes.
    ''' </summary>
    Private _totalMemory As Long
    Private _MemoryStatus As Integer
    Private _MemoryStatusToolTip As String
    Private _ComputerAvailableMemory As Long
    Private _cpuUsage As Integer
#End Region

#Region "System Info"
    Private _ComputerWindowsUpdate As DateTime
    Private _ComputerLocalAddress As String
    Private _ComputerRouterAddress As String
    Private _ComputerMACAddress As String

    Private _ComputerBIOSFlash As String
    Private _ComputerBIOSManufacturer As String
    Private _ComputerAgentVersion As String
    Private _ComputerSerial As String
    Private _ComputerOSName As String

    Public Property InvChassisSerialNumber As String

    Public Property MotherboardProduct As String


#End Region

#Region "Scheduledtasks"

    ''' <summary>
    ''' Starts as "--", and the ComputerPhoneNumber setter puts "--" back for null or empty input,
    ''' so the bound text is never blank.
    ''' </summary>
    Private _computerPhoneNumber As String = "--"

#End Region

    ''' <summary>
    ''' Members take the values 0, 1 and 2 in order, so an unset ComputerOS reads as Mac;
    ''' FromDataRow picks the value from the operating system name.
    ''' </summary>
    Public Enum OS
        Mac
        Linux
        Windows
    End Enum

    ' **************************************
    ' * GENERAL COMPUTER INFO PANEL HERE:
    ' **************************************
#Region "---------------- Summary"

    ''' <summary>
    ''' Plain properties like this one assign the backing field without raising a change
    ''' notification, so a bound view sees a new value only when a notification for that name is
    ''' raised elsewhere.
    ''' </summary>
    Public Property ComputerId As Integer
        Get
            Return _ComputerId
        End Get
        Set(value As Integer)
            _ComputerId = value
        End Set
    End Property

    Public Property ComputerName As String
        Get
            Return _ComputerName
        End Get
        Set(value As String)
            _ComputerName = value
        End Set
    End Property

    Public Property ComputerDomain As String
        Get
            Return _ComputerDomain
        End Get
        Set(value As String)
            _ComputerDomain = value
        End Set
    End Property

    Public Property ComputerClient As String
        Get
            Return _ComputerClient
        End Get
        Set(value As String)
            _ComputerClient = value
        End Set
    End Property

    Public Property ComputerClientId As Integer
        Get
            Return _ComputerClientId
        End Get
        Set(value As Integer)
            _ComputerClientId = value
        End Set
    End Property

    Public Property ComputerLocation As String
        Get
            Return _ComputerLocation
        End Get
        Set(value As String)
            _ComputerLocation = value
        End Set
    End Property

    Public Property ComputerLocationId As Integer
        Get
            Return _ComputerLocationId
        End Get
        Set(value As Integer)
            _ComputerLocationId = value
        End Set
    End Property

    Public Property ComputerContact As String
        Get
            Return _ComputerContact
        End Get
        Set(value As String)
            _ComputerContact = value
        End Set
    End Property

    Public Property ComputerContactId As Integer
        Get
            Return _ComputerContactId
        End Get
        Set(value As Integer)
            _ComputerContactId = value
        End Set
    End Property

    Public Property ComputerUpTime As Long
        Get
            Return _ComputerUpTime
        End Get
        Set(value As Long)
            _ComputerUpTime = value
        End Set
    End Property

    Public Property ComputerUserList As String
        Get
            Return _ComputerUserList
        End Get
        Set(value As String)
            _ComputerUserList = value
        End Set
    End Property

    Public Property ComputerLastUser As String
        Get
            Return _ComputerLastUser
        End Get
        Set(value As String)
            _ComputerLastUser = value
        End Set
    End Property

    Public Property ComputerIdleTime As Integer
        Get
            Return _ComputerIdleTime
        End Get
        Set(value As Integer)
            _ComputerIdleTime = value
        End Set
    End Property

    Public Property ComputerLastLogin As DateTime
        Get
            Return _ComputerLastLogin
        End Get
        Set(value As DateTime)
            _ComputerLastLogin = value
        End Set
    End Property

    Public Property ComputerTempFileSize As Long
        Get
            Return _ComputerTempFileSize
        End Get
        Set(value As Long)
            _ComputerTempFileSize = value
        End Set
    End Property

    Public Property ComputerAssetTag As String
        Get
            Return _ComputerAssetTag
        End Get
        Set(value As String)
            _ComputerAssetTag = value
        End Set
    End Property

    Public Property ComputerAssetDate As DateTime
        Get
            Return _ComputerAssetDate
        End Get
        Set(value As DateTime)
            _ComputerAssetDate = value
        End Set
    End Property

    Public Property ComputerInstalledDate As DateTime
        Get
            Return _ComputerInstalledDate
        End Get
        Set(value As DateTime)
            _ComputerInstalledDate = value
        End Set
    End Property

    Public Property ComputerLastStartup As String
        Get
            Return _ComputerLastStartup
        End Get
        Set(value As String)
            _ComputerLastStartup = value
        End Set
    End Property

    Public Property ComputerLastContact As DateTime
        Get
            Return _ComputerLastContact
        End Get
        Set(value As DateTime)
            _ComputerLastContact = value
        End Set
    End Property

    Public Property ComputerSnmpCommunityString As String
        Get
            Return _ComputerSnmpCommunityString
        End Get
        Set(value As String)
            _ComputerSnmpCommunityString = value
        End Set
    End Property

    Public Property ComputerSnmpCollectionTemplate As Integer
        Get
            Return _ComputerSnmpCollectionTemplate
        End Get
        Set(value As Integer)
            _ComputerSnmpCollectionTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Setting total memory also recomputes MemoryStatus as the used share in percent, using the
    ''' ComputerAvailableMemory value held at that moment. Available memory must therefore be set
    ''' first, as FromDataRow does. Example: total 8192 and available 2048 give 6144 used, 6144 /
    ''' 8192 = 0.75, so MemoryStatus is 75 and the tooltip is "6144 / 8192 MB".
    ''' </summary>
    Public Property ComputerTotalMemory As Long
        Get
            Return _totalMemory
        End Get
        Set(value As Long)
            _totalMemory = value
            ' A zero or negative total skips the division, which would otherwise divide by zero,
            ' and clears both derived values.
            If value > 0 Then
                ' The difference is cast to Double so the quotient keeps its fraction;
                ' Convert.ToInt32 then rounds half to even, so 62.5 becomes 62.
                MemoryStatus = Convert.ToInt32((CType(ComputerTotalMemory - ComputerAvailableMemory, Double) / ComputerTotalMemory) * 100)
                MemoryStatusToolTip = $"{ComputerTotalMemory - ComputerAvailableMemory} / {ComputerTotalMemory} MB"
            Else
                MemoryStatus = 0
                MemoryStatusToolTip = String.Empty
            End If

            ' MemoryStatus and MemoryStatusToolTip have setters that raise nothing, so these two
            ' calls are what refresh their bindings.
            NotifyPropertyChanged("MemoryStatus")
            NotifyPropertyChanged("MemoryStatusToolTip")
        End Set
    End Property

    Public Property MemoryStatus As Integer
        Get
            Return _MemoryStatus
        End Get
        Set(value As Integer)
            _MemoryStatus = value
        End Set
    End Property

    Public Property MemoryStatusToolTip As String
        Get
            Return _MemoryStatusToolTip
        End Get
        Set(value As String)
            _MemoryStatusToolTip = value
        End Set
    End Property

    Public Property ComputerAvailableMemory As Long
        Get
            Return _ComputerAvailableMemory
        End Get
        Set(value As Long)
            _ComputerAvailableMemory = value
        End Set
    End Property

    Public Property ComputerCPUUsage As Integer
        Get
            Return _cpuUsage
        End Get
        Set(value As Integer)
            SetProperty(_cpuUsage, value)
        End Set
    End Property
#End Region

#Region "----------------- System Info"

    Public Property ComputerWindowsUpdate As DateTime
        Get
            Return _ComputerWindowsUpdate
        End Get
        Set(value As DateTime)
            _ComputerWindowsUpdate = value
        End Set
    End Property

    Public Property ComputerLocalAddress As String
        Get
            Return _ComputerLocalAddress
        End Get
        Set(value As String)
            _ComputerLocalAddress = value
        End Set
    End Property

    Public Property ComputerRouterAddress As String
        Get
            Return _ComputerRouterAddress
        End Get
        Set(value As String)
            _ComputerRouterAddress = value
        End Set
    End Property

    Public Property ComputerMACAddress As String
        Get
            Return _ComputerMACAddress
        End Get
        Set(value As String)
            _ComputerMACAddress = value
        End Set
    End Property

#Region "---------------- Bios"

    Public Property ComputerBIOSFlash As String
        Get
            Return _ComputerBIOSFlash
        End Get
        Set(value As String)
            _ComputerBIOSFlash = value
        End Set
    End Property

    Public Property ComputerBIOSManufacturer As String
        Get
            Return _ComputerBIOSManufacturer
        End Get
        Set(value As String)
            _ComputerBIOSManufacturer = value
        End Set
    End Property

    Public Property ComputerAgentVersion As String
        Get
            Return _ComputerAgentVersion
        End Get
        Set(value As String)
            _ComputerAgentVersion = value
        End Set
    End Property

    Public Property ComputerSerial As String
        Get
            Return _ComputerSerial
        End Get
        Set(value As String)
            _ComputerSerial = value
        End Set
    End Property

    Public Property ComputerOSName As String
        Get
            Return _ComputerOSName
        End Get
        Set(value As String)
            _ComputerOSName = value
        End Set
    End Property

#End Region

#End Region

#Region "---------------- Scheduled Tasks"

    Public Property ComputerPhoneNumber As String
        Get
            Return _computerPhoneNumber
        End Get
        Set(value As String)
            ' Null and empty both become "--"; a whitespace-only string is kept as it is.
            If String.IsNullOrEmpty(value) Then
                SetProperty(_computerPhoneNumber, "--")
            Else
                SetProperty(_computerPhoneNumber, value)
            End If
        End Set
    End Property

#End Region

#Region "OS Checks"

    ''' <summary>
    ''' These three checks read ComputerOS on each call and raise no notification of their own, so
    ''' they follow ComputerOS only when bindings read them again.
    ''' </summary>
    Public ReadOnly Property IsWindows As Boolean
        Get
            Return ComputerOS = OS.Windows
        End Get
    End Property

    Public ReadOnly Property IsLinux As Boolean
        Get
            Return ComputerOS = OS.Linux
        End Get
    End Property

    Public ReadOnly Property IsMac As Boolean
        Get
            Return ComputerOS = OS.Mac
        End Get
    End Property

#End Region

#Region "Maintenance Window"

    ''' <summary>
    ''' Pending maintenance windows. When the list is non-empty and no active setting exists,
    ''' ComputerMaintenanceState is Pending, and the window with the earliest TimeStart supplies the
    ''' type and the countdown.
    ''' </summary>
    Private _computerMaintenanceWindows As ICollection(Of ComputerMaintenanceQueue)
    ''' <summary>
    ''' The active maintenance setting. When it is not Nothing it takes priority over the windows
    ''' for state and type. FromDataRow sets it only when mode, duration and start time are all
    ''' present.
    ''' </summary>
    Private _computerMaintenance As ComputerMaintenanceSetting
    ''' <summary>
    ''' Starts at None and can be overwritten by the ActualAgentMasterMode getter, not only by its
    ''' setter.
    ''' </summary>
    Private _actualAgentMasterMode As ManagedEnums.AgentMasterMode = ManagedEnums.AgentMasterMode.None
    Private _serverAgentMasterMode As ManagedEnums.AgentMasterMode

    ''' <summary>
    ''' Replacing the collection raises notifications for the three derived maintenance properties,
    ''' since each of them reads it; changing items inside the same collection raises nothing.
    ''' </summary>
    Public Property ComputerMaintenanceWindows As ICollection(Of ComputerMaintenanceQueue)
        Get
            Return _computerMaintenanceWindows
        End Get
        Set(value As ICollection(Of ComputerMaintenanceQueue))
            _computerMaintenanceWindows = value
            NotifyPropertyChanged("ComputerMaintenanceState")
            NotifyPropertyChanged("ComputerMaintenanceType")
            NotifyPropertyChanged("ComputerMaintenceModeSubText")
        End Set
    End Property

    ''' <summary>
    ''' Setting Nothing here drops the state back to Pending or None, depending on the windows, and
    ''' the three notifications let bindings read it again.
    ''' </summary>
    Public Property ComputerMaintenance As ComputerMaintenanceSetting
        Get
            Return _computerMaintenance
        End Get
        Set(value As ComputerMaintenanceSetting)
            _computerMaintenance = value
            NotifyPropertyChanged("ComputerMaintenanceState")
            NotifyPropertyChanged("ComputerMaintenanceType")
            NotifyPropertyChanged("ComputerMaintenceModeSubText")
        End Set
    End Property

    ''' <summary>
    ''' The relative AgentMasterMode of the currently active agent.
    ''' </summary>
    Public Property ActualAgentMasterMode As ManagedEnums.AgentMasterMode
        Get
            ' When the bit with value 16 is set in AgentFlags, the getter copies
            ' ServerAgentMasterMode into the backing field. The write bypasses SetProperty and
            ' persists, so later reads keep that value even after the bit clears.
            If (AgentFlags And 16) = 16 Then
                _actualAgentMasterMode = ServerAgentMasterMode
            End If

            Return _actualAgentMasterMode
        End Get
        Set(value As ManagedEnums.AgentMasterMode)
            SetProperty(_actualAgentMasterMode, value)
        End Set
    End Property

    ''' <summary>
    ''' The AgentMasterMode set by the EvvaLin server control panel.
    ''' </summary>
    Public Property ServerAgentMasterMode As ManagedEnums.AgentMasterMode
        Get
            Return _serverAgentMasterMode
        End Get
        Set(value As ManagedEnums.AgentMasterMode)
            SetProperty(_serverAgentMasterMode, value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the active setting first, else the window with the earliest TimeStart, else returns
    ''' Nothing. The converter gets "Ignore" as its parameter and the invariant culture, and its
    ''' result is turned into text with ToString.
    ''' </summary>
    Public ReadOnly Property ComputerMaintenanceType As String
        Get
            If ComputerMaintenance IsNot Nothing Then
                Return _maintConverter.Convert(ComputerMaintenance.Mode, Nothing, "Ignore", System.Globalization.CultureInfo.InvariantCulture).ToString
            ElseIf ComputerMaintenanceWindows IsNot Nothing AndAlso ComputerMaintenanceWindows.Count > 0 Then
                Return _maintConverter.Convert(ComputerMaintenanceWindows.OrderBy(Function(m) m.TimeStart).FirstOrDefault.Mode, Nothing, "Ignore", System.Globalization.CultureInfo.InvariantCulture).ToString
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Active when a setting exists, Pending when only a non-empty window list exists, otherwise
    ''' None; a windows collection of Nothing counts as empty here.
    ''' </summary>
    Public ReadOnly Property ComputerMaintenanceState As ManagedEnums.ComputerMaintenanceState
        Get
            If ComputerMaintenance IsNot Nothing Then
                Return ManagedEnums.ComputerMaintenanceState.Active
            ElseIf ComputerMaintenanceWindows IsNot Nothing AndAlso ComputerMaintenanceWindows.Count > 0 Then
                Return ManagedEnums.ComputerMaintenanceState.Pending
            End If
            Return ManagedEnums.ComputerMaintenanceState.None
        End Get
    End Property

    ''' <summary>
    ''' Builds the countdown text. A windows collection of Nothing returns the fixed unknown text
    ''' before the active setting is looked at, so the windows must be assigned for the active
    ''' countdown to appear.
    ''' </summary>
    Public ReadOnly Property ComputerMaintenceModeSubText As String
        Get
            If ComputerMaintenanceWindows Is Nothing Then
                Return "Unknown Pending Maintenance"
            Else
                ' With no active setting and an empty window list there is nothing to count down,
                ' so the localized no-pending text is returned.
                If ComputerMaintenance Is Nothing AndAlso ComputerMaintenanceWindows.Count = 0 Then
                    Return LocalizationService.Instance.GetString("ComputerScreen", "NoPendingMaintenance", True)
                Else
                    ' The earliest window start, converted through FromServerDate; it is computed
                    ' on every path here, but only the Pending branch reads it.
                    Dim maintStart As DateTime = FromServerDate(ComputerMaintenanceWindows.Select(Function(m) m.TimeStart.DateTime).OrderBy(Function(ts) ts).FirstOrDefault)
                    If ComputerMaintenanceState = ManagedEnums.ComputerMaintenanceState.None Then
                        Return LocalizationService.Instance.GetString("ComputerScreen", "NoPendingMaintenance", True)
                    ElseIf ComputerMaintenanceState = ManagedEnums.ComputerMaintenanceState.Pending Then
                        ' Example: a start 1 day, 2 hours, 0 minutes and 5 seconds ahead appends
                        ' the days, hours and seconds parts and skips the zero minutes, giving
                        ' "Starts in 1 days 2 hours 5 seconds " before the trim and the period.
                        Dim ltStart As TimeSpan = New TimeSpan(maintStart.Ticks - DateTime.Now.Ticks)
                        Dim outVal As String = "Starts in "
                        If ltStart.Days >= 1 Then outVal &= $"{ltStart.Days} days "
                        If ltStart.Hours >= 1 Then outVal &= $"{ltStart.Hours} hours "
                        If ltStart.Minutes >= 1 Then outVal &= $"{ltStart.Minutes} minutes "
                        If ltStart.Seconds >= 1 Then outVal &= $"{ltStart.Seconds} seconds "
                        ' Substring drops the trailing space left by the last appended part; when
                        ' no part was appended it drops the space after "in".
                        outVal = outVal.Substring(0, outVal.Length - 1)
                        outVal &= "."
                        ' No part appended means the start is under one second away or already
                        ' past, since negative parts fail every >= 1 test; the text then asks to
                        ' wait for the next refresh.
                        If outVal.Equals("Starts in.") Then
                            Return "Refreshing on next check in"
                        End If
                        Return outVal
                    ElseIf ComputerMaintenanceState = ManagedEnums.ComputerMaintenanceState.Active Then
                        ' The end time is the active start converted through FromServerDate plus
                        ' Duration in minutes. Example: start 10:00, Duration 90 and now 10:30
                        ' leave a 60 minute span with Hours 1 and Minutes 0, so the text is "Ends
                        ' in 1 hours.".
                        Dim ltEnds As TimeSpan = FromServerDate(ComputerMaintenance.TimeStart.DateTime).AddMinutes(ComputerMaintenance.Duration) - DateTime.Now
                        Dim outVal = "Ends in "
                        If (ltEnds.Days >= 1) Then outVal &= $"{ltEnds.Days} days "
                        If (ltEnds.Hours >= 1) Then outVal &= $"{ltEnds.Hours} hours "
                        If (ltEnds.Minutes >= 1) Then outVal &= $"{ltEnds.Minutes} minutes "
                        If (ltEnds.Seconds >= 1) Then outVal &= $"{ltEnds.Seconds} seconds "
                        outVal = outVal.Substring(0, outVal.Length - 1)
                        outVal &= "."
                        ' As with the start countdown, an end under one second away or already
                        ' passed gives the refresh text.
                        If outVal.Equals("Ends in.") Then
                            Return "Refreshing on next check in"
                        End If
                        Return outVal
                    End If
                End If
            End If
            Return String.Empty
        End Get
    End Property

#End Region

#Region "Operational Status"

    Public Property IsVirtualMachine As Boolean
        Get
            Return _isVirtualMachine
        End Get

        Set(value As Boolean)
            SetProperty(_isVirtualMachine, value)
        End Set
    End Property
    Public Property IsVirtualMachineHost As Boolean
        Get
            Return _isVirtualMachineHost
        End Get

        Set(value As Boolean)
            SetProperty(_isVirtualMachineHost, value)
        End Set
    End Property
    Public Property IsNetworkProbe As Boolean
        Get
            Return _isNetworkProbe
        End Get

        Set(value As Boolean)
            SetProperty(_isNetworkProbe, value)
        End Set
    End Property
    Public Property InLockdown As Boolean
        Get
            Return _inLockdown
        End Get

        Set(value As Boolean)
            SetProperty(_inLockdown, value)
        End Set
    End Property
    Public Property InFasTalk As Boolean
        Get
            Return _inFasTalk
        End Get

        Set(value As Boolean)
            SetProperty(_inFasTalk, value)
        End Set
    End Property

    Public Property InDaylightSavings As Boolean

    Public Property SupportsHPiLO As Boolean
        Get
            Return _supportsHPiLO
        End Get

        Set(value As Boolean)
            SetProperty(_supportsHPiLO, value)
        End Set
    End Property

    Public Property SupportsIntelAMT As Boolean
        Get
            Return _supportsIntelAMT
        End Get

        Set(value As Boolean)
            SetProperty(_supportsIntelAMT, value)
        End Set
    End Property

    Public Property SupportsIntelvPro As Boolean
        Get
            Return _supportsIntelvPro
        End Get

        Set(value As Boolean)
            SetProperty(_supportsIntelvPro, value)
        End Set
    End Property

    Public Property SupportsTunnels As Boolean
        Get
            Return _supportsTunnels
        End Get

        Set(value As Boolean)
            SetProperty(_supportsTunnels, value)
        End Set
    End Property

    ''' <summary>
    ''' HeartbeatRunning also changes what LastHeartbeatTime returns, but its setter assigns
    ''' directly, so LastHeartbeatTime bindings are not told about the change.
    ''' </summary>
    Public Property HeartbeatRunning As Boolean
        Get
            Return _HeartbeatRunning
        End Get
        Set(value As Boolean)
            _HeartbeatRunning = value
        End Set
    End Property

    Public Property RebootRequired As Boolean
        Get
            Return _rebootRequired
        End Get
        Set(value As Boolean)
            SetProperty(_rebootRequired, value)
        End Set
    End Property

    ''' <summary>
    ''' Three seconds above DateTime.MinValue, the smallest time from which AddSeconds(-3) in the
    ''' getter can subtract without throwing ArgumentOutOfRangeException. The MinValue that
    ''' FromDataRow stores for a missing heartbeat is therefore returned unchanged.
    ''' </summary>
    Private ReadOnly minimumHeartbeat As DateTime = DateTime.MinValue.AddSeconds(3)
    Private _lastHeartbeatTime As DateTime?

    Public Property LastHeartbeatTime As DateTime?
        Get
            ' While HeartbeatRunning the time is returned 3 seconds earlier; the stored value is
            ' left as it is, so every read gives the same time.
            If _lastHeartbeatTime.HasValue AndAlso HeartbeatRunning AndAlso _lastHeartbeatTime.Value > minimumHeartbeat Then
                Return _lastHeartbeatTime.Value.AddSeconds(-3)
            End If
            Return _lastHeartbeatTime
        End Get

        Set(value As DateTime?)
            SetProperty(_lastHeartbeatTime, value)
        End Set
    End Property

    Public Property AgentRunningAsSystemAccount As Boolean
        Get
            Return _agentRunningAsSystemAccount
        End Get

        Set(value As Boolean)
            SetProperty(_agentRunningAsSystemAccount, value)
        End Set
    End Property
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Backing fields for the operational status properties above; each one except
    ''' _HeartbeatRunning is written through SetProperty.
    ''' </summary>
    Private _isVirtualMachine As Boolean
    Private _isVirtualMachineHost As Boolean
    Private _isNetworkProbe As Boolean
    Private _inLockdown As Boolean
    Private _inFasTalk As Boolean
    Private _supportsHPiLO As Boolean
    Private _supportsIntelAMT As Boolean
    Private _supportsIntelvPro As Boolean
    Private _supportsTunnels As Boolean
    Private _HeartbeatRunning As Boolean
    Private _rebootRequired As Boolean
    Private _agentRunningAsSystemAccount As Boolean
#End Region

    ''' <summary>
    ''' Online means less than 10 minutes between LTNow(True) and ComputerLastContact. Example: a
    ''' last contact 9 minutes 59 seconds back reads online, and one exactly 10 minutes back reads
    ''' offline. It is recomputed on every read, and UpdateCheckinFieldsAsync evaluates it several
    ''' times.
    ''' </summary>
    Public ReadOnly Property IsOnline As Boolean
        Get
            Return LTNow(True).Subtract(ComputerLastContact).TotalMinutes < 10
        End Get
    End Property

    ''' <summary>
    ''' Example: an idle time of 599 reads active and 600 reads inactive; -1, which marks no
    ''' logged-in user, also passes this test.
    ''' </summary>
    Public ReadOnly Property IsUserActive As Boolean
        Get
            Return ComputerIdleTime < 600 ' 10 mins
        End Get
    End Property

#Region "Tunnel Information"

    Private _isTunnelConnecting As Boolean

    Public Property IsTunnelConnecting As Boolean
        Get
            Return _isTunnelConnecting
        End Get
        Set(value As Boolean)
            SetProperty(_isTunnelConnecting, value)
        End Set
    End Property

    Private _isTunnelActive As Boolean

    Public Property IsTunnelActive As Boolean
        Get
            Return _isTunnelActive
        End Get
        Set(value As Boolean)
            SetProperty(_isTunnelActive, value)
        End Set
    End Property

#End Region

    Private _computerComment As String

    Public Property ComputerComment As String
        Get
            Return _computerComment
        End Get
        Set(value As String)
            SetProperty(_computerComment, value)
        End Set
    End Property

    Public Property ComputerOS As OS

    Public Property User As ComputerUserViewModel

    Public Property FriendlyName As String

    ''' <summary>
    ''' Raw agent flag bits from the database. FromDataRow decodes them into the status booleans,
    ''' and ActualAgentMasterMode tests one of its bits on each read.
    ''' </summary>
    Public AgentFlags As Integer

    Public AgentMasterModeFlag As ManagedEnums.AgentMasterMode

    Private _userIdleTime As String = ""

    ''' <summary>
    ''' Formats ComputerIdleTime as seconds. Positive values become an optional "N days " prefix
    ''' followed by the remaining time in TimeSpan's hh:mm:ss form; -1 becomes "Not Logged In", and
    ''' 0 or other negatives become "Active".
    ''' </summary>
    Public ReadOnly Property UserIdleTime As String
        Get
            Dim idleTime As Long = ComputerIdleTime

            If ComputerIdleTime > 0 Then
                Try
                    Dim LastInputTime As New TimeSpan(idleTime * TimeSpan.TicksPerSecond)
                    Dim dispInputTime As String = String.Empty
                    Dim checkVal As New TimeSpan(idleTime * TimeSpan.TicksPerSecond)

                    ' Example: 90061 seconds is 1 day, 1 hour, 1 minute and 1 second, so the
                    ' prefix is "1 days ", checkVal becomes 01:01:01 once the day is removed, and
                    ' the result is "1 days 01:01:01".
                    If LastInputTime.Days > 0 Then
                        dispInputTime &= $"{LastInputTime.Days} days "
                        checkVal = LastInputTime.Subtract(New TimeSpan(LastInputTime.Days, 0, 0, 0))
                    End If

                    dispInputTime &= checkVal.ToString

                    ' The result is cached in _userIdleTime. If anything in the Try throws, the
                    ' empty Catch returns the previous cached text, which starts as an empty
                    ' string.
                    _userIdleTime = dispInputTime
                Catch ex As Exception
                End Try
            ElseIf idleTime = -1 Then
                _userIdleTime = "Not Logged In"
            Else
                _userIdleTime = "Active"
            End If

            Return _userIdleTime
        End Get
    End Property

    ''' <summary>
    ''' Contacts returns this List itself, so callers fill and change it directly; the property only
    ''' prevents replacing the list.
    ''' </summary>
    Private _contacts As New List(Of ComputerContactViewModel)

    Public ReadOnly Property Contacts As IList(Of ComputerContactViewModel)
        Get
            Return _contacts
        End Get
    End Property

    ''' <summary>
    ''' Raises change notifications for the maintenance properties.
    ''' </summary>
    Private Sub CheckToClearMaintenanceState()
        NotifyPropertyChanged("ComputerMaintenanceState")
        NotifyPropertyChanged("ComputerMaintenanceType")
        NotifyPropertyChanged("ComputerMaintenceModeSubText")
    End Sub

    ''' <summary>
    ''' Query text for FromDataRow. String.Format puts the ComputerID in {0}, each alias matches a
    ''' column name that FromDataRow reads, and LIMIT 1 keeps a single row even when a left join
    ''' matches several. FriendlyName comes from the extra field row whose extrafield entry matches
    ''' the fixed LtGuid in the subquery. ProbeConfigId takes the probeconfig ProbeID when present,
    ''' else the location's ProbeConfigurationID.
    ''' </summary>
    Public Shared ReadOnly GetDataRowSql As String = "SELECT `computers`.`Name` AS `Name`, `extrafielddata`.`Value` AS `FriendlyName`,`computers`.`Domain` AS `Domain`,`computers`.`ClientID` AS `ClientID`,`computers`.`LocationID` AS `LocationID`, `computers`.`ContactID` AS `ContactID`,`computers`.`Uptime` AS `Uptime`, `computers`.`Username` AS `Usernames`, `computers`.`LastUsername` AS `LastUser`,`computers`.`IdleTime` AS `IdleTime`, `computers`.`tempfiles` AS `TempFileSize`, `computers`.`AssetTag` AS `AssetTag`,`computers`.`AssetDate` AS `AssetDate`, `computers`.`DateAdded` AS `InstallDate`,`computers`.`LastContact` AS `LastContact`, `computers`.`flags` AS `AgentFlags`, `computers`.`FeatureFlags` AS `FeatureFlags`,`computers`.`SNMPCommunity` AS `CommunityString`, `computers`.`CollectionTemplate` AS `SnmpCollectionTemplate`,`computers`.`TotalMemory` AS `TotalMemory`, `computers`.`MemoryAvail` AS `AvailableMemory`,`computers`.`CPUUsage` AS `CpuUsage`,`computers`.`LocalAddress` AS `LocalAddress`, `computers`.`RouterAddress` AS `RouterAddress`,`computers`.`MAC` AS `MacAddress`, `computers`.`BiosFlash` AS `BiosFlash`,`computers`.`BiosMFG` AS `BiosManufacturer`, `computers`.`Version` AS `OsVersion`,`computers`.`ServiceVersion` AS `AgentVersion`,`computers`.`OS` AS `OperatingSystem`,`computers`.`Comment` AS `Comment`,`computers`.`WindowsUpdate` AS `WindowsUpdate`,`clients`.`Name` AS `ClientName`, `locations`.`Name` AS `LocationName`,`locations`.`ProbeID` AS `LocationProbeId`, `locations`.`Phone` AS `Phone`,CONCAT(`contacts`.`FirstName`, `contacts`.`LastName`) AS `ContactName`,IFNULL(`probeconfig`.`ProbeID`, `ProbeConfiguration`.`ProbeConfigurationID`) AS `ProbeConfigId`,`maintenancemode`.`TimeStart` AS `MaintTimeStart`,`maintenancemode`.`Durration` AS `MaintDuration`,`maintenancemode`.`Mode` AS `MaintMode`,`heartbeatcomputers`.`LastHeartbeatTime` AS `LastHeartbeat`,`agentcomputerdata`.`Master` AS `MasterMode`,`inv_chassis`.`serialnumber` AS `SerialNumber`,`inv_chassis`.`MBProduct` AS `MotherboardProduct`,LOWER(`services`.`UserName`) AS `ServiceUsername` FROM `computers` LEFT JOIN `clients` ON `computers`.`ClientID` = `clients`.`ClientID` LEFT JOIN `locations` ON `computers`.`LocationID` = `locations`.`LocationID` LEFT JOIN `contacts` ON `computers`.`ContactID` = `contacts`.`ContactID` LEFT JOIN `probeconfig` ON `computers`.`ComputerID` = `probeconfig`.`ProbeID` LEFT JOIN `probeconfiguration` ON `locations`.`locationID` = `probeconfiguration`.`LocationID` LEFT JOIN `maintenancemode` ON `computers`.`ComputerID` = `maintenancemode`.`ComputerID` LEFT JOIN `heartbeatcomputers` ON `computers`.`ComputerID` = `heartbeatcomputers`.`ComputerID` LEFT JOIN `agentcomputerdata` ON `computers`.`ComputerID` = `agentcomputerdata`.`ComputerID` LEFT JOIN `services` ON (`computers`.`ComputerID` = `services`.`ComputerID` AND `services`.`Name` = 'ltservice') LEFT JOIN `inv_chassis` ON `computers`.`ComputerID` = `inv_chassis`.`ComputerID` LEFT JOIN `extrafielddata` ON (`computers`.`ComputerID` = `extrafielddata`.`ID` AND `extrafielddata`.`ExtraFieldID` = (SELECT `ID` FROM `extrafield` WHERE `extrafield`.`LtGuid` = '55343f6f-b7e1-11e0-aac1-9d777f14e852')) WHERE `computers`.`ComputerID` = {0} LIMIT 1;"

    ''' <summary>
    ''' Copy all availble fields from a DataRow to this object.
    ''' </summary>
    <ToDo("might be missing some properties")>
    Public Shared Function FromDataRow(id As Integer, row As DataRow) As GeneralComputerInfo
        ' Columns read with Field(Of Integer) or Field(Of DateTime) throw on DBNull, so the row
        ' needs values there. The Convert.ToInt64 calls accept any numeric column type, though
        ' DBNull still throws there too.
        Dim generalInfo = New GeneralComputerInfo() With {.ComputerId = id}
        generalInfo.ComputerName = row.Field(Of String)("Name")
        generalInfo.FriendlyName = row.Field(Of String)("FriendlyName")
        generalInfo.ComputerDomain = row.Field(Of String)("Domain")
        generalInfo.ComputerClientId = row.Field(Of Integer)("ClientID")
        generalInfo.ComputerClient = row.Field(Of String)("ClientName")
        generalInfo.ComputerLocationId = row.Field(Of Integer)("LocationID")
        generalInfo.ComputerLocation = row.Field(Of String)("LocationName")
        generalInfo.ComputerContact = row.Field(Of String)("ContactName")
        generalInfo.ComputerContactId = row.Field(Of Integer)("ContactID")
        generalInfo.ComputerUpTime = Convert.ToInt64(row.Item("Uptime"))
        generalInfo.ComputerUserList = row.Field(Of String)("Usernames")
        generalInfo.ComputerLastUser = row.Field(Of String)("LastUser")
        generalInfo.ComputerIdleTime = row.Field(Of Integer)("IdleTime")
        generalInfo.ComputerTempFileSize = Convert.ToInt64(row.Item("TempFileSize"))
        generalInfo.ComputerAssetTag = row.Field(Of String)("AssetTag")
        generalInfo.ComputerAssetDate = row.Field(Of DateTime)("AssetDate")
        generalInfo.ComputerInstalledDate = row.Field(Of DateTime)("InstallDate")
        generalInfo.ComputerLastContact = row.Field(Of DateTime)("LastContact")

        ' A null or empty Phone passes through the ComputerPhoneNumber setter and becomes "--".
        generalInfo.ComputerPhoneNumber = row.Field(Of String)("Phone")

        generalInfo.AgentFlags = CType(row.Field(Of Integer)("AgentFlags"), Integer)
        generalInfo.ComputerSnmpCommunityString = row.Field(Of String)("CommunityString")
        generalInfo.ComputerSnmpCollectionTemplate = row.Field(Of Integer)("SnmpCollectionTemplate")

        ' Available memory is set before total memory because the ComputerTotalMemory setter
        ' computes MemoryStatus from whatever available memory is stored at that moment.
        generalInfo.ComputerAvailableMemory = Convert.ToInt64(row.Item("AvailableMemory"))
        generalInfo.ComputerTotalMemory = Convert.ToInt64(row.Item("TotalMemory"))
        generalInfo.ComputerCPUUsage = row.Field(Of Integer)("CpuUsage")

        generalInfo.ComputerLocalAddress = row.Field(Of String)("LocalAddress")
        generalInfo.ComputerRouterAddress = row.Field(Of String)("RouterAddress")
        generalInfo.ComputerMACAddress = row.Field(Of String)("MacAddress")

        generalInfo.ComputerBIOSFlash = row.Field(Of String)("BiosFlash")
        generalInfo.ComputerBIOSManufacturer = row.Field(Of String)("BiosManufacturer")

        generalInfo.ComputerOSName = row.Field(Of String)("OperatingSystem")
        generalInfo.ComputerAgentVersion = row.Field(Of String)("AgentVersion")

        generalInfo.ComputerComment = row.Field(Of String)("Comment")
        ' A null heartbeat is stored as DateTime.MinValue rather than Nothing, so
        ' LastHeartbeatTime always has a value after loading.
        generalInfo.LastHeartbeatTime = If(Not row.IsNull("LastHeartbeat"), row.Field(Of DateTime)("LastHeartbeat"), DateTime.MinValue)
        generalInfo.InvChassisSerialNumber = row.Field(Of String)("SerialNumber")
        generalInfo.MotherboardProduct = row.Field(Of String)("MotherboardProduct")

        ' A null MasterMode becomes None; otherwise the integer is cast to the enum without
        ' checking that it names a defined member.
        generalInfo.ServerAgentMasterMode =
            If(row.IsNull("MasterMode"),
                ManagedEnums.AgentMasterMode.None,
                CType(row.Field(Of Integer)("MasterMode"), ManagedEnums.AgentMasterMode)
            )

        ' WindowsUpdate arrives as text. A null or unparsable value leaves DateTime.MinValue,
        ' since TryParse sets its output to that on failure.
        Dim winUpd As DateTime = DateTime.MinValue
        DateTime.TryParse(row.Field(Of String)("WindowsUpdate"), winUpd)
        generalInfo.ComputerWindowsUpdate = winUpd
        ' The query lowercases the service user name, so comparing with "localsystem" ignores the
        ' stored case; a null name gives False.
        Dim username = row.Field(Of String)("ServiceUsername")
        generalInfo.AgentRunningAsSystemAccount = username IsNot Nothing AndAlso username = "localsystem"

        If Not row.IsNull("MaintMode") AndAlso Not row.IsNull("MaintDuration") AndAlso Not row.IsNull("MaintTimeStart") Then
            ' All three maintenance columns must be present. MaintDuration (an INT column) arrives
            ' as Int32 and goes through Convert like MaintMode.
            generalInfo.ComputerMaintenance = New ComputerMaintenanceSetting() With {
                .Mode = Convert.ToInt32(If(row.IsNull("MaintMode"), 0, row.Item("MaintMode"))),
                .Duration = Convert.ToInt32(row.Item("MaintDuration")),
                .TimeStart = row.Field(Of DateTime)("MaintTimeStart"),
                .ComputerID = id
            }
        Else
            generalInfo.ComputerMaintenance = Nothing
        End If

        ' The OS is chosen by substring, ignoring case under the current culture. A name
        ' containing "linux" gives Linux, else one containing "darwin" gives Mac, else Windows. A
        ' null OperatingSystem column makes IndexOf throw, so that column must have a value.
        generalInfo.ComputerOS = CType(If(generalInfo.ComputerOSName.IndexOf("linux", StringComparison.CurrentCultureIgnoreCase) >= 0, OS.Linux, If(generalInfo.ComputerOSName.IndexOf("darwin", StringComparison.CurrentCultureIgnoreCase) >= 0, OS.Mac, OS.Windows)), OS)
        Dim featureFlags = CType(row.Field(Of Integer)("FeatureFlags"), ManagedEnums.FeatureFlags)
        Dim agentFlags = CType(generalInfo.AgentFlags, ManagedEnums.AgentFlags)
        ' Each status boolean is one HasFlag test on the raw flags; HasFlag is true only when
        ' every bit of the named member is set.
        generalInfo.IsVirtualMachine = agentFlags.HasFlag(ManagedEnums.AgentFlags.SELECTIONFLAG_VIRTUALMACHINE)
        generalInfo.IsVirtualMachineHost = agentFlags.HasFlag(ManagedEnums.AgentFlags.SELECTIONFLAG_VIRTUALMACHINEHOST)
        generalInfo.InLockdown = agentFlags.HasFlag(ManagedEnums.AgentFlags.SELECTIONFLAG_INLOCKDOWN)
        generalInfo.InFasTalk = agentFlags.HasFlag(ManagedEnums.AgentFlags.FASTTALKCONNECTED)
        generalInfo.RebootRequired = agentFlags.HasFlag(ManagedEnums.AgentFlags.SELECTIONFLAG_REBOOTREQUIRED)
        generalInfo.SupportsHPiLO = featureFlags.HasFlag(ManagedEnums.FeatureFlags.ILO_SUPPORT)
        generalInfo.SupportsIntelAMT = featureFlags.HasFlag(ManagedEnums.FeatureFlags.AMT_SUPPORT)
        generalInfo.SupportsIntelvPro = featureFlags.HasFlag(ManagedEnums.FeatureFlags.VPRO_SUPPORT)
        ' HeartbeatRunning comes from the feature flags, not the agent flags, and it is what makes
        ' LastHeartbeatTime report three seconds earlier.
        generalInfo.HeartbeatRunning = featureFlags.HasFlag(ManagedEnums.FeatureFlags.CLIENT_HEARTBEAT_SUPPORT)

        ' A probe needs all three conditions: the probe bit in the agent flags, a location whose
        ' probe id is this computer, and a probe configuration id from either joined table.
        ' LocationProbeId is read as a non-null Integer.
        generalInfo.IsNetworkProbe = agentFlags.HasFlag(ManagedEnums.AgentFlags.SELECTIONFLAG_PROBE) AndAlso
                                     row.Field(Of Integer)("LocationProbeId") = id AndAlso
                                     Not row.IsNull("ProbeConfigId")
        Return generalInfo
    End Function

    ''' <summary>
    ''' Returns False without raising anything when UpdateCheckinFieldsAsync reports no refresh. On
    ''' success it raises these four notifications on the UI thread through ExecuteOnUiThreadAsync;
    ''' ComputerMaintenanceType is not among them.
    ''' </summary>
    Public Async Function UpdateActiveData(contactInterval As Integer) As Task(Of Boolean)
        If Await UpdateCheckinFieldsAsync(contactInterval) Then

            Await AsyncHelpers.ExecuteOnUiThreadAsync(
                Sub()
                    NotifyPropertyChanged("ComputerMaintenanceState")
                    NotifyPropertyChanged("ComputerMaintenceModeSubText")
                    NotifyPropertyChanged("IsUserActive")
                    NotifyPropertyChanged("UserIdleTime")
                End Sub, AsyncHelpers.DispatcherPriority.Normal)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Both timers start when the object is built, so neither the forced refresh nor the heartbeat
    ''' query is due until its interval has passed since then.
    ''' </summary>
    Dim _lastForcedCheck As DateTime = DateTime.Now
    Dim _lastHeartBeatCheck As DateTime = DateTime.Now

    Private Async Function UpdateCheckinFieldsAsync(ByVal contactInterval As Integer) As Task(Of Boolean)
        Dim heartbeatInterval = 60
        ' The setting is in seconds. If it is not a number, Integer.TryParse sets
        ' heartbeatInterval to 0, which makes the heartbeat due on every call.
        Integer.TryParse(objConfig.Prop("HeartbeatQueryInterval", "60"), heartbeatInterval)
        Dim updateHeartbeat = DateTime.Now.Subtract(_lastHeartBeatCheck).TotalSeconds >= heartbeatInterval
        ' Last contact is due when at least contactInterval seconds separate the server-time now
        ' from the stored last contact, both converted by the server-time helpers.
        Dim updateLastcontact = ToServerDate(DateTime.Now).Subtract(ToServerTZ(ComputerLastContact)).TotalSeconds >= contactInterval
        Dim openInterval = DateTime.Now.Subtract(_lastForcedCheck).TotalSeconds
        ' Forced refreshes use the shorter of the two intervals. Example: heartbeat 60 and contact
        ' 300 give 60, so a query runs once 60 seconds have passed since _lastForcedCheck.
        Dim forcedInterval = If(heartbeatInterval < contactInterval, heartbeatInterval, contactInterval)
        Dim forceUpdate = (openInterval >= forcedInterval)
        ' When nothing is due and the computer is online, only the maintenance notifications are
        ' raised, so the countdown texts are read again against the current time. The False result
        ' makes UpdateActiveData skip its own notifications. Offline computers always go on to
        ' query.
        If Not updateHeartbeat AndAlso Not updateLastcontact AndAlso IsOnline() AndAlso Not forceUpdate Then
            CheckToClearMaintenanceState()
            Return False
        End If
        ' Reset before querying, so a failed query still waits a full forced interval before the
        ' next forced attempt.
        _lastForcedCheck = DateTime.Now

        Dim sql = String.Empty
        ' Online queries select only the due columns: the contact group when last contact is due,
        ' the heartbeat column and its join when the heartbeat is due, and a comma only when both
        ' are present.
        If IsOnline() Then
            sql = String.Format(
                    "SELECT {0} FROM `computers` {1} WHERE `computers`.`ComputerID` = {2};",
                    String.Format("{0}{1}{2}",
                                    If(updateLastcontact, "`computers`.`LastContact` AS `LastContact`, `computers`.`CPUUsage` AS `CpuUsage`, `computers`.`TotalMemory` AS `TotalMemory`, `computers`.`MemoryAvail` AS `AvailableMemory`, `computers`.`IdleTime` AS `IdleTime`, (`computers`.`flags` & 1) = 1 AS `InFasTalk`", String.Empty),
                                    If(updateLastcontact AndAlso updateHeartbeat, ", ", String.Empty),
                                    If(updateHeartbeat, "`heartbeatcomputers`.`LastHeartbeatTime` AS `LastHeartbeatTime`", String.Empty)
                    ),
                    If(updateHeartbeat, "LEFT JOIN `heartbeatcomputers` ON (`computers`.`ComputerID` = `heartbeatcomputers`.`ComputerID`)", String.Empty),
                     ComputerId
                   )
        Else
            ' Offline queries always select the contact group together with the maintenance
            ' columns, whatever the due flags say. Both query forms return the lowest bit of flags
            ' as InFasTalk.
            sql = String.Format(
                    "SELECT {0} FROM `computers` {1} WHERE `computers`.`ComputerID` = {2};",
                    String.Format("{0}, {1}",
                                    "`computers`.`LastContact` AS `LastContact`, `computers`.`CPUUsage` AS `CpuUsage`, `computers`.`TotalMemory` AS `TotalMemory`, `computers`.`MemoryAvail` AS `AvailableMemory`, `computers`.`IdleTime` AS `IdleTime`, (`computers`.`flags` & 1) = 1 AS `InFasTalk`",
                                    "`maintenancemode`.`TimeStart`, `maintenancemode`.`Durration` AS `Duration`, `maintenancemode`.`Mode`"
                    ),
                    "LEFT JOIN `maintenancemode` ON (`maintenancemode`.`ComputerId`=`computers`.`ComputerId`)",
                     ComputerId
                   )
        End If

        Try
            Using activeDataSet = Await AsyncHelpers.GetDataSetAsync(sql)
                ' An empty or missing result is logged and reported as no refresh, and every field
                ' keeps its previous value.
                If Not SqlHelper.IsDataSetPopulated(activeDataSet) Then
                    LogEvent("Computer Screen: GeneralComputerInfo: UpdateCheckinFieldsAsync: No data")
                    Return False
                End If
                Dim activeData As DataRow = activeDataSet.Tables(0).Rows(0)

                ' The heartbeat column is read only when it was selected. A null heartbeat becomes
                ' DateTime.MinValue, and the heartbeat timer restarts only after a successful
                ' read.
                If updateHeartbeat AndAlso IsOnline() Then
                    LastHeartbeatTime = If(activeData.IsNull("LastHeartbeatTime"), DateTime.MinValue, Convert.ToDateTime(activeData.Item("LastHeartbeatTime")))
                    _lastHeartBeatCheck = DateTime.Now
                End If

                ' AndAlso binds tighter than OrElse, so this runs when last contact was due, or
                ' when a forced refresh happens while offline; in both cases the contact group is
                ' in the query.
                If updateLastcontact OrElse forceUpdate AndAlso Not IsOnline() Then
                    ' Building a new DateTime from Ticks keeps the clock value but sets Kind to
                    ' Unspecified. Because IsOnline reads ComputerLastContact, this update can
                    ' change IsOnline for the checks that follow.
                    ComputerLastContact = New DateTime(activeData.Field(Of DateTime)("LastContact").Ticks)
                    ComputerCPUUsage = activeData.Field(Of Integer)("CpuUsage")
                    ComputerTotalMemory = activeData.Field(Of Integer)("TotalMemory")
                    ComputerAvailableMemory = activeData.Field(Of Integer)("AvailableMemory")
                    ComputerIdleTime = activeData.Field(Of Integer)("IdleTime")
                    ' The query's lowest-bit test of flags is converted with Convert.ToBoolean,
                    ' which accepts either a numeric or a boolean value from the provider.
                    InFasTalk = Convert.ToBoolean(activeData.Item("InFasTalk"))
                End If

                ' Maintenance is refreshed only on a forced refresh while offline, with IsOnline
                ' evaluated again after the contact update above. A non-null TimeStart replaces
                ' the setting, which makes ComputerMaintenanceState Active. A null one clears any
                ' existing setting, so the state falls back to the windows.
                If forceUpdate AndAlso Not IsOnline() Then
                    If Not activeData.IsNull("TimeStart") Then
                        Dim mSetting = New ComputerMaintenanceSetting With {
                            .TimeStart = activeData.Field(Of DateTime)("TimeStart"),
                            .Duration = Convert.ToInt32(activeData.Item("Duration")),
                            .Mode = activeData.Field(Of Integer)("Mode"),
                            .ComputerID = ComputerId
                        }
                        ComputerMaintenance = mSetting
                    ElseIf ComputerMaintenance IsNot Nothing Then
                        ComputerMaintenance = Nothing
                    End If
                End If
            End Using
            ' True means the query ran and its row was applied; Using disposes the dataset before
            ' returning.
            Return True
        Catch ex As Exception
            ' Any failure from the query or the column reads is logged and reported as False, so
            ' UpdateActiveData raises no notifications; fields assigned before the failure keep
            ' their new values.
            g_Logger.LogException(ex, Nothing)
            Return False
        End Try
    End Function
End Class

End Namespace
