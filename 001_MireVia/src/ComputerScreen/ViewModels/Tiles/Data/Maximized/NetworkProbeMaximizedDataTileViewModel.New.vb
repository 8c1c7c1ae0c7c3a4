Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.MessagingService.InternalCommands.RemoteCommand

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class NetworkProbeMaximizedDataTileViewModel

        ''' <summary>
        ''' Makes the per-probe caches (keyed by computer ID), the command of each action of the
        ''' tile, the SNMP v3 method lists, and listens for remote commands of the probe.
        ''' </summary>
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            _disabledFeatures = New Dictionary(Of Integer, Integer)
            _commentsStrings = New Dictionary(Of Integer, String)
            _defaultGateway = New Dictionary(Of Integer, String)
            _netMasks = New Dictionary(Of Integer, String)
            _ipRanges = New Dictionary(Of Integer, ObservableCollection(Of IEnumerable(Of MireVia.Classes.IpAddress)))
            _scanningPortsLists = New Dictionary(Of Integer, ObservableCollection(Of Integer))
            _selectedFrequencies = New Dictionary(Of Integer, ScanFrequencyViewModel)
            _pingTimeouts = New Dictionary(Of Integer, Decimal)
            _portScanTimeouts = New Dictionary(Of Integer, Decimal)
            _collectionEnabledStates = New Dictionary(Of Integer, Boolean)
            _scanWindowEnabledStates = New Dictionary(Of Integer, Boolean)
            _scanWindowStartTimes = New Dictionary(Of Integer, Date)
            _scanWindowEndTimes = New Dictionary(Of Integer, Date)
            _passwords = New Dictionary(Of Integer, ObservableCollection(Of PasswordViewModel))
            _passwordsToAttempt = New Dictionary(Of Integer, ObservableCollection(Of PasswordViewModel))
            _autoNetworkInstallationStates = New Dictionary(Of Integer, Boolean)
            _communityGetStrings = New Dictionary(Of Integer, String)
            _communitySetStrings = New Dictionary(Of Integer, String)
            _snmpTrapPorts = New Dictionary(Of Integer, Decimal)
            _snmpTimeouts = New Dictionary(Of Integer, Decimal)
            _snmpV3Usernames = New Dictionary(Of Integer, String)
            _snmpV3AuthPasswords = New Dictionary(Of Integer, String)
            _snmpV3EncPasswords = New Dictionary(Of Integer, String)
            _selectedAuthMethods = New Dictionary(Of Integer, SnmpV3AuthType)
            _selectedEncMethods = New Dictionary(Of Integer, SnmpV3EncryptionType)
            _tftpListeningPorts = New Dictionary(Of Integer, Decimal)
            _tftpIpFilters = New Dictionary(Of Integer, String)
            _tftpAllowUploadStates = New Dictionary(Of Integer, Boolean)
            _syslogListeningPorts = New Dictionary(Of Integer, Decimal)
            _syslogIpFilters = New Dictionary(Of Integer, String)
            _networkDevices = New Dictionary(Of Integer, ObservableCollection(Of NetworkDeviceViewModel))
            _foundDevices = New Dictionary(Of Integer, ObservableCollection(Of FoundDeviceViewModel))
            _snmpTrapAcceptanceCriterias = New Dictionary(Of Integer, ObservableCollection(Of SnmpTrapAcceptanceCriteriaViewModel))
            _receivedSnmpTraps = New Dictionary(Of Integer, ObservableCollection(Of ReceivedSnmpTrap))
            _syslogMonitors = New Dictionary(Of Integer, ObservableCollection(Of SyslogMonitorViewModel))
            _receivedSyslogs = New Dictionary(Of Integer, ObservableCollection(Of ReceivedSyslogViewModel))
            _probeFiles = New Dictionary(Of Integer, ObservableCollection(Of ElnoLinFileTargetObject))
            _probeCommands = New Dictionary(Of Integer, ObservableCollection(Of ProbeCommandViewModel))
            _probeEvents = New Dictionary(Of Integer, ObservableCollection(Of ProbeEventViewModel))
            _extraDataFields = New Dictionary(Of Integer, ObservableCollection(Of ExtraFieldViewModel))
            _edfSections = New Dictionary(Of Integer, ObservableCollection(Of String))
            _currentSections = New Dictionary(Of Integer, String)
            _selectedObjects = New ObservableCollection(Of Object)
            _snmpV3AuthMethods = New ObservableCollection(Of SnmpV3AuthType)([Enum].GetValues(GetType(SnmpV3AuthType)).Cast(Of SnmpV3AuthType)())
            _snmpV3EncMethods = New ObservableCollection(Of SnmpV3EncryptionType)([Enum].GetValues(GetType(SnmpV3EncryptionType)).Cast(Of SnmpV3EncryptionType)())

            ' Toolbar and pages
            RefreshCommand = New RelayCommand(AddressOf RefreshAction)
            EnableNewProbeCommand = New RelayCommand(AddressOf EnableNewProbe)
            ShowNetworkMapCommand = New RelayCommand(AddressOf ShowNetworkMap)
            ChangeToSettingsCommand = New RelayCommand(AddressOf ChangeToSettingsAction)
            ChangeToOverviewCommand = New RelayCommand(AddressOf ChangeToOverviewAction)
            ChangeToNetworkDevicesCommand = New RelayCommand(AddressOf ChangeToNetworkDevicesAction)
            ChangeToSnmpCommand = New RelayCommand(AddressOf ChangeToSnmpAction)
            ChangeToSyslogsCommand = New RelayCommand(AddressOf ChangeToSyslogsAction)
            ChangeToTftpCommand = New RelayCommand(AddressOf ChangeToTftpAction)
            ChangeToProbeCommandsCommand = New RelayCommand(AddressOf ChangeToProbeCommandsAction)
            ChangeToProbeEventsCommand = New RelayCommand(AddressOf ChangeToProbeEventsAction)
            ChangeToEdfCommand = New RelayCommand(AddressOf ChangetoEdfAction)
            ChangeToCommentsCommand = New RelayCommand(AddressOf ChangeToCommentsAction)
            ChangeSectionCommand = New RelayCommand(AddressOf ChangeSectionAction)
            ' Settings
            _saveCommand = New RelayCommand(AddressOf SaveAction)
            _cancelCommand = New RelayCommand(AddressOf CancelAction)
            MarkDirtyCommand = New RelayCommand(AddressOf MarkDirtyAction)
            AddIpRangeCommand = New RelayCommand(AddressOf AddIpRangeAction)
            EditIpRangeCommand = New RelayCommand(AddressOf EditIpRangeAction)
            DeleteIpRangeCommand = New RelayCommand(AddressOf DeleteIpRangeAction)
            UndoEdfCommand = New RelayCommand(AddressOf UndoEdfAction)
            ResetEdfCommand = New RelayCommand(AddressOf ResetEdfAction)
            _addPortCommand = New RelayCommand(AddressOf AddPortAction)
            _deletePortCommand = New RelayCommand(AddressOf DeletePortAction)
            _addPasswordCommand = New RelayCommand(AddressOf AddPasswordAction)
            _deletePasswordCommand = New RelayCommand(AddressOf DeletePasswordAction)
            _movePasswordUpCommand = New RelayCommand(AddressOf MovePasswordUpAction)
            _movePasswordDownCommand = New RelayCommand(AddressOf MovePasswordDownAction)
            _showAdvancedSettingsCommand = New RelayCommand(AddressOf ShowAdvancedSettingsAction)
            ' Probe commands
            _rescanNetworkCommand = New RelayCommand(AddressOf RescanNetworkAction)
            _redetectDevicesCommand = New RelayCommand(AddressOf RedetectDevicesAction)
            _reattemptCommand = New RelayCommand(AddressOf ReattemptAction)
            _deleteProbeCommandCommand = New RelayCommand(AddressOf DeleteProbeCommandAction)
            ' SNMP and syslog
            _deleteReceivedTrapCommand = New RelayCommand(AddressOf DeleteReceivedTrapAction)
            _addSnmpTrapAcceptanceCriteriaCommand = New RelayCommand(AddressOf AddSnmpTrapAcceptanceCriteriaAction)
            _editSnmpTrapAcceptanceCriteriaCommand = New RelayCommand(AddressOf EditSnmpTrapAcceptanceCriteriaAction)
            _deleteSnmpTrapAcceptanceCriteriaCommand = New RelayCommand(AddressOf DeleteSnmpTrapAcceptanceCriteriaAction)
            _addSyslogMonitorCommand = New RelayCommand(AddressOf AddSyslogMonitorAction)
            _editSyslogMonitorCommand = New RelayCommand(AddressOf EditSyslogMonitorAction)
            _deleteSyslogMonitorCommand = New RelayCommand(AddressOf DeleteSyslogMonitorAction)
            ' TFTP files
            _sendFileFromRemoteToElnoLinCommand = New RelayCommand(AddressOf SendFileFromRemoteToElnoLinAction)
            _sendFileFromElnoLinToRemoteCommand = New RelayCommand(AddressOf SendFileFromElnoLinToRemoteAction)
            _deleteRemoteFileCommand = New RelayCommand(AddressOf DeleteRemoteFileAction)
            ' Network devices grid
            _rowDoubleClickCommand = New RelayCommand(AddressOf RowDoubleClickAction)
            _selectionChangedCommand = New RelayCommand(AddressOf SelectionChangedAction)
            _ignoreNetworkDeviceCommand = New RelayCommand(AddressOf IgnoreNetworkDeviceAction, AddressOf CanIgnoreDevice)
            _deleteNetworkDeviceCommand = New RelayCommand(AddressOf DeleteNetworkDeviceAction, AddressOf CanDeleteDevice)
            _addNewDeviceMonitorCommand = New RelayCommand(AddressOf AddNewDeviceMonitorAction, AddressOf CanAddNewDeviceMonitor)
            _deleteFoundDeviceCommand = New RelayCommand(AddressOf DeleteFoundDeviceAction)
            _addFoundDeviceManuallyCommand = New RelayCommand(AddressOf AddFoundDeviceManuallyAction)

            MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf HandleRemoteCommandModifiedMessage)
        End Sub

    End Class
End Namespace
