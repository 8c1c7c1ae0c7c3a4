' Holds the state behind the maximized tile for a network probe computer: tab and section
' visibility flags, the commands the view binds to, and the probe's editable configuration. Nearly
' every configuration value lives in a dictionary keyed by ObjectId, so edits for the object being
' shown are cached apart from the depot models. Getters prefer a cached edit and otherwise fall
' back to Depot.ProbeConfigs or Depot.Computers, or to Nothing or an empty collection. Setters
' store into the dictionary and call NotifyAndMarkDirty, and the pending-changes validator asks
' the user whether to save, discard or stay. Dictionaries tagged ModelDepot.Dependent are gathered
' by reflection through DepotDependentFields, and assigning Page triggers Load.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Input
Imports System.Windows.Threading
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access
Imports EvvaLin.ExtensionMethods
Imports IxbeDor.Classes
Imports IxbeDor
Imports IxbeDor.Controls
Imports MireVia.ComputerScreen
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Filters
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.DataStreaming.Interfaces
Imports MireVia.Classes.ContextMenuHelper
Imports IxbeDor.Services
Imports IxbeDor.Threading
Imports Newtonsoft.Json
Imports HttpClients
Imports EvvaLin.Repositories.Probe

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase
        Implements IGridControlMenuProvider

#Region " Constants "

        Private Const NewProbeEnabledAudit As Integer = 187
        ''' <summary>
        ''' User-facing reasons a generation two upgrade is refused or fails, one per outcome:
        ''' already generation two, not a probe, agent below .NET 4.0, the network-mapping plugin
        ''' variant, or a general error during the upgrade.
        ''' </summary>
        Private Const FailIsNewProbe As String = "This probe is already generation 2"
        Private Const FailNotAProbe As String = "This computer is not a probe and cannot be upgraded."
        Private Const FailNoDotNet40 As String = "An agent must be running .Net 4.0 or higher to operate as a Network Probe."
        Private Const FailNetMapPluginEnabled As String = "The probe can not be upgraded from the Network Mapping plugin enabled probe."
        Private Const FailUpgradeError As String = "An error seems to have occurred during the upgrade process."

#End Region

#Region " Command Fields "

        ''' <summary>
        ''' Backing fields for the commands the view binds to, grouped by area: save and cancel,
        ''' port and password lists, rescans, SNMP trap criteria, syslog monitors and file
        ''' transfers.
        ''' </summary>
        Private _saveCommand As ICommand
        Private _cancelCommand As ICommand

        Private _addPortCommand As ICommand
        Private _deletePortCommand As ICommand
        Private _addPasswordCommand As ICommand
        Private _deletePasswordCommand As ICommand
        Private _movePasswordUpCommand As ICommand
        Private _movePasswordDownCommand As ICommand
        Private _rescanNetworkCommand As ICommand
        Private _redetectDevicesCommand As ICommand
        Private _reattemptCommand As ICommand
        ''' <summary>
        ''' These two are typed RelayCommand rather than ICommand, so members specific to
        ''' RelayCommand can be reached on them without a cast.
        ''' </summary>
        Private _deleteProbeCommandCommand As RelayCommand
        Private _deleteReceivedTrapCommand As RelayCommand

        Private _addSnmpTrapAcceptanceCriteriaCommand As ICommand
        Private _editSnmpTrapAcceptanceCriteriaCommand As ICommand
        Private _deleteSnmpTrapAcceptanceCriteriaCommand As ICommand

        Private _addSyslogMonitorCommand As ICommand
        Private _editSyslogMonitorCommand As ICommand
        Private _deleteSyslogMonitorCommand As ICommand

        Private _sendFileFromRemoteToElnoLinCommand As ICommand
        Private _sendFileFromElnoLinToRemoteCommand As ICommand
        Private _sendFileToNetworkDeviceCommand As ICommand
        Private _deleteRemoteFileCommand As ICommand

        Private _showAdvancedSettingsCommand As ICommand

#End Region

#Region " GridControlMenuProvider Fields "

        Private _disabledFeatures As IDictionary(Of Integer, Integer)

        Private _advancedForm As frmProbeAdvConfig

        Private _rowDoubleClickCommand As ICommand
        Private _selectionChangedCommand As ICommand

        ''' <summary>
        ''' As with the probe command fields above, these device commands are typed RelayCommand, so
        ''' RelayCommand members are usable on them directly.
        ''' </summary>
        Private _ignoreNetworkDeviceCommand As RelayCommand
        Private _deleteNetworkDeviceCommand As RelayCommand
        Private _addNewDeviceMonitorCommand As RelayCommand

        Private _deleteFoundDeviceCommand As ICommand
        Private _addFoundDeviceManuallyCommand As ICommand

#End Region

#Region " Ribbon Fields "

        Private DocumentationLinkDictionary As Dictionary(Of Object, String)
        Private _documentationLink As String

#End Region

        Private _contextMenuHelper As ContextMenuHelper
        Private disposedValue As Boolean

#Region " UI Thread "

        ''' <summary>
        ''' Dispatcher for work that must run on the UI thread, where WPF expects changes to bound
        ''' collections and properties to be made.
        ''' </summary>
        Private Property UiDispatcher As Dispatcher

#End Region

#Region " Security Fields "

        Private Property LegacySecurity As EvvaLinSecurity

#End Region

#Region " Tile Mode Properties "

        Private Property PendingExtraFieldChanges As ObservableCollection(Of Integer)

        ''' <summary>
        ''' Change handling goes through the base SetProperty; the tab and visibility flags below
        ''' follow the same pattern.
        ''' </summary>
        Public Property IsAdvancedAvailable As Boolean
            Get
                Return _isAdvancedAvailable
            End Get
            Set
                SetProperty(_isAdvancedAvailable, Value)
            End Set
        End Property

        Private _isAdvancedAvailable As Boolean

#End Region

#Region " ISelectionProvider implementation "

        ''' <summary>
        ''' Returns the field as it stands, with no lazy creation here, so it reads Nothing until
        ''' _selectedObjects is assigned.
        ''' </summary>
        Public ReadOnly Property SelectedObjects As ObservableCollection(Of Object)
            Get
                Return _selectedObjects
            End Get
        End Property

        Private _selectedObjects As ObservableCollection(Of Object)

#End Region

#Region " Page Loading Fields "

        Private _hasPendingChanges As Boolean

        ''' <summary>
        ''' Reports the stored flag only; nothing in this getter recomputes it from the per-object
        ''' dictionaries.
        ''' </summary>
        Public Overrides ReadOnly Property HasPendingChanges As Boolean
            Get
                Return _hasPendingChanges
            End Get
        End Property

        ''' <summary>
        ''' Three-way prompt shown before leaving with unsaved edits; its answer drives
        ''' _pendingChangesValidator.
        ''' </summary>
        Public Overrides Function NotifyPendingChanges() As IxbeDor.Services.IDialogService.DialogResult
            Return DialogService.ShowDialog("There are currently pending changes. Do you want to save them before leaving this area?", "Warning", IxbeDor.Services.IDialogService.DialogButtons.YesNoCancel)
        End Function

        ''' <summary>
        ''' Yes saves and No discards, and both return True so the caller may carry on. Cancel, or
        ''' any other result, returns False so the user stays put. The sender argument is ignored.
        ''' </summary>
        Private Function _pendingChangesValidator(ByVal sender As Object) As Boolean
            Select Case NotifyPendingChanges()
                Case IxbeDor.Services.IDialogService.DialogResult.Yes
                    ' Both commands are executed with Nothing as their parameter, so neither may
                    ' depend on one.
                    SaveChangesCommand.Execute(Nothing)
                    Return True
                Case IxbeDor.Services.IDialogService.DialogResult.No
                    CancelChangesCommand.Execute(Nothing)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public ReadOnly Property PendingChangesValidator As System.Func(Of Object, Boolean)
            Get
                ' A new Func is built on every read. Two reads give distinct delegate objects,
                ' which still compare equal because they share the same target and method.
                Return New System.Func(Of Object, Boolean)(AddressOf _pendingChangesValidator)
            End Get
        End Property

        Private _depotDependentFields As IList(Of IDictionary)
        ''' <summary>
        ''' Built once, on first read, by reflecting over this instance's private fields and keeping
        ''' those tagged ModelDepot.Dependent, such as _commentsStrings, _ipRanges and
        ''' _scanningPortsLists. The list holds the dictionary instances found at that moment, so a
        ''' field later given a new dictionary is not seen through it. Each tagged field must hold
        ''' an object implementing the non-generic IDictionary, or DirectCast throws. A field that
        ''' is still Nothing is added as Nothing.
        ''' </summary>
        Private ReadOnly Property DepotDependentFields As IList(Of IDictionary)
            Get
                If Me._depotDependentFields Is Nothing Then
                    Me._depotDependentFields = New List(Of IDictionary)
                    ' GetFields with Instance Or NonPublic returns the runtime type's own fields,
                    ' Private ones included, but not the private fields of base classes.
                    For Each tmpField In Me.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        If tmpField.GetCustomAttributes(GetType(ModelDepot.DependentAttribute), False).Count > 0 Then
                            Me._depotDependentFields.Add(DirectCast(tmpField.GetValue(Me), IDictionary))
                        End If
                    Next
                End If
                Return Me._depotDependentFields
            End Get
        End Property

        Private _apiClients As IEnumerable(Of IHttpClient)
        Public ReadOnly Property APIClients As IEnumerable(Of IHttpClient)
            Get
                If _apiClients Is Nothing Then
                    ' Lazily builds a one-element list holding the IHttpClient resolved from IoC
                    ' at first read. Later reads return that same list and the same client.
                    _apiClients = New List(Of IHttpClient) From {
                        IoC.Instance.GetInstance(Of IHttpClient)()
                    }
                End If
                Return _apiClients
            End Get
        End Property

#End Region

#Region " Page Properties "

        ''' <summary>
        ''' Setting Page always calls Load(False, False), even when the same page is assigned again,
        ''' because nothing compares the old and new values first.
        ''' </summary>
        Private Property Page As NetworkProbePage
            Get
                Return _page
            End Get
            Set(value As NetworkProbePage)
                _page = value
                Load(False, False)
            End Set
        End Property

        Private _page As NetworkProbePage

        Public Property IsSettingsSelected As Boolean
            Get
                Return _isSettingsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isSettingsSelected, value)
            End Set
        End Property

        Private _isSettingsSelected As Boolean

        Public Property IsOverviewSelected As Boolean
            Get
                Return _isOverviewSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isOverviewSelected, value)
            End Set
        End Property

        Private _isOverviewSelected As Boolean

        Public Property IsSettingsVisible As Boolean
            Get
                Return _isSettingsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isSettingsVisible, value)
            End Set
        End Property

        Private _isSettingsVisible As Boolean

        Public Property IsGenTwoSettingsVisible As Boolean
            Get
                Return _isGenTwoSettingsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isGenTwoSettingsVisible, value)
            End Set
        End Property

        Private _isGenTwoSettingsVisible As Boolean

        Public Property IsBrowserVisible As Boolean
            Get
                Return _isBrowserVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isBrowserVisible, value)
            End Set
        End Property

        Private _isBrowserVisible As Boolean

        <DataboundViewProperty()>
        Public Property SettingAddress As String
            Get
                Return _settingAddress
            End Get
            Set(value As String)
                ' Raises its notification directly rather than through SetProperty, so it fires
                ' even when the value is unchanged, and it does not mark the tile dirty.
                _settingAddress = value
                NotifyPropertyChanged("SettingAddress")
            End Set
        End Property

        <DataTileBackingField>
        Private _settingAddress As String

        Public Property IsNetworkMapSelected As Boolean
            Get
                Return _isNetworkMapSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isNetworkMapSelected, value)
            End Set
        End Property

        Private _isNetworkMapSelected As Boolean

        Public Property IsNetworkDevicesVisible As Boolean
            Get
                Return _isNetworkDevicesVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isNetworkDevicesVisible, value)
            End Set
        End Property

        Private _isNetworkDevicesVisible As Boolean

        Public Property IsSnmpVisible As Boolean
            Get
                Return _isSnmpVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isSnmpVisible, value)
            End Set
        End Property

        Private _isSnmpVisible As Boolean

        Public Property IsSyslogsVisible As Boolean
            Get
                Return _isSyslogsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isSyslogsVisible, value)
            End Set
        End Property

        Private _isSyslogsVisible As Boolean

        Public Property IsTftpVisible As Boolean
            Get
                Return _isTftpVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isTftpVisible, value)
            End Set
        End Property

        Private _isTftpVisible As Boolean

        Public Property IsProbeCommandsVisible As Boolean
            Get
                Return _isProbeCommandsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isProbeCommandsVisible, value)
            End Set
        End Property

        Private _isProbeCommandsVisible As Boolean

        Public Property IsProbeEventsVisible As Boolean
            Get
                Return _isProbeEventsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isProbeEventsVisible, value)
            End Set
        End Property

        Private _isProbeEventsVisible As Boolean

        Public Property IsEdfVisible As Boolean
            Get
                Return _isEdfVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isEdfVisible, value)
            End Set
        End Property

        Private _isEdfVisible As Boolean

        Public Property IsCommentsVisible As Boolean
            Get
                Return _isCommentsVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isCommentsVisible, value)
            End Set
        End Property

        Private _isCommentsVisible As Boolean

        ''' <summary>
        ''' Sub-tab flags within the network devices area: one for managed devices and one for found
        ''' devices.
        ''' </summary>
        Public Property IsNetworkDevices_NetworkDevicesSelected As Boolean
            Get
                Return _isNetworkDevices_NetworkDevicesSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isNetworkDevices_NetworkDevicesSelected, value)
            End Set
        End Property

        Private _isNetworkDevices_NetworkDevicesSelected As Boolean

        Public Property IsNetworkDevices_FoundDevicesSelected As Boolean
            Get
                Return _isNetworkDevices_FoundDevicesSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isNetworkDevices_FoundDevicesSelected, value)
            End Set
        End Property

        Private _isNetworkDevices_FoundDevicesSelected As Boolean

#End Region

#Region " Configuration Properties "

        ''' <summary>
        ''' A single value rather than a per-object dictionary, unlike most configuration values
        ''' below.
        ''' </summary>
        <DataboundViewProperty()>
        Public Property IsGenTwoProbe As Boolean
            Get
                Return _isGenTwoProbe
            End Get
            Set(value As Boolean)
                SetProperty(_isGenTwoProbe, value)
            End Set
        End Property

        <DataTileBackingField>
        Private _isGenTwoProbe As Boolean

        <DataboundViewProperty(GetType(ProbeConfig))>
        Public Property CommentsString As String
            Get
                ' An edit cached for the current ObjectId wins. Otherwise the depot's ProbeConfig
                ' comment is shown, and with neither, Nothing. Because the setter always stores an
                ' entry, assigning Nothing hides the depot comment rather than restoring it.
                If Me._commentsStrings.ContainsKey(Me.ObjectId) Then
                    Return Me._commentsStrings(Me.ObjectId)
                ElseIf Me.Depot.ProbeConfigs.ContainsKey(Me.ObjectId) Then
                    Return Me.Depot.ProbeConfigs(Me.ObjectId).Comment
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                ' Adds or replaces only the entry for the current ObjectId, then notifies and
                ' marks the tile dirty. Edits cached for other objects stay in the dictionary
                ' untouched.
                If Me._commentsStrings.ContainsKey(Me.ObjectId) Then
                    Me._commentsStrings(Me.ObjectId) = value
                Else
                    Me._commentsStrings.Add(Me.ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("CommentsString")
            End Set
        End Property

        ''' <summary>
        ''' Keyed by ObjectId and tagged Dependent, so it is one of the dictionaries
        ''' DepotDependentFields collects.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _commentsStrings As IDictionary(Of Integer, String)

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property LocalAddress As String
            Get
                ' Read-only and taken straight from the depot's Computer for the current ObjectId;
                ' with no such computer it yields Nothing. MACAddress below uses the same lookup.
                Dim result As Computer = Nothing
                If Me.Depot.Computers.TryGetValue(Me.ObjectId, result) Then
                    Return result.LocalAddress
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty(GetType(Computer))>
        Public ReadOnly Property MACAddress As String
            Get
                Dim result As Computer = Nothing
                If Me.Depot.Computers.TryGetValue(Me.ObjectId, result) Then
                    Return result.MAC
                Else
                    Return Nothing
                End If
            End Get
        End Property

        <DataboundViewProperty()>
        Public Property DefaultGateway As String
            Get
                ' Unlike CommentsString there is no depot fallback, so the gateway is Nothing
                ' until something stores it for the current ObjectId. NetMask works the same way.
                If Me._defaultGateway.ContainsKey(Me.ObjectId) Then
                    Return Me._defaultGateway(Me.ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If Me._defaultGateway.ContainsKey(Me.ObjectId) Then
                    Me._defaultGateway(Me.ObjectId) = value
                Else
                    Me._defaultGateway.Add(Me.ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("DefaultGateway")
            End Set
        End Property

        ''' <summary>
        ''' Not tagged Dependent, so DepotDependentFields skips it; the same holds for _netMasks.
        ''' </summary>
        <DataTileBackingField>
        Private _defaultGateway As IDictionary(Of Integer, String)

        <DataboundViewProperty()>
        Public Property NetMask As String
            Get
                If Me._netMasks.ContainsKey(Me.ObjectId) Then
                    Return Me._netMasks(Me.ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If Me._netMasks.ContainsKey(Me.ObjectId) Then
                    Me._netMasks(Me.ObjectId) = value
                Else
                    Me._netMasks.Add(Me.ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("NetMask")
            End Set
        End Property

        <DataTileBackingField>
        Private _netMasks As IDictionary(Of Integer, String)

        <DataboundViewProperty(GetType(ProbeConfig))>
        Public Property IpRanges As ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress))
            Get
                ' The first read for an ObjectId creates and caches the collection. When the depot
                ' has a config, GetIpRanges converts its Subnets; otherwise the collection starts
                ' empty. This lazy fill does not call NotifyAndMarkDirty, so a first read never
                ' marks the tile dirty.
                If Me._ipRanges.ContainsKey(Me.ObjectId) Then
                    Return Me._ipRanges(Me.ObjectId)
                Else
                    If Me.Depot.ProbeConfigs.ContainsKey(Me.ObjectId) Then
                        Me._ipRanges.Add(Me.ObjectId, Me.GetIpRanges(Me.Depot.ProbeConfigs(Me.ObjectId).Subnets))
                    Else
                        Me._ipRanges.Add(Me.ObjectId, New ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress)))
                    End If
                    ' Later reads return this same instance. Items added to or removed from it in
                    ' place change the cached value without passing through the setter.
                    Return Me._ipRanges(Me.ObjectId)
                End If
            End Get
            Set(value As ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress)))
                ' Replaces the whole collection for the current ObjectId and marks the tile dirty.
                ' Edits made in place to a collection already returned never reach this path.
                If Me._ipRanges.ContainsKey(Me.ObjectId) Then
                    Me._ipRanges(Me.ObjectId) = value
                Else
                    Me._ipRanges.Add(Me.ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("IpRanges")
            End Set
        End Property

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _ipRanges As IDictionary(Of Integer, ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress)))

        <DataboundViewProperty(GetType(ProbeConfig))>
        Public Property ScanningPorts As ObservableCollection(Of Integer)
            Get
                ' Same lazy pattern as IpRanges: the first read converts the ProbeConfig's IpPorts
                ' through GetScanningPorts, or caches an empty collection when no config exists.
                If Me._scanningPortsLists.ContainsKey(Me.ObjectId) Then
                    Return Me._scanningPortsLists(Me.ObjectId)
                Else
                    If Me.Depot.ProbeConfigs.ContainsKey(Me.ObjectId) Then
                        Me._scanningPortsLists.Add(Me.ObjectId, Me.GetScanningPorts(Me.Depot.ProbeConfigs(Me.ObjectId).IpPorts))
                    Else
                        Me._scanningPortsLists.Add(Me.ObjectId, New ObservableCollection(Of Integer))
                    End If
                    Return Me._scanningPortsLists(Me.ObjectId)
                End If
            End Get
            Set(value As ObservableCollection(Of Integer))
                If Me._scanningPortsLists.ContainsKey(Me.ObjectId) Then
                    Me._scanningPortsLists(Me.ObjectId) = value
                Else
                    Me._scanningPortsLists.Add(Me.ObjectId, value)
                End If
                Me.NotifyAndMarkDirty("ScanningPorts")
            End Set
        End Property

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _scanningPortsLists As IDictionary(Of Integer, ObservableCollection(Of Integer))

        Public ReadOnly Property ScanFrequencies As ObservableCollection(Of ScanFrequencyViewModel)
            Get
                ' Built once with localized labels. Value is in minutes: 12 hours gives 12 × 60 =
                ' 720 and 1 day gives 24 × 60 = 1440, while -1 marks the only-on-command choice.
                ' Labels are resolved at first read, so a later language change does not refresh
                ' them.
                If Me._scanFrequencies Is Nothing Then
                    Me._scanFrequencies =
                        New ObservableCollection(Of ScanFrequencyViewModel)({
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = Localization.LocalizationService.Instance.GetString("NetworkTile", "OnlyOnCommand", True),
                                                                                    .Value = -1
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "1 " & Localization.LocalizationService.Instance.GetString("Global", "DayOption", True),
                                                                                    .Value = 1440
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "12 " & Localization.LocalizationService.Instance.GetString("Global", "HourOption", True),
                                                                                    .Value = 720
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "6 " & Localization.LocalizationService.Instance.GetString("Global", "HourOption", True),
                                                                                    .Value = 360
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "4 " & Localization.LocalizationService.Instance.GetString("Global", "HourOption", True),
                                                                                    .Value = 240
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "1 " & Localization.LocalizationService.Instance.GetString("Global", "HourOption", True),
                                                                                    .Value = 60
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "30 " & Localization.LocalizationService.Instance.GetString("Global", "MinuteOption", True),
                                                                                    .Value = 30
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "15 " & Localization.LocalizationService.Instance.GetString("Global", "MinuteOption", True),
                                                                                    .Value = 15
                                                                                },
                                                                                New ScanFrequencyViewModel() With {
                                                                                    .Name = "5 " & Localization.LocalizationService.Instance.GetString("Global", "MinuteOption", True),
                                                                                    .Value = 5
                                                                                }
                                                                            })
                End If
                Return Me._scanFrequencies
            End Get
        End Property

        Private _scanFrequencies As ObservableCollection(Of ScanFrequencyViewModel)

        ''' <summary>
        ''' Holds the chosen ScanFrequencyViewModel per object, not a raw minute value.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _selectedFrequencies As IDictionary(Of Integer, ScanFrequencyViewModel)

        ''' <summary>
        ''' Numeric settings such as timeouts and port numbers are kept as Decimal per ObjectId, so
        ''' any conversion to integer types happens outside these dictionaries.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _pingTimeouts As IDictionary(Of Integer, Decimal)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _portScanTimeouts As IDictionary(Of Integer, Decimal)

        ''' <summary>
        ''' Per-object on/off flags. Each object's entry is independent, so a missing key means no
        ''' value has been cached for that object yet.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _collectionEnabledStates As IDictionary(Of Integer, Boolean)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _scanWindowEnabledStates As IDictionary(Of Integer, Boolean)

        ''' <summary>
        ''' Start and end of the scan window are separate DateTime values per object, alongside the
        ''' flag in _scanWindowEnabledStates.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _scanWindowStartTimes As IDictionary(Of Integer, DateTime)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _scanWindowEndTimes As IDictionary(Of Integer, DateTime)

        ''' <summary>
        ''' Two password collections per object. _passwords is not tagged Dependent while
        ''' _passwordsToAttempt is, so only the latter appears in DepotDependentFields.
        ''' </summary>
        <DataTileBackingField>
        Private _passwords As IDictionary(Of Integer, ObservableCollection(Of PasswordViewModel))

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _passwordsToAttempt As IDictionary(Of Integer, ObservableCollection(Of PasswordViewModel))

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _autoNetworkInstallationStates As IDictionary(Of Integer, Boolean)

        ''' <summary>
        ''' The SNMP community strings and SNMPv3 credentials below are plain per-object strings,
        ''' each in its own Dependent dictionary.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _communityGetStrings As IDictionary(Of Integer, String)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _communitySetStrings As IDictionary(Of Integer, String)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _snmpTrapPorts As IDictionary(Of Integer, Decimal)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _snmpTimeouts As IDictionary(Of Integer, Decimal)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _snmpV3Usernames As IDictionary(Of Integer, String)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _snmpV3AuthPasswords As IDictionary(Of Integer, String)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _snmpV3EncPasswords As IDictionary(Of Integer, String)

        ''' <summary>
        ''' The SNMPv3 method lists are single collections shared by every object shown. The method
        ''' chosen for each object lives in _selectedAuthMethods and _selectedEncMethods.
        ''' </summary>
        Private _snmpV3AuthMethods As ObservableCollection(Of SnmpV3AuthType)

        Private _snmpV3EncMethods As ObservableCollection(Of SnmpV3EncryptionType)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _selectedAuthMethods As IDictionary(Of Integer, SnmpV3AuthType)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _selectedEncMethods As IDictionary(Of Integer, SnmpV3EncryptionType)

        ''' <summary>
        ''' TFTP and syslog listener settings follow the same pattern: a Decimal port and a string
        ''' IP filter per object, plus an upload flag for TFTP.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _tftpListeningPorts As IDictionary(Of Integer, Decimal)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _tftpIpFilters As IDictionary(Of Integer, String)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _tftpAllowUploadStates As IDictionary(Of Integer, Boolean)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _syslogListeningPorts As IDictionary(Of Integer, Decimal)

        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _syslogIpFilters As IDictionary(Of Integer, String)

        ''' <summary>
        ''' The device, trap, syslog, command, event and extra-field collections per ObjectId are
        ''' not tagged Dependent, so DepotDependentFields never returns them.
        ''' </summary>
        <DataTileBackingField>
        Private _networkDevices As IDictionary(Of Integer, ObservableCollection(Of NetworkDeviceViewModel))

        <DataTileBackingField>
        Private _foundDevices As IDictionary(Of Integer, ObservableCollection(Of FoundDeviceViewModel))

        <DataTileBackingField>
        Private _snmpTrapAcceptanceCriterias As IDictionary(Of Integer, ObservableCollection(Of SnmpTrapAcceptanceCriteriaViewModel))

        <DataTileBackingField>
        Private _receivedSnmpTraps As IDictionary(Of Integer, ObservableCollection(Of ReceivedSnmpTrap))

        <DataTileBackingField>
        Private _syslogMonitors As IDictionary(Of Integer, ObservableCollection(Of SyslogMonitorViewModel))

        <DataTileBackingField>
        Private _receivedSyslogs As IDictionary(Of Integer, ObservableCollection(Of ReceivedSyslogViewModel))

        ''' <summary>
        ''' _probeFiles is per object and Dependent, whereas _elnoLinFiles below is a single
        ''' collection not keyed by object.
        ''' </summary>
        <DataTileBackingField>
        <ModelDepot.Dependent>
        Private _probeFiles As IDictionary(Of Integer, ObservableCollection(Of ElnoLinFileTargetObject))

        Private _elnoLinFiles As ObservableCollection(Of ElnoLinFileTargetObject)

        <DataTileBackingField>
        Private _probeCommands As IDictionary(Of Integer, ObservableCollection(Of ProbeCommandViewModel))

        <DataTileBackingField>
        Private _probeEvents As IDictionary(Of Integer, ObservableCollection(Of ProbeEventViewModel))

        <DataTileBackingField>
        Private _extraDataFields As IDictionary(Of Integer, ObservableCollection(Of ExtraFieldViewModel))

        ''' <summary>
        ''' For each object, the list of extra-field section names and the currently chosen section,
        ''' kept as a string.
        ''' </summary>
        <DataTileBackingField>
        Private _edfSections As IDictionary(Of Integer, ObservableCollection(Of String))

        <DataTileBackingField>
        Private _currentSections As IDictionary(Of Integer, String)

#End Region

    End Class
End Namespace
