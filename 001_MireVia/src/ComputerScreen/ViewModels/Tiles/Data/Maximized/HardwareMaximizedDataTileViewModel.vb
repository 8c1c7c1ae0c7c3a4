' Holds the maximized hardware tile for one computer at a time, identified by ObjectId.
' SetProperties fetches chassis/BIOS/OS facts, processors, memory, drivers, printers, sensors,
' slots, UPS data, monitors, adapters, drives and the last inventory date in parallel, and stores
' each result in a dictionary keyed by computer id. The bound properties then read the entry for
' the current ObjectId. ChangePage switches the visible section and its documentation link, and
' the commands turn the grid's selected items into messages published on MessagingService.
' _loadLock serializes loads, _hardDrivesSet lets the storage command wait for a load, and
' ReceivedModifiedCommand reloads when a relevant remote command completes.
Imports System.Threading
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Controls.SearchMenu.Classes
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.Localization
Imports MireVia.MessagingService.RemoteCommands

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    ''' <summary>
    ''' Every per-section cache below is keyed by ObjectId, the computer currently shown. Switching
    ''' to another computer leaves the earlier entries in place, so returning to that computer finds
    ''' them already loaded unless fresh data is requested.
    ''' </summary>
    Public Class HardwareMaximizedDataTileViewModel
        Inherits BaseClasses.ComputerScreenMaximizedDataTileViewModelBase

#Region " Tile Specific Properties "

#Region "Properties - Private Members"

        ''' <summary>
        ''' Current section. ReceivedModifiedCommand switches on it to decide which completed remote
        ''' command triggers a reload. Its default, ChassisAndBios, matches _isChassisAndBiosVisible
        ''' starting True, so the flags and the page agree before ChangePage is ever called.
        ''' </summary>
        Private Page As HardwarePage = HardwarePage.ChassisAndBios

        ''' <summary>
        ''' Both {0} placeholders receive ObjectId. The first SELECT lists local drives; the LEFT
        ''' JOIN with IFNULL gives 0 fragmentation when no defragmentation row exists. The second
        ''' SELECT appends network drives with Size, Free, Missing, SSD and INTERNAL forced to 0 and
        ''' FileSystem set to the marker 'NetFS', which the SSD and internal commands test. UNION
        ''' needs both halves to have the same 12 columns in the same order, removes duplicate rows,
        ''' and the final ORDER BY Letter sorts the combined list.
        ''' </summary>
        Const _drivesFormat As String = "SELECT drives.DriveID,Letter,Size,Free,FileSystem,Model,Missing,Last_Date, IFNULL(defragmentation.TotalFrag,0) AS TotalFrag,VolumeName,SSD,INTERNAL FROM drives LEFT JOIN defragmentation ON drives.driveid=defragmentation.driveid WHERE drives.ComputerID = {0} " &
            "UNION SELECT DriveID,Letter,0 AS Size,0 AS Free,'NetFS' AS FileSystem,Model,0 AS Missing, NULL,0 AS TotalFrag,'' AS VolumeName, 0, 0 FROM networkdrives WHERE ComputerID = {0} ORDER BY Letter ASC;"

        ''' <summary>
        ''' A count of one lets only one SetProperties run at a time. The second caller waits
        ''' asynchronously until the first releases the semaphore in its Finally block.
        ''' </summary>
        Private ReadOnly _loadLock As New SemaphoreSlim(1)

        ''' <summary>
        ''' Filter criteria for the section grids. They are kept here so a filter survives while the
        ''' user moves between sections; nothing in this class reads them.
        ''' </summary>
        Private _chassisAndBiosFilter As DevExpress.Data.Filtering.BinaryOperator
        Private _deviceDriversFilter As DevExpress.Data.Filtering.BinaryOperator
        Private _printersFilter As DevExpress.Data.Filtering.BinaryOperator
        Private _sensorsFilter As DevExpress.Data.Filtering.BinaryOperator
        Private _systemSlotsFilter As DevExpress.Data.Filtering.BinaryOperator

        ''' <summary>
        ''' One flag per HardwarePage value. ChangePage recomputes all nine from a single comparison
        ''' each, so only the flag for the current page is True.
        ''' </summary>
        Private _isChassisAndBiosVisible As Boolean = True
        Private _isCpuAndMemoryVisible As Boolean
        Private _isDeviceDriversVisible As Boolean
        Private _isHardDrivesVisible As Boolean
        Private _isPrintersVisible As Boolean
        Private _isSensorsVisible As Boolean
        Private _isSystemSlotsVisible As Boolean
        Private _isUpsBatteriesVisible As Boolean
        Private _isVideoVisible As Boolean

        ''' <summary>
        ''' These are readonly single instances, so a binding keeps pointing at the same collection
        ''' object. ChangeToHardDrivesAction only changes the contents of SelectedHardDrives.
        ''' </summary>
        Private ReadOnly _selectedHardDrives As New ObjectModel.ObservableCollection(Of HardDriveViewModel)()
        Private ReadOnly _selectedSystemSlots As New ObjectModel.ObservableCollection(Of SystemSlotViewModel)()

#Region "Tile Specific Properties"

        ''' <summary>
        ''' The presence of a key means the section has been loaded for that computer. SetProperties
        ''' refetches a section only when its key is absent or new data is requested. A computer
        ''' with no chassis rows still gets a key that holds an empty collection.
        ''' </summary>
        <DataTileBackingField>
        Private _chassisBiosStats As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of ChassisBiosStatViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of ChassisBiosStatViewModel))

        <DataTileBackingField>
        Private _processors As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of ProcessorViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of ProcessorViewModel))

        <DataTileBackingField>
        Private _memorySlots As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of MemorySlotViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of MemorySlotViewModel))

        <DataTileBackingField>
        Private _deviceDrivers As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of DeviceDriverViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of DeviceDriverViewModel))

        <DataTileBackingField>
        Private _printers As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of PrinterViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of PrinterViewModel))

        <DataTileBackingField>
        Private _sensors As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of SensorViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of SensorViewModel))

        <DataTileBackingField>
        Private _systemSlots As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of SystemSlotViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of SystemSlotViewModel))

        <DataTileBackingField>
        Private _upsBatteries As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of UpsBatteryViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of UpsBatteryViewModel))

        <DataTileBackingField>
        Private _displayMonitors As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of DisplayMonitorViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of DisplayMonitorViewModel))

        <DataTileBackingField>
        Private _displayAdapters As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of DisplayAdapterViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of DisplayAdapterViewModel))

        <DataTileBackingField>
        Private _hardDrives As IDictionary(Of Integer, ObjectModel.ObservableCollection(Of HardDriveViewModel)) = _
            New Dictionary(Of Integer, ObjectModel.ObservableCollection(Of HardDriveViewModel))

        ''' <summary>
        ''' The value stays Nothing when no inventory run is known. InventoryDate turns Nothing and
        ''' Date.MinValue into "--".
        ''' </summary>
        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, Date?) = New Dictionary(Of Integer, Date?)

#End Region

#End Region

#Region "Properties - Exposed"

        ''' <summary>
        ''' Each filter setter goes through SetProperty, which stores the value and raises the
        ''' change notification the grid binding needs.
        ''' </summary>
        Public Property ChassisAndBiosFilter As DevExpress.Data.Filtering.BinaryOperator
            Get
                Return Me._chassisAndBiosFilter
            End Get
            Set(value As DevExpress.Data.Filtering.BinaryOperator)
                SetProperty(Me._chassisAndBiosFilter, value)
            End Set
        End Property

        Public Property DeviceDriversFilter As DevExpress.Data.Filtering.BinaryOperator
            Get
                Return Me._deviceDriversFilter
            End Get
            Set(value As DevExpress.Data.Filtering.BinaryOperator)
                SetProperty(Me._deviceDriversFilter, value)
            End Set
        End Property

        Public Property PrintersFilter As DevExpress.Data.Filtering.BinaryOperator
            Get
                Return Me._printersFilter
            End Get
            Set(value As DevExpress.Data.Filtering.BinaryOperator)
                SetProperty(Me._printersFilter, value)
            End Set
        End Property

        Public Property SensorsFilter As DevExpress.Data.Filtering.BinaryOperator
            Get
                Return Me._sensorsFilter
            End Get
            Set(value As DevExpress.Data.Filtering.BinaryOperator)
                SetProperty(Me._sensorsFilter, value)
            End Set
        End Property

        Public Property SystemSlotsFilter As DevExpress.Data.Filtering.BinaryOperator
            Get
                Return Me._systemSlotsFilter
            End Get
            Set(value As DevExpress.Data.Filtering.BinaryOperator)
                SetProperty(Me._systemSlotsFilter, value)
            End Set
        End Property

        ''' <summary>
        ''' The visibility flags are set by ChangePage, but the setters are public, so a view may
        ''' also set them directly.
        ''' </summary>
        Public Property IsChassisAndBiosVisible As Boolean
            Get
                Return Me._isChassisAndBiosVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isChassisAndBiosVisible, value)
            End Set
        End Property

        Public Property IsCpuAndMemoryVisible As Boolean
            Get
                Return Me._isCpuAndMemoryVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isCpuAndMemoryVisible, value)
            End Set
        End Property

        Public Property IsDeviceDriversVisible As Boolean
            Get
                Return Me._isDeviceDriversVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isDeviceDriversVisible, value)
            End Set
        End Property

        Public Property IsHardDrivesVisible As Boolean
            Get
                Return Me._isHardDrivesVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isHardDrivesVisible, value)
            End Set
        End Property

        ''' <summary>
        ''' Each of the four printer permission getters includes IsPrintersVisible. They have no
        ''' notification of their own.
        ''' </summary>
        Public Property IsPrintersVisible As Boolean
            Get
                Return Me._isPrintersVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isPrintersVisible, value)
                ' Without these four notifications the printer command buttons would keep the
                ' enabled state they had before the page changed.
                NotifyPropertyChanged("CanCancelAllJobsPermission")
                NotifyPropertyChanged("CanResumeJobPermission")
                NotifyPropertyChanged("CanSetDefaultPermission")
                NotifyPropertyChanged("CanPrintTestPermission")
            End Set
        End Property

        Public Property IsSensorsVisible As Boolean
            Get
                Return Me._isSensorsVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isSensorsVisible, value)
            End Set
        End Property

        Public Property IsSystemSlotsVisible As Boolean
            Get
                Return Me._isSystemSlotsVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isSystemSlotsVisible, value)
            End Set
        End Property

        Public Property IsUpsBatteriesVisible As Boolean
            Get
                Return Me._isUpsBatteriesVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isUpsBatteriesVisible, value)
            End Set
        End Property

        Public Property IsVideoVisible As Boolean
            Get
                Return Me._isVideoVisible
            End Get
            Set(value As Boolean)
                SetProperty(Me._isVideoVisible, value)
            End Set
        End Property

        ''' <summary>
        ''' Selection shared with the drives grid. ChangeToHardDrivesAction clears it and adds a
        ''' drive to jump to a specific drive.
        ''' </summary>
        Public ReadOnly Property SelectedHardDrives As ObjectModel.ObservableCollection(Of HardDriveViewModel)
            Get
                Return Me._selectedHardDrives
            End Get
        End Property

        Public ReadOnly Property SelectedSystemSlots As ObjectModel.ObservableCollection(Of SystemSlotViewModel)
            Get
                Return Me._selectedSystemSlots
            End Get
        End Property

#Region "Tile Specific Properties"

        ''' <summary>
        ''' Returns Nothing until the load for the current ObjectId has stored an entry. The other
        ''' section properties below follow the same lookup, so a binding sees data only after
        ''' SetProperties finishes and raises its view notifications.
        ''' </summary>
        <DataboundViewProperty>
        Public ReadOnly Property ChassisAndBiosStats As ObjectModel.ObservableCollection(Of ChassisBiosStatViewModel)
            Get
                If Me._chassisBiosStats.ContainsKey(ObjectId) Then
                    Return Me._chassisBiosStats(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property Processors As ObjectModel.ObservableCollection(Of ProcessorViewModel)
            Get
                If Me._processors.ContainsKey(ObjectId) Then
                    Return Me._processors(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property MemorySlots As ObjectModel.ObservableCollection(Of MemorySlotViewModel)
            Get
                If Me._memorySlots.ContainsKey(ObjectId) Then
                    Return Me._memorySlots(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property DeviceDrivers As ObjectModel.ObservableCollection(Of DeviceDriverViewModel)
            Get
                If Me._deviceDrivers.ContainsKey(ObjectId) Then
                    Return Me._deviceDrivers(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property Printers As ObjectModel.ObservableCollection(Of PrinterViewModel)
            Get
                If Me._printers.ContainsKey(ObjectId) Then
                    Return Me._printers(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property Sensors As ObjectModel.ObservableCollection(Of SensorViewModel)
            Get
                If Me._sensors.ContainsKey(ObjectId) Then
                    Return Me._sensors(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property SystemSlots As ObjectModel.ObservableCollection(Of SystemSlotViewModel)
            Get
                If Me._systemSlots.ContainsKey(ObjectId) Then
                    Return Me._systemSlots(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property UpsBatteries As ObjectModel.ObservableCollection(Of UpsBatteryViewModel)
            Get
                If Me._upsBatteries.ContainsKey(ObjectId) Then
                    Return Me._upsBatteries(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property DisplayMonitors As ObjectModel.ObservableCollection(Of DisplayMonitorViewModel)
            Get
                If Me._displayMonitors.ContainsKey(ObjectId) Then
                    Return Me._displayMonitors(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property DisplayAdapters As ObjectModel.ObservableCollection(Of DisplayAdapterViewModel)
            Get
                If Me._displayAdapters.ContainsKey(ObjectId) Then
                    Return Me._displayAdapters(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Besides feeding the grid, this is the readiness test ChangeToHardDrivesAction uses.
        ''' Nothing means drives have not yet been loaded for this computer.
        ''' </summary>
        <DataboundViewProperty>
        Public ReadOnly Property HardDrives As ObjectModel.ObservableCollection(Of HardDriveViewModel)
            Get
                If Me._hardDrives.ContainsKey(ObjectId) Then
                    Return Me._hardDrives(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Produces "--" in three cases: no entry for the current computer, an entry with no value,
        ''' or Date.MinValue. Otherwise it passes LTNow and the stored time to
        ''' TimeDifferenceInMinsHoursDays and returns that method's text unchanged.
        ''' </summary>
        <DataboundViewProperty>
        Public ReadOnly Property InventoryDate As String
            Get
                If Me._inventoryDates.ContainsKey(ObjectId) Then
                    Dim lastUpdate = Me._inventoryDates(ObjectId)

                    If Not lastUpdate.HasValue OrElse lastUpdate.Value = Date.MinValue Then
                        Return "--"
                    Else
                        Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow, lastUpdate.Value)
                    End If
                End If

                Return "--"
            End Get
        End Property

#End Region

#Region "Commands - General"

        ''' <summary>
        ''' Each page-switch command is built without a predicate and only calls ChangePage with a
        ''' fixed page. The ones registered in the constructor can also be run from search results.
        ''' </summary>
        Private ReadOnly _changeToChassisAndBiosCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToChassisAndBiosAction))
        Public ReadOnly Property ChangeToChassisAndBiosCommand As Windows.Input.ICommand
            Get
                Return Me._changeToChassisAndBiosCommand
            End Get
        End Property

        ''' <summary>
        ''' The command parameter is ignored; the target page is fixed by the method.
        ''' </summary>
        Private Sub ChangeToChassisAndBiosAction(Param As Object)
            ChangePage(HardwarePage.ChassisAndBios)
        End Sub

        Private ReadOnly _changeToCpuAndMemoryCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToCpuAndMemoryAction))
        Public ReadOnly Property ChangeToCpuAndMemoryCommand As Windows.Input.ICommand
            Get
                Return Me._changeToCpuAndMemoryCommand
            End Get
        End Property

        Private Sub ChangeToCpuAndMemoryAction(Param As Object)
            ChangePage(HardwarePage.CpuAndMemory)
        End Sub

        Private ReadOnly _changeToDeviceDriversCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToDeviceDriversAction))
        Public ReadOnly Property ChangeToDeviceDriversCommand As Windows.Input.ICommand
            Get
                Return Me._changeToDeviceDriversCommand
            End Get
        End Property

        Private Sub ChangeToDeviceDriversAction(Param As Object)
            ChangePage(HardwarePage.DeviceDrivers)
        End Sub

        Private ReadOnly _changeToHardDrivesCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToHardDrivesAction))
        Public ReadOnly Property ChangeToHardDrivesCommand As Windows.Input.ICommand
            Get
                Return Me._changeToHardDrivesCommand
            End Get
        End Property

        ''' <summary>
        ''' Returns True once drives are cached for the current computer. When HardDrives is Nothing
        ''' it reaches End Function, and Visual Basic then returns the default False.
        ''' </summary>
        Private Function HardDrivesPopulated() As Boolean
            If Not Me.HardDrives Is Nothing Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Created unsignaled. SetProperties sets it in its Finally block after every load.
        ''' ChangeToHardDrivesAction waits on it when drives are missing and resets it when done, so
        ''' a stale signal from an older load does not satisfy a later wait.
        ''' </summary>
        Private ReadOnly _hardDrivesSet As New AutoResetEvent(False)

        ''' <summary>
        ''' The parameter is either Nothing or a boxed Integer drive id that the storage page should
        ''' select. Being Async Sub, the method has no task a caller can await, so exceptions
        ''' surface only through the Finally block and the runtime.
        ''' </summary>
        Private Async Sub ChangeToHardDrivesAction(param As Object)
            Try
                ' The blocking WaitOne runs inside Task.Run, so the UI thread stays responsive
                ' while the first drive load is still running. There is no timeout: the wait ends
                ' only when a SetProperties call reaches its Finally block.
                If Me.HardDrives Is Nothing Then
                    Await Task.Run(Sub() Me._hardDrivesSet.WaitOne())
                End If

                ' The page is switched only after drives are known to exist, so the grid becomes
                ' visible with data already bound.
                ChangePage(HardwarePage.HardDrives)

                ' DirectCast requires a boxed Integer; any other type raises InvalidCastException,
                ' after which the Finally block still runs. An id of 0 means no particular drive.
                Dim goToDriveId = If(param Is Nothing, 0, DirectCast(param, Integer))

                If goToDriveId <> 0 Then
                    ' For example, a parameter of 7 selects the drive with DriveId 7, and the
                    ' selection is replaced by that single drive.
                    Dim drive = HardDrives?.FirstOrDefault(Function(h) h.DriveId = goToDriveId)
                    If Not drive Is Nothing Then
                        Me.SelectedHardDrives.Clear()
                        Me.SelectedHardDrives.Add(drive)
                    Else
                        ' When the id is not found, the error is logged and the existing selection
                        ' is left alone; the Finally block then fills it only if it is empty.
                        g_Logger.LogError(String.Format("Couldn't find a match for drive {0}", goToDriveId))
                    End If
                End If
            Finally
                ' Guarantees a selection whenever drives exist, even after an exception. With an
                ' empty selection and drives C: and D:, C: is chosen because the drive query sorts
                ' by Letter.
                If Me.SelectedHardDrives.Count = 0 AndAlso Me.HardDrives IsNot Nothing AndAlso Me.HardDrives.Count > 0 Then
                    Me.SelectedHardDrives.Add(Me.HardDrives.First)
                End If

                ' Clears any signal left by a load that finished while drives were already cached.
                ' Without this, the next wait for a freshly switched computer could return before
                ' its drives arrive.
                Me._hardDrivesSet.Reset()
            End Try
        End Sub

        Private ReadOnly _changeToPrintersCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToPrintersAction))
        Public ReadOnly Property ChangeToPrintersCommand As Windows.Input.ICommand
            Get
                Return Me._changeToPrintersCommand
            End Get
        End Property

        Private Sub ChangeToPrintersAction(Param As Object)
            ChangePage(HardwarePage.Printers)
        End Sub

        Private ReadOnly _changeToSensorsCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToSensorsAction))
        Public ReadOnly Property ChangeToSensorsCommand As Windows.Input.ICommand
            Get
                Return Me._changeToSensorsCommand
            End Get
        End Property

        Private Sub ChangeToSensorsAction(Param As Object)
            ChangePage(HardwarePage.Sensors)
        End Sub

        Private ReadOnly _changeToSystemSlotsCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToSystemSlotsAction))
        Public ReadOnly Property ChangeToSystemSlotsCommand As Windows.Input.ICommand
            Get
                Return Me._changeToSystemSlotsCommand
            End Get
        End Property

        Private Sub ChangeToSystemSlotsAction(Param As Object)
            ChangePage(HardwarePage.SystemSlots)
        End Sub

        Private ReadOnly _changeToUpsBatteriesCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToUpsBatteriesAction))
        Public ReadOnly Property ChangeToUpsBatteriesCommand As Windows.Input.ICommand
            Get
                Return Me._changeToUpsBatteriesCommand
            End Get
        End Property

        Private Sub ChangeToUpsBatteriesAction(Param As Object)
            ChangePage(HardwarePage.UpsBatteries)
        End Sub

        Private ReadOnly _changeToVideoCommand As New RelayCommand(New Action(Of Object)(AddressOf ChangeToVideoAction))
        Public ReadOnly Property ChangeToVideoCommand As Windows.Input.ICommand
            Get
                Return Me._changeToVideoCommand
            End Get
        End Property

        Private Sub ChangeToVideoAction(Param As Object)
            ChangePage(HardwarePage.Video)
        End Sub

#End Region

#Region "Commands - Printers"
        ''' <summary>
        ''' CreateSensorMonitorCommand sits in this region but acts on sensors, not printers. It has
        ''' no predicate, so the permission check happens inside the action.
        ''' </summary>
        Private ReadOnly _createSensorMonitorCommand As New RelayCommand(New Action(Of Object)(AddressOf CreateSensorMonitorAction))
        Public ReadOnly Property CreateSensorMonitorCommand As Windows.Input.ICommand
            Get
                Return Me._createSensorMonitorCommand
            End Get
        End Property
        ''' <summary>
        ''' The caller passes the selected sensors. A missing CreateMonitor permission shows an
        ''' error dialog and stops before anything is published.
        ''' </summary>
        Private Sub CreateSensorMonitorAction(sender As Object)
            If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CreateMonitor, ObjectId) Then
                DialogService.ShowDialog("You don't have sufficient permissions to add monitors.", "Error")
                Return
            End If
            ' Cast is lazy, so an element that is not a SensorViewModel fails when Count
            ' enumerates the selection, not here.
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of SensorViewModel)()
            If TypedAffectedElements.Count = 0 Then Return
            ' An empty selection returns before the prompt. Answering No publishes nothing, and
            ' any other result proceeds.
            If DialogService.ShowDialog(LocalizationService.Instance.GetString("HardwareTile", "CreateSensorMonitorPrompt"), String.Empty, IxbeDor.Services.IDialogService.DialogButtons.YesNo) = IxbeDor.Services.IDialogService.DialogResult.No Then Return
            ' Publishes one CreateSensorMonitorMessage per sensor. It carries the computer id, the
            ' sensor id, the name, the device type and the maximum value the sensors query read.
            For Each dataItem In TypedAffectedElements
                Dim message = New MireVia.MessagingService.InternalCommands.Monitor.CreateSensorMonitorMessage(ObjectId, dataItem.SensorId, dataItem.Name, dataItem.DeviceType, dataItem.MaxValue)
                MessagingService.Publish(message)
            Next
        End Sub
        Private ReadOnly _cancelAllJobsCommand As New RelayCommand(New Action(Of Object)(AddressOf CancelAllJobsAction))
        Public ReadOnly Property CancelAllJobsCommand As Windows.Input.ICommand
            Get
                Return Me._cancelAllJobsCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes one cancel-all-jobs remote command per selected printer, addressed by printer
        ''' name with target type Computer. The action checks no permission itself;
        ''' CanCancelAllJobsPermission is the separate gate exposed for binding.
        ''' </summary>
        Private Sub CancelAllJobsAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of PrinterViewModel)()
            If TypedAffectedElements.Count = 0 Then Return
            For Each dataItem In TypedAffectedElements
                Dim payload = RemoteCommandMessageEncoder.CreateCancelAllJobsRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Name)
                MessagingService.Publish(payload)
            Next
        End Sub

        ''' <summary>
        ''' True only when all three hold: remote-control permission on this computer, the
        ''' CancelPrinterJobs command allowed by g_CommandSec, and the printers page visible. Its
        ''' change notification comes from the IsPrintersVisible setter.
        ''' </summary>
        Public ReadOnly Property CanCancelAllJobsPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.CancelPrinterJobs) AndAlso IsPrintersVisible Then Return True
                Return False
            End Get
        End Property
        Private ReadOnly _resumeCommand As New RelayCommand(New Action(Of Object)(AddressOf ResumeAction))
        Public ReadOnly Property ResumeCommand As Windows.Input.ICommand
            Get
                Return Me._resumeCommand
            End Get
        End Property
        ''' <summary>
        ''' Same shape as CancelAllJobsAction, but it publishes a resume-printer command for each
        ''' selected printer name.
        ''' </summary>
        Private Sub ResumeAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of PrinterViewModel)()
            If TypedAffectedElements.Count = 0 Then Return
            For Each dataItem In TypedAffectedElements
                Dim payload = RemoteCommandMessageEncoder.CreateResumePrinterRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Name)
                MessagingService.Publish(payload)
            Next
        End Sub

        ''' <summary>
        ''' Same three conditions as the cancel gate, with ResumePrinter as the command checked.
        ''' </summary>
        Public ReadOnly Property CanResumeJobPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.ResumePrinter) AndAlso IsPrintersVisible Then Return True
                Return False
            End Get
        End Property
        Private ReadOnly _setAsDefaultCommand As New RelayCommand(New Action(Of Object)(AddressOf SetAsDefaultAction))
        Public ReadOnly Property SetAsDefaultCommand As Windows.Input.ICommand
            Get
                Return Me._setAsDefaultCommand
            End Get
        End Property
        ''' <summary>
        ''' Publishes a set-as-default command for each selected printer by name. If several
        ''' printers are selected, one message is sent for each of them in selection order.
        ''' </summary>
        Private Sub SetAsDefaultAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of PrinterViewModel)()
            If TypedAffectedElements.Count = 0 Then Return
            For Each dataItem In TypedAffectedElements
                Dim payload = RemoteCommandMessageEncoder.CreateSetPrinterAsDefaultRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Name)
                MessagingService.Publish(payload)
            Next
        End Sub

        ''' <summary>
        ''' Gate for SetAsDefaultCommand, checking PrinterSetDefault together with permission and
        ''' page visibility.
        ''' </summary>
        Public ReadOnly Property CanSetDefaultPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.PrinterSetDefault) AndAlso IsPrintersVisible Then Return True
                Return False
            End Get
        End Property
        Private ReadOnly _printTestPageCommand As New RelayCommand(New Action(Of Object)(AddressOf PrintTestPageAction))
        Public ReadOnly Property PrintTestPageCommand As Windows.Input.ICommand
            Get
                Return Me._printTestPageCommand
            End Get
        End Property
        ''' <summary>
        ''' Sends one print-test-page command per selected printer name.
        ''' </summary>
        Private Sub PrintTestPageAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of PrinterViewModel)()
            If TypedAffectedElements.Count = 0 Then Return
            For Each dataItem In TypedAffectedElements
                Dim payload = RemoteCommandMessageEncoder.CreatePrintPrinterTestPageRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Name)
                MessagingService.Publish(payload)
            Next
        End Sub

        ''' <summary>
        ''' Gate for PrintTestPageCommand, checking PrinterTestPage together with permission and
        ''' page visibility.
        ''' </summary>
        Public ReadOnly Property CanPrintTestPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.PrinterTestPage) AndAlso IsPrintersVisible Then Return True
                Return False
            End Get
        End Property

#End Region
#Region "Commands - HardDrives"

        ''' <summary>
        ''' The predicate CanScanDrive decides whether the command can execute for the current
        ''' selection passed as parameter.
        ''' </summary>
        Private ReadOnly _scanDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf ScanDriveAction), New Predicate(Of Object)(AddressOf CanScanDrive))
        Public ReadOnly Property ScanDriveCommand As Windows.Input.ICommand
            Get
                Return Me._scanDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Relies on CanScanDrive having rejected a null parameter. Optical drives in the selection
        ''' are skipped silently, and each remaining drive is addressed by its letter.
        ''' </summary>
        Private Sub ScanDriveAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel)()
            For Each dataItem In TypedAffectedElements
                If IsStorageDrive(dataItem) Then
                    Dim theMessage As MireVia.MessagingService.RemoteCommands.IRemoteCommandMessage = MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder.CreateScanDriveRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Letter)
                    MessagingService.Publish(theMessage)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enabled when at least one selected drive is a storage drive. For example, selecting D:
        ''' (NTFS) and E: (CDFS) enables it, and the action then scans only D:.
        ''' </summary>
        Private Function CanScanDrive(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) IsStorageDrive(d))
        End Function

        ''' <summary>
        ''' Unlike the printer gates, this has no page-visibility condition. Only the remote-control
        ''' permission and the ScanDisk command check apply.
        ''' </summary>
        Public ReadOnly Property CanScanDiskPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.ScanDisk) Then Return True
                Return False
            End Get
        End Property

        Private ReadOnly _defragDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf DefragDriveAction), New Predicate(Of Object)(AddressOf CanDefragDrive))
        Public ReadOnly Property DefragDriveCommand As Windows.Input.ICommand
            Get
                Return Me._defragDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Mirrors ScanDriveAction, publishing a defrag command per non-optical drive letter.
        ''' </summary>
        Private Sub DefragDriveAction(sender As Object)
            Dim TypedAffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel)()
            For Each dataItem In TypedAffectedElements
                If IsStorageDrive(dataItem) Then
                    Dim theMessage As MireVia.MessagingService.RemoteCommands.IRemoteCommandMessage = MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder.CreateDefragRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, dataItem.Letter)
                    MessagingService.Publish(theMessage)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Same test as CanScanDrive; the two commands are enabled for exactly the same selections.
        ''' </summary>
        Private Function CanDefragDrive(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) IsStorageDrive(d))
        End Function

        ''' <summary>
        ''' Gate for defragmentation: remote-control permission plus the DefragDisk command check.
        ''' </summary>
        Public ReadOnly Property CanDefragDiskPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.DefragDisk) Then Return True
                Return False
            End Get
        End Property

        Private ReadOnly _ejectDiskCommand As New RelayCommand(New Action(Of Object)(AddressOf EjectDiskAction), New Predicate(Of Object)(AddressOf CanEjectDisk))
        Public ReadOnly Property EjectDiskCommand As Windows.Input.ICommand
            Get
                Return Me._ejectDiskCommand
            End Get
        End Property

        ''' <summary>
        ''' Ignores which drives are selected. A single eject message is sent with only the computer
        ''' id and target type, so selecting two optical drives still yields one message.
        ''' </summary>
        Private Sub EjectDiskAction(sender As Object)
            Dim theMessage As MireVia.MessagingService.RemoteCommands.IRemoteCommandMessage = MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder.CreateEjectCDRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer)
            MessagingService.Publish(theMessage)
        End Sub

        ''' <summary>
        ''' The inverse of the storage test: enabled when the selection contains at least one CD or
        ''' DVD drive.
        ''' </summary>
        Private Function CanEjectDisk(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) Not IsStorageDrive(d))
        End Function

        ''' <summary>
        ''' Gate for ejecting: remote-control permission plus the EjectCD command check.
        ''' </summary>
        Public ReadOnly Property CanEjectCDPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.EjectCD) Then Return True
                Return False
            End Get
        End Property

        Private ReadOnly _deleteDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf DeleteDriveAction), New Predicate(Of Object)(AddressOf CanDeleteDrive))
        Public ReadOnly Property DeleteDriveCommand As Windows.Input.ICommand
            Get
                Return Me._deleteDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Ids are copied into a List before anything changes, so the removal loop below does not
        ''' depend on enumerating the parameter, which may be the live grid selection.
        ''' </summary>
        Private Sub DeleteDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel)()
            Dim deletedIds As IEnumerable(Of Integer) = AffectedElements.[Select](Function(d) d.DriveId).ToList
            For Each dataItem In AffectedElements
                ' Mapped network drives get no delete message, but their ids were captured above,
                ' so they are still removed from the local list.
                If Not IsMappedDrive(dataItem) Then
                    Dim payload As New MireVia.MessagingService.InternalCommands.Drive.DeleteMessage(ObjectId, dataItem.DriveId, dataItem.Letter)
                    Me.MessagingService.Publish(payload)
                End If
            Next
            ' Removes each captured drive from the cached collection for the current computer.
            ' First throws if an id is no longer present in that collection.
            For Each theDriveId In deletedIds
                HardDrives.Remove(HardDrives.First(Function(d) d.DriveId = theDriveId))
            Next
            ' Raised after all removals so the binding re-reads the collection once.
            NotifyPropertyChanged("HardDrives")
        End Sub

        Private Function CanDeleteDrive(sender As Object) As Boolean
            ' Enabled when the selection contains at least one drive that is not mapped.
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) Not IsMappedDrive(d))
        End Function

        Private ReadOnly _unmapDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf UnmapDriveAction), New Predicate(Of Object)(AddressOf CanUnmapDrive))
        Public ReadOnly Property UnmapDriveCommand As Windows.Input.ICommand
            Get
                Return Me._unmapDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends an unmap message for each mapped drive and skips the rest. Unlike delete, it does
        ''' not edit the local list; it runs RefreshCommand so the list is read again.
        ''' </summary>
        Private Sub UnmapDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable)
            For Each dataItem In AffectedElements.Cast(Of HardDriveViewModel)
                If IsMappedDrive(dataItem) Then
                    Dim payload As New MireVia.MessagingService.InternalCommands.Drive.UnmapMessage(ObjectId, dataItem.DriveId, dataItem.Letter)
                    Me.MessagingService.Publish(payload)
                End If
            Next
            RefreshCommand.Execute(Nothing)
        End Sub

        Private Function CanUnmapDrive(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) IsMappedDrive(d))
        End Function

        Private ReadOnly _setSSDDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf SetSSDDriveAction), New Predicate(Of Object)(AddressOf CanSetSsd))
        Public ReadOnly Property SetSSDDriveCommand As Windows.Input.ICommand
            Get
                Return Me._setSSDDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Only storage drives that are not network drives are changed. IsSsd is set locally right
        ''' after publishing, so CanSetSsd and CanUnsetSsd flip without waiting for a reload.
        ''' </summary>
        Private Sub SetSSDDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable)
            For Each datItem In AffectedElements.Cast(Of HardDriveViewModel)
                If IsStorageDrive(datItem) AndAlso Not String.Equals(datItem.FileSystem, "NetFS") Then
                    Me.MessagingService.Publish(New MireVia.MessagingService.InternalCommands.Drive.ModifyTypeMessage(ObjectId, datItem.DriveId, datItem.Letter, EvvaLinCommon.ManagedEnums.DriveType.Ssd))
                    datItem.IsSsd = True
                End If
            Next
        End Sub

        ''' <summary>
        ''' For example, a selection of C: (NTFS, not SSD) and a network drive enables the command.
        ''' The network drive fails the 'NetFS' test and is left out by the action.
        ''' </summary>
        Private Function CanSetSsd(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) IsStorageDrive(d) AndAlso Not d.IsSsd AndAlso Not String.Equals(d.FileSystem, "NetFS"))
        End Function

        Private ReadOnly _unsetSSDDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf UnsetSSDDriveAction), New Predicate(Of Object)(AddressOf CanUnsetSsd))
        Public ReadOnly Property UnsetSSDDriveCommand As Windows.Input.ICommand
            Get
                Return Me._unsetSSDDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Clearing the SSD mark sends DriveType.Unknown, not a separate non-SSD type, and resets
        ''' IsSsd locally.
        ''' </summary>
        Private Sub UnsetSSDDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable)
            For Each datItem In AffectedElements.Cast(Of HardDriveViewModel)
                If IsStorageDrive(datItem) AndAlso Not String.Equals(datItem.FileSystem, "NetFS") Then
                    Me.MessagingService.Publish(New MireVia.MessagingService.InternalCommands.Drive.ModifyTypeMessage(ObjectId, datItem.DriveId, datItem.Letter, EvvaLinCommon.ManagedEnums.DriveType.Unknown))
                    datItem.IsSsd = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enabled when at least one selected local storage drive is currently marked SSD.
        ''' </summary>
        Private Function CanUnsetSsd(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) IsStorageDrive(d) AndAlso d.IsSsd AndAlso Not String.Equals(d.FileSystem, "NetFS"))
        End Function

        Private ReadOnly _setInternalDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf SetInternalDriveAction), New Predicate(Of Object)(AddressOf CanSetInternal))
        Public ReadOnly Property SetInternalDriveCommand As Windows.Input.ICommand
            Get
                Return Me._setInternalDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Unlike the SSD commands, this only excludes network drives, so an optical drive can be
        ''' marked internal. The message carries True and the local flag is updated at once.
        ''' </summary>
        Private Sub SetInternalDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable)
            For Each dataItem In AffectedElements.Cast(Of HardDriveViewModel)
                If Not String.Equals(dataItem.FileSystem, "NetFS") Then
                    Me.MessagingService.Publish(New MireVia.MessagingService.InternalCommands.Drive.ModifyLocalityMessage(ObjectId, dataItem.DriveId, dataItem.Letter, True))
                    dataItem.IsInternal = True
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enabled when any selected local drive is not yet internal.
        ''' </summary>
        Private Function CanSetInternal(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) Not d.IsInternal AndAlso Not String.Equals(d.FileSystem, "NetFS"))
        End Function

        Private ReadOnly _unsetInternalDriveCommand As New RelayCommand(New Action(Of Object)(AddressOf UnsetInternalDriveAction), New Predicate(Of Object)(AddressOf CanUnsetInternal))
        Public ReadOnly Property UnsetInternalDriveCommand As Windows.Input.ICommand
            Get
                Return Me._unsetInternalDriveCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends a locality message with False for each local drive and clears IsInternal locally.
        ''' </summary>
        Private Sub UnsetInternalDriveAction(sender As Object)
            Dim AffectedElements = CType(sender, System.Collections.IEnumerable)
            For Each dataItem In AffectedElements.Cast(Of HardDriveViewModel)
                If Not String.Equals(dataItem.FileSystem, "NetFS") Then
                    Me.MessagingService.Publish(New MireVia.MessagingService.InternalCommands.Drive.ModifyLocalityMessage(ObjectId, dataItem.DriveId, dataItem.Letter, False))
                    dataItem.IsInternal = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enabled when any selected local drive is currently internal.
        ''' </summary>
        Private Function CanUnsetInternal(sender As Object) As Boolean
            Return sender IsNot Nothing AndAlso CType(sender, System.Collections.IEnumerable).Cast(Of HardDriveViewModel).Any(Function(d) d.IsInternal AndAlso Not String.Equals(d.FileSystem, "NetFS"))
        End Function

#End Region

#Region "Commands - Search"

        Private ReadOnly _searchSelectedItemCommand As New RelayCommand(New Action(Of Object)(AddressOf SearchSelectedItemAction))
        Public ReadOnly Property SearchSelectedItemCommand As Windows.Input.ICommand
            Get
                Return Me._searchSelectedItemCommand
            End Get
        End Property

        ''' <summary>
        ''' Any parameter that does not implement ISearchEngineItem is ignored without feedback.
        ''' </summary>
        Private Sub SearchSelectedItemAction(sender As Object)
            If TypeOf sender Is Interfaces.ISearchEngineItem Then
                UtilityMethods.OpenSearchEngineForItem(CType(sender, Interfaces.ISearchEngineItem))
            End If
        End Sub

#End Region

#Region "Commands - Acknowledge"

        Private ReadOnly _resendInventoryCommand As New RelayCommand(New Action(Of Object)(AddressOf ResendInventoryAction))
        Public ReadOnly Property ResendInventoryCommand As Windows.Input.ICommand
            Get
                Return Me._resendInventoryCommand
            End Get
        End Property

        ''' <summary>
        ''' Publishes up to four resend requests, one per inventory type whose command passes
        ''' g_CommandSec: DriveInfo sends DiskInfo, BIOSInfo sends Hardware, PrinterInfo sends
        ''' Printers and UpsInfo sends Ups. When these commands complete, ReceivedModifiedCommand
        ''' reloads the matching page.
        ''' </summary>
        Private Sub ResendInventoryAction(sender As Object)
            If g_CommandSec.CheckCommand(RemoteCommandIDs.DriveInfo) Then Me.MessagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, ManagedEnums.InventoryTypes.DiskInfo))
            If g_CommandSec.CheckCommand(RemoteCommandIDs.BIOSInfo) Then Me.MessagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, ManagedEnums.InventoryTypes.Hardware))
            If g_CommandSec.CheckCommand(RemoteCommandIDs.PrinterInfo) Then Me.MessagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, ManagedEnums.InventoryTypes.Printers))
            If g_CommandSec.CheckCommand(RemoteCommandIDs.UpsInfo) Then Me.MessagingService.Publish(RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, MireVia.MessagingService.Constants.TargetTypes.Computer, ManagedEnums.InventoryTypes.Ups))
        End Sub

        ''' <summary>
        ''' True when the user may remote-control this computer and at least one of DriveInfo,
        ''' BIOSInfo or PrinterInfo is allowed.
        ''' </summary>
        Public ReadOnly Property CanResendInvetoryPermission As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteControlComputer, ObjectId) Then
                    If g_CommandSec.CheckCommand(RemoteCommandIDs.DriveInfo) OrElse g_CommandSec.CheckCommand(RemoteCommandIDs.BIOSInfo) OrElse g_CommandSec.CheckCommand(RemoteCommandIDs.PrinterInfo) Then
                        Return True
                    End If
                End If
                Return False
            End Get
        End Property

#End Region

#End Region

#End Region

        ''' <summary>
        ''' Adds six search entries. Each title is the localized tile title and section joined by
        ''' "&gt;", so a tile title T and section S give "T&gt;S". Each entry carries a keyword and
        ''' the page command to run. CpuAndMemory, SystemSlots and UpsBatteries get no search entry.
        ''' </summary>
        Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            Dim tileTitle As String = LocalizationService.Instance.GetString("HardwareTile", "HardwareTileTitle")
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("HardwareTile", "ChassisAndBIOS")), ChangeToChassisAndBiosCommand, Nothing, {"BIOS"}, IxbeDor.Classes.Constants.HardwareTileGUID))
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("HardwareTile", "DeviceDrivers")), ChangeToDeviceDriversCommand, Nothing, {"Drivers"}, IxbeDor.Classes.Constants.HardwareTileGUID))
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("Global", "Storage")), ChangeToHardDrivesCommand, Nothing, {"Harddrives"}, IxbeDor.Classes.Constants.HardwareTileGUID))
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("HardwareTile", "Printers")), ChangeToPrintersCommand, Nothing, {"Printers"}, IxbeDor.Classes.Constants.HardwareTileGUID))
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("HardwareTile", "Sensors")), ChangeToSensorsCommand, Nothing, {"Sensors"}, IxbeDor.Classes.Constants.HardwareTileGUID))
            ExtendedSearchResults.Add(New SearchableResult(String.Format("{0}>{1}", tileTitle, LocalizationService.Instance.GetString("HardwareTile", "Video")), ChangeToVideoCommand, Nothing, {"Video"}, IxbeDor.Classes.Constants.HardwareTileGUID))

            ' Subscribes to every ModifiedMessage. The handler filters by computer id and status
            ' itself.
            MessagingService.Register(Of MireVia.MessagingService.InternalCommands.RemoteCommand.ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
        End Sub


        ''' <summary>
        ''' Keys are HardwarePage values boxed as Object. Six of the nine pages have an entry;
        ''' CpuAndMemory, SystemSlots and UpsBatteries do not, so the link becomes empty for them.
        ''' </summary>
        Private documentationLinkDictionary As New Dictionary(Of Object, String) From {
            {HardwarePage.ChassisAndBios, "https://docs.velriren.com/?cid=Hardware_ChassisBIOS&psa=1"},
            {HardwarePage.DeviceDrivers, "https://docs.velriren.com/?cid=Hardware_Device_Drivers&psa=1"},
            {HardwarePage.Printers, "https://docs.velriren.com/?cid=Hardware_Printers&psa=1"},
            {HardwarePage.Sensors, "https://docs.velriren.com/?cid=Hardware_Sensors&psa=1"},
            {HardwarePage.HardDrives, "https://docs.velriren.com/?cid=Hardware_Storage&psa=1"},
            {HardwarePage.Video, "https://docs.velriren.com/?cid=Hardware_Video&psa=1"}
        }

        ''' <summary>
        ''' Starts with the same link the dictionary holds for ChassisAndBios, matching the initial
        ''' page before ChangePage runs.
        ''' </summary>
        Private _documentationLink As String = "https://docs.velriren.com/?cid=Hardware_ChassisBIOS&psa=1"
        Public Property DocumentationLink As String
            Get
                Return Me._documentationLink
            End Get
            Set(value As String)
                SetProperty(Me._documentationLink, value)
            End Set
        End Property

        ''' <summary>
        ''' A boxed enum key matches only a boxed HardwarePage of equal value. A plain Integer of
        ''' the same number would not be found and would yield an empty string.
        ''' </summary>
        Private Function GetDocumentationLink(index As Object) As String
            If index Is Nothing OrElse Not documentationLinkDictionary.ContainsKey(index) Then Return String.Empty
            Return documentationLinkDictionary(index)
        End Function

#Region "Methods - Private"

        ''' <summary>
        ''' Changes the page.
        ''' </summary>
        ''' <param name="Page">The hardware page.</param>
        Private Sub ChangePage(Page As HardwarePage)
            ' Page is stored first, so a ModifiedMessage arriving right after the switch is judged
            ' against the new page.
            Me.Page = Page
            ' Each flag is a plain comparison, so exactly one becomes True for any of the nine
            ' enum values. The IsPrintersVisible assignment also raises the four printer
            ' permission notifications.
            Me.IsChassisAndBiosVisible = Page = HardwarePage.ChassisAndBios
            Me.IsCpuAndMemoryVisible = Page = HardwarePage.CpuAndMemory
            Me.IsDeviceDriversVisible = Page = HardwarePage.DeviceDrivers
            Me.IsHardDrivesVisible = Page = HardwarePage.HardDrives
            Me.IsPrintersVisible = Page = HardwarePage.Printers
            Me.IsSensorsVisible = Page = HardwarePage.Sensors
            Me.IsSystemSlotsVisible = Page = HardwarePage.SystemSlots
            Me.IsUpsBatteriesVisible = Page = HardwarePage.UpsBatteries
            Me.IsVideoVisible = Page = HardwarePage.Video
            ' Pages without a dictionary entry set the link to an empty string, not Nothing.
            Me.DocumentationLink = GetDocumentationLink(Page)
        End Sub

        ''' <summary>
        ''' Determines whether [is storage drive] [the specified drive].
        ''' </summary>
        ''' <param name="Drive">The drive.</param>
        ''' <returns><c>true</c> if [is storage drive] [the specified drive]; otherwise, <c>false</c>.</returns>
        Private Function IsStorageDrive(ByRef Drive As HardDriveViewModel) As Boolean
            ' Classifies drives by the FileSystem prefix, case-sensitively. "CDFS" or "DVD..."
            ' give False, while "NTFS", "NetFS" and an empty string (from a null column through
            ' ToString) give True.
            If Drive.FileSystem.StartsWith("CD") OrElse Drive.FileSystem.StartsWith("DVD") Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Determines whether [is mapped drive] [the specified drive].
        ''' </summary>
        ''' <param name="Drive">The drive.</param>
        ''' <returns><c>true</c> if [is mapped drive] [the specified drive]; otherwise, <c>false</c>.</returns>
        Private Function IsMappedDrive(ByRef Drive As HardDriveViewModel) As Boolean
            ' A model that starts with two backslashes, as a UNC share path does, marks the drive
            ' as mapped. The loaded drives always carry a string here because GetHardDrives
            ' converts the column with ToString.
            If Drive.Model.StartsWith("\\") Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Gets the column value or default.
        ''' </summary>
        ''' <typeparam name="T">Generic type to return.</typeparam>
        ''' <param name="row">The row from which to pull the column value.</param>
        ''' <param name="columnName">The column name.</param>
        ''' <returns>The value if not null, otherwise the default value of the given type.</returns>
        Private Function GetColumnValueOrDefault(Of T)(row As DataRow, columnName As String) As T
            ' A database null returns Nothing, which Visual Basic turns into the default of T: 0
            ' for Integer and Decimal, Nothing for String, and Date.MinValue for Date. Otherwise
            ' DirectCast needs the boxed value to already be exactly T (or, for an enum, its
            ' underlying type); no numeric widening or narrowing is done.
            If row.IsNull(columnName) Then
                Return Nothing
            End If

            Return DirectCast(row(columnName), T)
        End Function

        ''' <summary>
        ''' Same null handling, but the Object is converted to T implicitly at run time. A
        ''' small-integer or long column can therefore still be read as Integer, where the strict
        ''' version would throw. The processor flag columns use this before comparing with 1.
        ''' </summary>
        Private Function GetColumnValueOrDefaultLoose(Of T)(row As DataRow, columnName As String) As T
            If row.IsNull(columnName) Then
                Return Nothing
            End If

            Return row(columnName)
        End Function

#End Region

#Region "Methods - Data Tile"

        ''' <summary>
        ''' After the base switches to the new computer, GeneralComputerInfo is raised explicitly so
        ''' bindings on it refresh.
        ''' </summary>
        Public Overrides Async Function ChangeContext(generalComputerInfo As Classes.GeneralComputerInfo) As Threading.Tasks.Task
            Await MyBase.ChangeContext(generalComputerInfo)

            NotifyPropertyChanged("GeneralComputerInfo")
        End Function

        ''' <summary>
        ''' The access time is stamped before waiting on the lock, so it records when the load was
        ''' requested, not when it began.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Threading.Tasks.Task
            Me.DataAccessDate = DateTime.Now
            Await Me._loadLock.WaitAsync()

            Try
                ' The unit of work is obtained before any fetch task starts.
                Me.GetUnitOfWork()

                Dim tasks = New List(Of Task)
                ' The id is captured once, so every continuation stores its result under the
                ' computer that was current when the load began, even if ObjectId changes while
                ' queries run.
                Dim id As Integer = Me.ObjectId

                ' For example, the first visit to a computer finds no keys and starts all twelve
                ' fetches. A later visit with getNewData False finds every key, starts nothing,
                ' and WhenAll completes at once.
                If Not Me._chassisBiosStats.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    ' AddReplace stores the result under the captured id, adding a new key or
                    ' overwriting the old one. If the fetch failed, reading Result throws inside
                    ' the continuation, which faults that continuation task.
                    tasks.Add(GetChassisAndBiosStats().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._chassisBiosStats, id, getTask.Result)))
                End If

                If Not Me._processors.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetProcessors().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._processors, id, getTask.Result)))
                End If

                If Not Me._memorySlots.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetMemorySlots().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._memorySlots, id, getTask.Result)))
                End If

                If Not Me._deviceDrivers.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetDeviceDrivers().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._deviceDrivers, id, getTask.Result)))
                End If

                If Not Me._printers.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetPrinters().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._printers, id, getTask.Result)))
                End If

                If Not Me._sensors.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetSensors().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._sensors, id, getTask.Result)))
                End If

                If Not Me._systemSlots.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetSystemSlots().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._systemSlots, id, getTask.Result)))
                End If

                If Not Me._upsBatteries.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetUpsBatteries().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._upsBatteries, id, getTask.Result)))
                End If

                If Not Me._displayMonitors.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetDisplayMonitors().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._displayMonitors, id, getTask.Result)))
                End If

                If Not Me._displayAdapters.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetDisplayAdapters().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._displayAdapters, id, getTask.Result)))
                End If

                If Not Me._hardDrives.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    tasks.Add(GetHardDrives().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._hardDrives, id, getTask.Result)))
                End If

                ' Fetch Last Inventory Dates
                If Not Me._inventoryDates.ContainsKey(Me.ObjectId) OrElse getNewData Then
                    ' The inventory date is the last run of the DriveInfo command, whichever
                    ' section is shown.
                    tasks.Add(UtilityMethods.GetLastInventoryRunDate(Me.ObjectId, RemoteCommandIDs.DriveInfo).ContinueWith(Sub(getTask) UtilityMethods.AddReplace(Me._inventoryDates, id, getTask.Result)))
                End If

                ' WhenAll waits on the continuations, not just the fetches, so every cache write
                ' has finished before the Finally block notifies. If any continuation faulted, the
                ' exception reaches the Catch block, while sections that succeeded keep their
                ' stored results.
                Await Task.WhenAll(tasks.ToArray)

            Catch ex As Exception
                ' Failures are logged rather than rethrown, so a load error never escapes to the
                ' caller.
                UtilityMethods.LogException("HardwareMaximizedTile.SetProperties", ex)
            Finally
                ' Runs even after a failure, so bindings re-read whatever the caches now hold for
                ' the current computer.
                NotifyViewPropertiesChanged()
                ' The lock is released before the drive signal is set, so a waiting drives command
                ' that triggers another load does not wait on this one.
                Me._loadLock.Release()
                ' Wakes a waiting ChangeToHardDrivesAction even when the load failed; that action
                ' then finds HardDrives still Nothing and leaves the selection empty.
                Me._hardDrivesSet.Set()
            End Try
        End Function

        ''' <summary>
        ''' Gets the hardware bios stats.
        ''' </summary>
        Private Async Function GetChassisAndBiosStats() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of ChassisBiosStatViewModel))
            ' Flattens three single-row queries into one name/value list, in the order chassis,
            ' BIOS, operating system. Each column alias becomes the Name, and each cell's ToString
            ' becomes the Value.
            Dim result = New ObjectModel.ObservableCollection(Of ChassisBiosStatViewModel)()

            ' ELT returns the Nth string of its list, counting from 1, and NULL when out of range.
            ' A NULL becomes an empty Value through ToString. For example, SystemBootState 3
            ' yields 'Safe'.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Manufacturer` as `Chassis Manufacturer`, `ProductName` as `Chassis Product Name`, `Version` as `Chassis Version`, `SerialNumber` as `Chassis Serial Number`, `UUID` as `Chassis UUID`, `SKUNumber` as `Chassis SKU Number`, `Family` as `Chassis Family`, `ChassisType` as `Chassis Type`, `ChassisLock` as `Chassis Lock`, `AssetTag` as `Chassis Asset Tag`, `HeightUnits` as `Chassis Height Units`, ELT(`SystemBootState`,'Other','Unknown','Safe','Warning','Critical','Nonrecoverable') AS `Chassis System Boot State`, ELT(`PowerSupplyBootState`,'Other','Unknown','Safe','Warning','Critical','Nonrecoverable') AS `Chassis Power Supply Boot State`, ELT(`ThermalBootState`,'Other','Unknown','Safe','Warning','Critical','Nonrecoverable') AS `Chassis Thermal Boot State`, `MBProduct` as `Chassis MB Product`, `MBSerialNumber` as `Chassis MB Serial Number`, `MBVersion` as `Chassis MB Version`, `MBManufacturer` as `Chassis MB Manufacturer` FROM `inv_chassis` WHERE `ComputerID` = {0};", Me.ObjectId))
                ' A table contributes only when it has exactly one row for the computer; zero or
                ' several rows add nothing for that table.
                If dataSet.Tables(0).Rows.Count = 1 Then
                    For Each column As DataColumn In dataSet.Tables(0).Columns
                        result.Add(New ChassisBiosStatViewModel With {.Name = column.ColumnName, .Value = dataSet.Tables(0).Rows(0)(column).ToString})
                    Next
                End If

            End Using

            ' PowerOnReason is shifted by one because ELT counts from 1. A stored 0 yields
            ' 'Reserved', and a stored 6 becomes 7 and yields 'PowerSwitch'. Every IF(...=1,...)
            ' column turns a flag into the text 'True' or 'False'.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `BIOSVendor` as `BIOS Vendor`, `BIOSVersion` as `BIOS Version`, `BIOSDate` as `BIOS Date`, `BIOSSize` as `BIOS Size`, `SYSBIOSVersion` as `SYSBIOS Version`, `EMBCTLVersion` as `EMBCTL Version`, `SMBiosVersion` as `SMBios Version`, `DMIVersion` as `DMI Version`, IF(`ACPISupport`=1,'True','False') AS `ACPI Support`, IF(`APMSupport`=1,'True','False') AS `APM Support`, IF(`AGPSupport`=1,'True','False') AS `AGP Support`,  IF(`PCMCIASupport`=1,'True','False') AS `PCMCIA Support`, IF(`SmartBattery`=1,'True','False') AS `Smart Battery`, IF(`UEFISupport`=1,'True','False') AS `UEFI Support`, IF(`USBLegacySupport`=1,'True','False') AS `USB Legacy Support`,  IF(`PCISupport`=1,'True','False') AS `PCI Support`,  IF(`VLVESASupport`=1,'True','False') AS `VLVESA Support`,  IF(`ESCDSupport`=1,'True','False') AS `ESCD Support`, IF(`NetBootSupport`=1,'True','False') AS `Net Boot Support`, IF(`I2OBootSupport`=1,'True','False') AS `I2O Boot Support`, ELT(`PowerOnReason`+1,'Reserved','Other','Unknown','APMTimer','ModemRing','LANRemote','PowerSwitch','PCIPME','ACPowerRestored') AS `Power On Reason`, `BIOSChar` as `BIOS Char`, IF(`Portable`=1,'True','False') AS `Portable`, IF(`VirtualMachine`=1,'True','False') AS `Virtual Machine`,`VMhost` as `VM Host`, `VMType` as `VM Type`, `VMName` as `VM Name` FROM `inv_bios` WHERE `ComputerID` = {0};", Me.ObjectId))
                If dataSet.Tables(0).Rows.Count = 1 Then
                    For Each column As DataColumn In dataSet.Tables(0).Columns
                        result.Add(New ChassisBiosStatViewModel With {.Name = column.ColumnName, .Value = dataSet.Tables(0).Rows(0)(column).ToString})
                    Next
                End If
            End Using

            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Name` as `OS Name`, `MajorVersion` as `OS Major Version`, `MinorVersion` as `OS Minor Version`, `Version` as `OS Version`, `ServicePack` as `OS Service Pack`, `ServicePackName` as `OS Service Pack Name`, `ProductType` as `OS Product Type`, `Suite` as `OS Suite`, `ProductInfo` as `OS Product Info`, IF(`Licensed`=1,'True','False') AS `OS Licensed`, IF(`Tablet`=1,'True','False') AS `Tablet OS`, IF(`Starter`=1,'True','False') AS `Starter`, IF(`MediaCenter`=1,'True','False') AS `Media Center OS`, `BaseFolder` as `Base Folder`, `SystemDrive` as `System Drive`, IF(`NoGUI`=1,'True','False') AS `No GUI`, IF(`64Bit`=1,'True','False') AS `64-bit`, `Domain`, IF(`DomainController`=1,'True','False') AS `Domain Controller`, IF(`Server`=1,'True','False') AS `Server`, `InstallDate` as `OS Install Date` FROM `inv_operatingsystem` WHERE `ComputerID` = {0};", Me.ObjectId))
                If dataSet.Tables(0).Rows.Count = 1 Then
                    For Each column As DataColumn In dataSet.Tables(0).Columns
                        result.Add(New ChassisBiosStatViewModel With {.Name = column.ColumnName, .Value = dataSet.Tables(0).Rows(0)(column).ToString})
                    Next
                End If
            End Using

            ' -1 means no BIOS Date entry has been found.
            Dim bioDateId = -1

            ' Fast path: when the chassis row is present it adds 18 entries, so BIOS Vendor, BIOS
            ' Version and BIOS Date land at 18, 19 and 20. Without the chassis row, the date sits
            ' at index 2 and the linear scan below finds it.
            If result.Count > 20 AndAlso result(20).Name = "BIOS Date" Then
                bioDateId = 20
            Else
                For Each m In result
                    If m.Name = "BIOS Date" Then
                        bioDateId = result.IndexOf(m)
                        Exit For
                    End If
                Next
            End If

            If bioDateId <> -1 Then
                Try
                    ' The stored text must match month/day/year exactly. It is re-rendered in the
                    ' current culture's short date format, so "03/15/2012" may appear as
                    ' 15/03/2012 under a day-first culture. On failure the raw text is kept and
                    ' the error is logged.
                    result(bioDateId).Value = Date.ParseExact(result(bioDateId).Value, "MM/dd/yyyy", Nothing).ToString("d")
                Catch ex As Exception
                    LogEvent(String.Format("Unable to Parse BIOS Date: {0}", ex.Message))
                End Try
            End If

            Return result
        End Function

        ''' <summary>
        ''' Gets the processors on the object.
        ''' </summary>
        Private Async Function GetProcessors() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of ProcessorViewModel))
            ' One view model per processor row. The LEFT JOIN keeps processors whose family id has
            ' no lookup row, leaving ProcessorFamily as Nothing. The flag properties are true only
            ' when the column converts to exactly 1.
            Dim returnValue = New ObjectModel.ObservableCollection(Of ProcessorViewModel)()

            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT Name, Enabled, cim_processorfamily.Value AS `ProcessorFamily`, Socket, Manufacturer, Speed,  L1Cache, L2Cache, L3Cache, SerialNumber, PartNumber, Cores, Threads, `64bit`, DEP, Virutalization, PowerControl as `PowerManagement`, HardwareThread as `HardwareThreading` FROM inv_processor LEFT JOIN cim_processorfamily ON cim_processorfamily.id=inv_processor.family WHERE ComputerID = {0};", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New ProcessorViewModel With {
                                        .Cores = Me.GetColumnValueOrDefault(Of Integer)(row, "Cores"),
                                        .CpuEnabled = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "Enabled") = 1,
                                        .HardwareThreading = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "HardwareThreading") = 1,
                                        .HardwareThreads = Me.GetColumnValueOrDefault(Of Integer)(row, "Threads"),
                                        .HardwareVirtualization = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "Virutalization") = 1,
                                        .DEP = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "DEP") = 1,
                                        .Is64Bit = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "64bit") = 1,
                                        .L1Cache = Me.GetColumnValueOrDefault(Of Integer)(row, "L1Cache"),
                                        .L2Cache = Me.GetColumnValueOrDefault(Of Integer)(row, "L2Cache"),
                                        .L3Cache = Me.GetColumnValueOrDefault(Of Integer)(row, "L3Cache"),
                                        .Manufacturer = Me.GetColumnValueOrDefault(Of String)(row, "Manufacturer"),
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .PartNumber = Me.GetColumnValueOrDefault(Of String)(row, "PartNumber"),
                                        .PowerManagement = Me.GetColumnValueOrDefaultLoose(Of Integer)(row, "PowerManagement") = 1,
                                        .ProcessorFamily = Me.GetColumnValueOrDefault(Of String)(row, "ProcessorFamily"),
                                        .SerialNumber = Me.GetColumnValueOrDefault(Of String)(row, "SerialNumber"),
                                        .Socket = Me.GetColumnValueOrDefault(Of String)(row, "Socket"),
                                        .Speed = Me.GetColumnValueOrDefault(Of Integer)(row, "Speed")
                                    })
                Next

            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the memory slots on the object.
        ''' </summary>
        Private Async Function GetMemorySlots() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of MemorySlotViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of MemorySlotViewModel)()

            ' Both joins are inner joins. A slot whose MemoryType or FormFactor code has no lookup
            ' row is left out of the list entirely.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Name`, `Bank`, cim_FormFactor.Description AS `FormFactor`, `TotalWidth`, `Size`, CIM_MemoryType.Description AS `MemoryType`, `Speed`, `Manufacturer`, `SerialNumber`, `PartNumber`, `AssetTag` FROM (inv_memoryslots JOIN CIM_MemoryType USING (MemoryType)) JOIN cim_FormFactor USING (FormFactor) WHERE Computerid = {0};", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New MemorySlotViewModel With {
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .Bank = Me.GetColumnValueOrDefault(Of String)(row, "Bank"),
                                        .FormFactor = Me.GetColumnValueOrDefault(Of String)(row, "FormFactor"),
                                        .TotalWidth = Me.GetColumnValueOrDefault(Of Integer)(row, "TotalWidth"),
                                        .Size = Me.GetColumnValueOrDefault(Of Integer)(row, "Size"),
                                        .MemoryType = Me.GetColumnValueOrDefault(Of String)(row, "MemoryType"),
                                        .Speed = Me.GetColumnValueOrDefault(Of Integer)(row, "Speed"),
                                        .Manufacturer = Me.GetColumnValueOrDefault(Of String)(row, "Manufacturer"),
                                        .SerialNumber = Me.GetColumnValueOrDefault(Of String)(row, "SerialNumber"),
                                        .PartNumber = Me.GetColumnValueOrDefault(Of String)(row, "PartNumber"),
                                        .AssetTag = Me.GetColumnValueOrDefault(Of String)(row, "AssetTag")
                                    })
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the device drivers on the object.
        ''' </summary>
        Private Async Function GetDeviceDrivers() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of DeviceDriverViewModel))
            ' Monitors, video controllers and network adapters are excluded here. Monitors and
            ' adapters get their own queries below.
            Dim returnValue = New ObjectModel.ObservableCollection(Of DeviceDriverViewModel)()

            ' To not confuse display monitors with video controllers, we must select all device drivers minus Monitors & Video Controllers
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT  `Name`, `DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, `Manufacturer`,`PNPDeviceID` FROM inv_devices where DeviceType <> 'DesktopMonitor' and DeviceType <> 'VideoController'  and DeviceType <> 'NetworkAdapter' and Computerid = {0};", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New DeviceDriverViewModel With {
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .DriverVersion = Me.GetColumnValueOrDefault(Of String)(row, "DriverVersion"),
                                        .DriverDate = Me.GetColumnValueOrDefault(Of Date)(row, "DriverDate"),
                                        .DriverName = Me.GetColumnValueOrDefault(Of String)(row, "DriverName"),
                                        .DriverFile = Me.GetColumnValueOrDefault(Of String)(row, "DriverFile"),
                                        .Manufacturer = Me.GetColumnValueOrDefault(Of String)(row, "Manufacturer"),
                                        .PnpDeviceId = Me.GetColumnValueOrDefault(Of String)(row, "PNPDeviceID")
                                    })
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the printers on the object.
        ''' </summary>
        Private Async Function GetPrinters() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of PrinterViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of PrinterViewModel)()

            ' Printers come back sorted by name, which the grid shows as its starting order.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Name`, `PortName`, `Resolution`, `PaperTypes`, `Attributes`, `Last_Date` FROM `printers` WHERE `ComputerID` = {0} ORDER BY `printers`.`Name`;", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    Dim returnPrinter = New PrinterViewModel With {
                                    .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                    .PortName = Me.GetColumnValueOrDefault(Of String)(row, "PortName"),
                                    .Resolution = Me.GetColumnValueOrDefault(Of String)(row, "Resolution"),
                                    .PaperTypes = Me.GetColumnValueOrDefault(Of String)(row, "PaperTypes"),
                                    .Features = New ObjectModel.ObservableCollection(Of String)
                                }
                    ' The Attributes column is unboxed directly as Integer and treated as a bit
                    ' mask.
                    Dim attributes = DirectCast(row("Attributes"), Integer)
                    ' Every enum member whose bits overlap the mask contributes its display text.
                    ' For example, a mask of 5 with members valued 1 and 4 yields two features. A
                    ' member valued 0 never matches, because the And result must be greater than
                    ' 0.
                    For Each attributeValue In [Enum].GetValues(GetType(ManagedEnums.PrinterAttribute))
                        Dim enumValue = CType(attributeValue, ManagedEnums.PrinterAttribute)
                        If (attributes And enumValue) > 0 Then
                            returnPrinter.Features.Add(enumValue.GetDisplayTextAttribute)
                        End If
                    Next
                    returnValue.Add(returnPrinter)
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the sensors on the object.
        ''' </summary>
        Private Async Function GetSensors() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of SensorViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of SensorViewModel)()

            ' Sensors are sorted by sensor type name. DeviceType is read with the strict helper
            ' straight into the enum type, and Indicator becomes the Unit shown next to Value.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `SensorID`, `Sensor` AS `Name`, `cim_sensortype`.`DeviceType`, `cim_sensortype`.`Name` AS `DeviceTypeName`, `Monitor`, `Value`, `MaxValue`, `Indicator` FROM `inv_probefansensor` JOIN `cim_SensorType` USING (`DeviceType`) WHERE `ComputerID` = {0} ORDER BY `cim_sensortype`.`Name`;", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New SensorViewModel With {
                                        .SensorId = Me.GetColumnValueOrDefault(Of Integer)(row, "SensorID"),
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .DeviceType = Me.GetColumnValueOrDefault(Of ManagedEnums.AgentSensorCheckAction)(row, "DeviceType"),
                                        .DeviceTypeName = Me.GetColumnValueOrDefault(Of String)(row, "DeviceTypeName"),
                                        .Monitor = Me.GetColumnValueOrDefault(Of String)(row, "Monitor"),
                                        .Unit = Me.GetColumnValueOrDefault(Of String)(row, "Indicator"),
                                        .Value = Me.GetColumnValueOrDefault(Of Decimal)(row, "Value"),
                                        .MaxValue = Me.GetColumnValueOrDefault(Of Decimal)(row, "MaxValue")
                                    })
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the system slots on the object.
        ''' </summary>
        Private Async Function GetSystemSlots() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of SystemSlotViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of SystemSlotViewModel)()

            ' TRIM strips leading underscores, so '_64' becomes '64'. The volt flags count as true
            ' when stored as -1, while HotPlug and PowerMgmt count as true when stored as 1. The
            ' query returns all four as 'True'/'False' text.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `ID`, `Name`, `InUse`,`Type`, TRIM( LEADING '_' FROM `BusWidth`) AS `BusWidth`,  `Length`, IF(`3.3Volts`=-1,'True','False') AS `3.3Volts`, IF(`5.0Volts`=-1,'True','False') AS `5.0Volts`, IF(`HotPlug`=1,'True','False') AS `HotPlug`, IF(`PowerMgmt`=1,'True','False') AS `PowerManagement` FROM inv_systemslots WHERE Computerid = {0} Order by `ID`;", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    Dim slot = New SystemSlotViewModel With {
                        .Id = Me.GetColumnValueOrDefault(Of Integer)(row, "ID"),
                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                        .InUse = Me.GetColumnValueOrDefault(Of String)(row, "InUse"),
                        .Type = Me.GetColumnValueOrDefault(Of String)(row, "Type"),
                        .BusWidth = Me.GetColumnValueOrDefault(Of String)(row, "BusWidth"),
                        .Length = Me.GetColumnValueOrDefault(Of String)(row, "Length")
                    }
                    ' Visual Basic passes the property ByRef by copying it back after the call, so
                    ' TryParse writes into the view model. A null column gives Nothing, TryParse
                    ' fails, and the property ends up False.
                    Boolean.TryParse(Me.GetColumnValueOrDefault(Of String)(row, "3.3Volts"), slot.ThreeDotThreeVolts)
                    Boolean.TryParse(Me.GetColumnValueOrDefault(Of String)(row, "5.0Volts"), slot.FiveVolts)
                    Boolean.TryParse(Me.GetColumnValueOrDefault(Of String)(row, "HotPlug"), slot.HotPlug)
                    Boolean.TryParse(Me.GetColumnValueOrDefault(Of String)(row, "PowerManagement"), slot.PowerManagement)
                    returnValue.Add(slot)
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the ups batteries on the object.
        ''' </summary>
        Private Async Function GetUpsBatteries() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of UpsBatteryViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of UpsBatteryViewModel)()

            ' UPS data is a single delimited text value on the computers row, not a table of rows.
            Dim batteryString = Await AsyncHelpers.GetValueAsync(Of String)($"SELECT `UPS` FROM `computers` WHERE `ComputerID` = {Me.ObjectId};")

            ' A computer with no UPS string gets an empty collection, which still marks the
            ' section as loaded.
            If String.IsNullOrEmpty(batteryString) Then
                Return returnValue
            End If

            ' Entries are separated by '|', and empty pieces such as a trailing separator are
            ' dropped. For example, "UPS1:x:85:42|" gives one entry with Name "UPS1", charge "85%"
            ' and run time "42 mins". The second field is not used.
            Dim batteries = batteryString.Split("|"c).Where(Function(s) Not String.IsNullOrEmpty(s))

            For Each batteryValue In batteries
                Dim values = batteryValue.Split(":"c)
                ' An entry without exactly four ':'-separated fields is skipped instead of raising
                ' an error.
                If values.Length <> 4 Then
                    Continue For
                End If

                returnValue.Add(New UpsBatteryViewModel With {
                                .Name = values(0),
                                .ChargeRemaining = String.Format("{0}%", values(2)),
                                .RunTime = String.Format("{0} mins", values(3))
                            })
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the display monitors on the object.
        ''' </summary>
        Private Async Function GetDisplayMonitors() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of DisplayMonitorViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of DisplayMonitorViewModel)()

            ' Monitors are device rows whose PNP id begins with DISPLAY; the same rows are
            ' excluded from the device driver list by their DeviceType.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Name`, `DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, `Manufacturer`,`PNPDeviceID` FROM inv_devices WHERE PNPDeviceID LIKE 'DISPLAY%' AND ComputerID = {0};", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New DisplayMonitorViewModel With {
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .DriverVersion = Me.GetColumnValueOrDefault(Of String)(row, "DriverVersion"),
                                        .DriverDate = Me.GetColumnValueOrDefault(Of Date)(row, "DriverDate"),
                                        .DriverName = Me.GetColumnValueOrDefault(Of String)(row, "DriverName"),
                                        .DriverFile = Me.GetColumnValueOrDefault(Of String)(row, "DriverFile"),
                                        .Manufacturer = Me.GetColumnValueOrDefault(Of String)(row, "Manufacturer"),
                                        .PnpDeviceId = Me.GetColumnValueOrDefault(Of String)(row, "PNPDeviceID")
                                    })
                Next
            End Using

            Return returnValue
        End Function

        ''' <summary>
        ''' Gets the display adapters on the object.
        ''' </summary>
        Private Async Function GetDisplayAdapters() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of DisplayAdapterViewModel))
            Dim returnValue = New ObjectModel.ObservableCollection(Of DisplayAdapterViewModel)()

            ' The LEFT JOIN matches on both PNPDeviceID and ComputerID, so driver details come
            ' only from the same computer's device row. An adapter without a matching device row
            ' keeps its card data, and its driver fields get default values.
            Using dataSet = Await AsyncHelpers.GetDataSetAsync(String.Format("SELECT `Name`, `VideoProcessor`, `Mode`, `Memory`, `Architecture`, `MemoryType`, `AdapterDAC`, `BitsPerPixel`, `Manufacturer`,`DriverVersion`, `DriverDate`, `DriverName`, `DriverFile`, inv_videocard.`PNPDeviceID` FROM inv_videocard LEFT JOIN inv_devices USING (PNPDeviceID,ComputerID) WHERE  inv_videocard.ComputerID = {0};", Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    returnValue.Add(New DisplayAdapterViewModel With {
                                        .Name = Me.GetColumnValueOrDefault(Of String)(row, "Name"),
                                        .VideoProcessor = Me.GetColumnValueOrDefault(Of String)(row, "VideoProcessor"),
                                        .Mode = Me.GetColumnValueOrDefault(Of String)(row, "Mode"),
                                        .Memory = Me.GetColumnValueOrDefault(Of String)(row, "Memory"),
                                        .Architecture = Me.GetColumnValueOrDefault(Of String)(row, "Architecture"),
                                        .MemoryType = Me.GetColumnValueOrDefault(Of String)(row, "MemoryType"),
                                        .AdapterDac = Me.GetColumnValueOrDefault(Of String)(row, "AdapterDAC"),
                                        .BitsPerPixel = Me.GetColumnValueOrDefault(Of Integer)(row, "BitsPerPixel"),
                                        .Manufacturer = Me.GetColumnValueOrDefault(Of String)(row, "Manufacturer"),
                                        .DriverVersion = Me.GetColumnValueOrDefault(Of String)(row, "DriverVersion"),
                                        .DriverDate = Me.GetColumnValueOrDefault(Of Date)(row, "DriverDate"),
                                        .DriverName = Me.GetColumnValueOrDefault(Of String)(row, "DriverName"),
                                        .DriverFile = Me.GetColumnValueOrDefault(Of String)(row, "DriverFile"),
                                        .PnpDeviceId = Me.GetColumnValueOrDefault(Of String)(row, "PNPDeviceID")
                                    })
                Next
            End Using

            Return returnValue
        End Function


        ''' <summary>
        ''' Gets the hard drives on the object.
        ''' </summary>
        Private Async Function GetHardDrives() As Threading.Tasks.Task(Of ObjectModel.ObservableCollection(Of HardDriveViewModel))
            ' Each drive row triggers a second query for its SMART attributes, so a computer with
            ' five drives runs six queries in sequence.
            Dim returnValue = New ObjectModel.ObservableCollection(Of HardDriveViewModel)()
            Using dataSet As DataSet = Await AsyncHelpers.GetDataSetAsync(String.Format(_drivesFormat, Me.ObjectId))
                For Each row As DataRow In dataSet.Tables(0).Rows
                    Dim currentDrive = New HardDriveViewModel()
                    currentDrive.DriveId = Convert.ToInt32(row("DriveID"))
                    currentDrive.Letter = row("Letter").ToString
                    currentDrive.Size = Convert.ToInt64(row("Size"))
                    currentDrive.FreeSpace = Convert.ToInt64(row("Free"))
                    currentDrive.FileSystem = row("FileSystem").ToString
                    currentDrive.Model = row("Model").ToString
                    currentDrive.TotalFrag = Convert.ToInt64(row("TotalFrag"))
                    currentDrive.Volume = row("VolumeName").ToString
                    ' The flag columns are compared with 1. Network drives always read as not
                    ' internal, not SSD and not missing, because the union forces 0.
                    currentDrive.IsInternal = (Convert.ToInt64(row("INTERNAL")) = 1)
                    currentDrive.IsSsd = (Convert.ToInt64(row("SSD")) = 1)
                    currentDrive.IsMissing = (Convert.ToInt64(row("Missing")) = 1)
                    currentDrive.SmartData = New ObjectModel.ObservableCollection(Of SmartViewModel)
                    currentDrive.SpaceData = New ObjectModel.ObservableCollection(Of KeyValuePair(Of String, Long))
                    Dim totalSpace = currentDrive.Size
                    Dim freeSpace = currentDrive.FreeSpace
                    ' For example, Size 500 and Free 125 give 375 used and PercentUsed 75, and 2
                    ' of 3 used rounds to 67. A Size of 0, which every network drive has, gives 0
                    ' used and 0 percent.
                    Dim usedSpace = If(totalSpace = 0, 0, totalSpace - freeSpace)
                    Dim percentUsedSpace As Double = If(totalSpace = 0, 0, usedSpace / totalSpace * 100)
                    currentDrive.PercentUsed = Convert.ToInt32(percentUsedSpace)
                    currentDrive.SpaceData.Add(New KeyValuePair(Of String, Long)("Used", usedSpace))
                    ' With no size, the Unused slice is 100, so the chart shows a full unused
                    ' slice instead of an empty chart.
                    currentDrive.SpaceData.Add(New KeyValuePair(Of String, Long)("Unused", If(totalSpace = 0, 100, freeSpace)))
                    ' The comma join links attributes to their names by attributeID. DISTINCT
                    ' drops repeated rows, and the list is ordered by threshold, highest first.
                    Using moreDataSet = Await AsyncHelpers.GetDataSetAsync($"SELECT DISTINCT sn.Name,s.Value,s.Worst,s.Threshold,sn.Description,s.RawValue FROM SmartAttributes s, smartattributenames sn WHERE s.attributeID=sn.attributeID AND DriveID = {currentDrive.DriveId} ORDER BY s.threshold DESC;")
                        For Each smartRow As DataRow In moreDataSet.Tables(0).Rows()
                            currentDrive.SmartData.Add(New SmartViewModel With {
                                           .Name = smartRow("Name").ToString,
                                           .Value = Convert.ToInt32(smartRow("Value")),
                                           .Data = Convert.ToInt32(smartRow("RawValue")),
                                           .Worst = Convert.ToInt32(smartRow("Worst")),
                                           .Threshold = Convert.ToInt32(smartRow("Threshold")),
                                           .Description = smartRow("Description").ToString
                                       })
                        Next
                    End Using
                    ' A drive is added only after its SMART data is filled, so the collection
                    ' never holds a half-built drive.
                    returnValue.Add(currentDrive)
                Next
            End Using

            Return returnValue
        End Function

#End Region

#Region "Methods - Async"

        ''' <summary>
        ''' Async Sub handler for every ModifiedMessage, so it cannot be awaited by the messaging
        ''' service. The cast assumes the service only delivers that message type here.
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(param As Object)
            Dim modifiedMessage = DirectCast(param, MireVia.MessagingService.InternalCommands.RemoteCommand.ModifiedMessage)

            ' Messages for other computers, or with any status other than Completed, are ignored.
            If modifiedMessage.TargetId <> Me.ObjectId OrElse modifiedMessage.RemoteCommandStatus <> EvvaLinCommon.ManagedEnums.RemoteCommandStatus.Completed Then
                Return
            End If

            ' Only the command tied to the visible page causes a reload. For example, on the
            ' Printers page a completed PrinterInfo reloads, while a completed DriveInfo is
            ' ignored. The Sensors page reloads on UpsInfo, and every page not listed, Video
            ' included, falls to the BIOSInfo case.
            Select Case Me.Page
                Case HardwarePage.HardDrives
                    If modifiedMessage.RemoteCommandId = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.DriveInfo Then
                        ' Load is called with two True arguments, so all sections are refreshed,
                        ' not just the visible one.
                        Await Me.Load(True, True)
                        Return
                    End If
                Case HardwarePage.UpsBatteries, HardwarePage.Sensors
                    If modifiedMessage.RemoteCommandId = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.UpsInfo Then
                        Await Me.Load(True, True)
                        Return
                    End If
                Case HardwarePage.Printers
                    If modifiedMessage.RemoteCommandId = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.PrinterInfo Then
                        Await Me.Load(True, True)
                        Return
                    End If
                Case Else
                    ' HardwarePage.ChassisAndBios, HardwarePage.CpuAndMemory, HardwarePage.DeviceDrivers, HardwarePage.SystemSlots
                    If modifiedMessage.RemoteCommandId = EvvaLinCommon.ManagedEnums.RemoteCommandIDs.BIOSInfo Then
                        Await Me.Load(True, True)
                        Return
                    End If
            End Select

        End Sub

#End Region

        ''' <summary>
        ''' The explicit values 0 to 8 identify each section. ChangePage compares against them, the
        ''' documentation dictionary uses them as keys, and ReceivedModifiedCommand switches on
        ''' them.
        ''' </summary>
        Public Enum HardwarePage As Integer
            ChassisAndBios = 0
            CpuAndMemory = 1
            DeviceDrivers = 2
            HardDrives = 3
            Printers = 4
            Sensors = 5
            SystemSlots = 6
            UpsBatteries = 7
            Video = 8
        End Enum

    End Class

End Namespace
