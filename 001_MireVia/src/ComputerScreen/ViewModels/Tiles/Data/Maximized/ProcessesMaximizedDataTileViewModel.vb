' Backs the maximized processes tile of the computer screen. It loads the process list and the
' process definitions for the current ObjectId through a unit of work, joins them by process name
' ignoring case, sorts the result and exposes it for binding. Per-object state lives in
' dictionaries keyed by ObjectId, and _loadLock keeps SetProperties and the top-three selection
' path from loading at the same time. Commands publish messages on MessagingService to end,
' classify or monitor processes, edit their information text and drive process lockdown, and most
' then ask for a fresh inventory. Incoming ModifiedMessage results update the lockdown texts and
' flag or trigger a reload, and loading ends in ChangePage re-sorting the list.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.WindowsApi
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports MireVia.Classes
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.Monitor
Imports MireVia.MessagingService.InternalCommands.Process
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.RemoteCommands
Imports Newtonsoft.Json

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    ''' <summary>
    ''' Holds per-object state in dictionaries keyed by ObjectId rather than in plain fields, so the
    ''' getters and setters of those properties read and write the entry for whatever ObjectId is
    ''' current at the time of the call.
    ''' </summary>
    Public Class ProcessesMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

#Region "Properties"

#Region "Constants"

        ''' <summary>
        ''' Localized captions and status texts are read once, when the type is first used, and are
        ''' shared by all instances. The LockState setter, the lockdown commands and the remote
        ''' result handler choose among them.
        ''' </summary>
        Private Shared ReadOnly _prepareLockdownText As String = LocalizationService.Instance.GetString("ProcessesTile", "PrepareLockdown", True)
        Private Shared ReadOnly _enterLockdownText As String = LocalizationService.Instance.GetString("ProcessesTile", "Lockdown", True)
        Private Shared ReadOnly _unlockText As String = LocalizationService.Instance.GetString("Global", "Unlock", True)
        Private Shared ReadOnly LockingDownText As String = LocalizationService.Instance.GetString("ProcessesTile", "SystemLockingDown", True)
        Private Shared ReadOnly LockedDownText As String = LocalizationService.Instance.GetString("ProcessesTile", "SystemLockedDown", True)
        Private Shared ReadOnly UpdatingLockdownText As String = LocalizationService.Instance.GetString("ProcessesTile", "UpdatingLockdown", True)
        Private Shared ReadOnly LockdownFailedText As String = LocalizationService.Instance.GetString("ProcessesTile", "LockdownFailed", True)

#End Region

        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, DateTime?) = New Dictionary(Of Integer, DateTime?)

        ''' <summary>
        ''' Shows "--" when no date has been loaded for the current ObjectId, when the stored value
        ''' is Nothing, or when it equals DateTime.MinValue. Otherwise the text is the time
        ''' difference between modUtil.LTNow(True) and the stored date.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property InventoryDate As String
            Get
                Dim date_time As DateTime? = If(_inventoryDates.ContainsKey(Me.ObjectId),
                                                _inventoryDates(Me.ObjectId),
                                                Nothing)

                If Not date_time.HasValue OrElse date_time.Value = DateTime.MinValue Then
                    Return "--"
                End If
                Return MireVia.ComputerScreen.Classes.UtilityMethods.TimeDifferenceInMinsHoursDays(modUtil.LTNow(True), date_time.Value)
            End Get
        End Property

        ''' <summary>
        ''' Picks the measure that the Value sort uses: Cpu orders by CPUPercent and Memory orders
        ''' by MemoryUsage.
        ''' </summary>
        Public Enum ProcessesDataTilePage
            Cpu
            Memory
        End Enum

        ''' <summary>
        ''' Although the enum is marked as flags, SortProcesses matches only the single values
        ''' Value, Classification and Name. None, or a combination such as 3, leaves the list in its
        ''' current order.
        ''' </summary>
        <Flags>
        Public Enum SortTypes

            None = 0
            Value = 1
            Classification = 2
            Name = 4
        End Enum

        ''' <summary>
        ''' Current page. Every re-sort reads it, so switching pages changes the key that a Value
        ''' sort uses.
        ''' </summary>
        Private Property Page As ProcessesDataTilePage = ProcessesDataTilePage.Cpu

        ''' <summary>
        ''' Single-slot semaphore, so only one of SetProperties and SelectTopThreeCoreAsync can
        ''' build or replace the collections at a time.
        ''' </summary>
        Private ReadOnly _loadLock As New SemaphoreSlim(1)

        ''' <summary>
        ''' Process rows for each ObjectId. ChangePage and the load paths replace the whole
        ''' collection with a newly sorted one instead of reordering it in place.
        ''' </summary>
        <DataTileBackingField>
        Private _processViewModels _
            As New Concurrent.ConcurrentDictionary(Of Integer, ObservableCollection(Of ProcessViewModel))

        ''' <summary>
        ''' Process definitions for each ObjectId. GetProcesses matches rows against the entry for
        ''' the current ObjectId, so this entry must be filled first.
        ''' </summary>
        <DataTileBackingField>
        Private _processDefinitions _
            As New Concurrent.ConcurrentDictionary(Of Integer, ObservableCollection(Of ProcessDefinition))

        ''' <summary>
        ''' Nothing until a load has stored rows for the current ObjectId. ChangePage checks for
        ''' that before it sorts.
        ''' </summary>
        <EvvaLinCommon.DataboundViewProperty(Nothing)>
        Public ReadOnly Property ProcessViewModels As ObservableCollection(Of ProcessViewModel)
            Get
                Dim result As ObservableCollection(Of ProcessViewModel) = Nothing

                If _processViewModels.TryGetValue(ObjectId, result) Then
                    Return result
                End If

                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ProcessDefinitions As ObservableCollection(Of ProcessDefinition)
            Get
                Dim result As ObservableCollection(Of ProcessDefinition) = Nothing

                If _processDefinitions.TryGetValue(ObjectId, result) Then
                    Return result
                End If

                Return Nothing
            End Get
        End Property

        Private _selectedProcess As ProcessViewModel

        ''' <summary>
        ''' ChangePage sets this after sorting when a specific row must be focused, such as the row
        ''' chosen by a top-three command.
        ''' </summary>
        Public Property SelectedProcess As ProcessViewModel
            Get
                Return _selectedProcess
            End Get
            Set(value As ProcessViewModel)
                SetProperty(_selectedProcess, value)
            End Set
        End Property

        Private _selectedProcesses As New ObservableCollection(Of ProcessViewModel)

        Public ReadOnly Property SelectedProcesses As ObservableCollection(Of ProcessViewModel)
            Get
                Return _selectedProcesses
            End Get
        End Property

        ''' <summary>
        ''' IsCpuSelected and IsMemorySelected mirror Page. ChangePage sets both on every call, so
        ''' exactly one of them is True afterwards.
        ''' </summary>
        Private _isCpuSelected As Boolean = True

        Public Property IsCpuSelected As Boolean
            Get
                Return _isCpuSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isCpuSelected, value)
            End Set
        End Property

        Private _isMemorySelected As Boolean = False

        Public Property IsMemorySelected As Boolean
            Get
                Return _isMemorySelected
            End Get
            Set(value As Boolean)
                SetProperty(_isMemorySelected, value)
            End Set
        End Property

        Private _canUpdateLockdown As Boolean

        ''' <summary>
        ''' The stored flag counts only when the user has AllowSysConfig system access or may run
        ''' cDatabaseWriteDefinitionEx. With neither, the getter returns False whatever the
        ''' LockState setter stored.
        ''' </summary>
        Public Property CanUpdateLockdown As Boolean
            Get
                If Not g_Permissions.SystemAccess(UserPermissions.AllowSysConfig) AndAlso
                   Not g_CommandSec.CheckCommand(RemoteCommandIDs.cDatabaseWriteDefinitionEx) Then
                    Return False
                End If
                Return _canUpdateLockdown
            End Get
            Set(value As Boolean)
                SetProperty(_canUpdateLockdown, value)
            End Set
        End Property

        <DataTileBackingField>
        Private _lockTexts As IDictionary(Of Integer, String) = New Concurrent.ConcurrentDictionary(Of Integer, String)

        ''' <summary>
        ''' On the first read for an ObjectId, the caption is seeded from
        ''' GeneralComputerInfo.InLockdown: the unlock caption if the computer is already locked
        ''' down, the prepare caption otherwise. Later values come from the LockState setter.
        ''' </summary>
        Public Property LockText As String
            Get
                If Not _lockTexts.ContainsKey(Me.ObjectId) Then
                    If Me.GeneralComputerInfo.InLockdown Then
                        _lockTexts.Add(Me.ObjectId, _unlockText)
                    Else
                        _lockTexts.Add(Me.ObjectId, _prepareLockdownText)
                    End If
                End If

                Return _lockTexts(Me.ObjectId)
            End Get
            Set(value As String)
                If _lockTexts.ContainsKey(Me.ObjectId) Then
                    _lockTexts(Me.ObjectId) = value
                Else
                    _lockTexts.Add(Me.ObjectId, value)
                End If
                Me.NotifyPropertyChanged(_lockTexts)
            End Set
        End Property

        <DataTileBackingField>
        Private _lockStates As IDictionary(Of Integer, Boolean?) = New Concurrent.ConcurrentDictionary(Of Integer, Boolean?)

        ''' <summary>
        ''' Three-state lockdown editing state for each ObjectId. Nothing means not editing, True
        ''' means the user is ticking processes to keep, and False means lockdown was entered. It
        ''' reads Nothing for an ObjectId that was never set.
        ''' </summary>
        Public Property LockState As Boolean?
            Get
                If _lockStates.ContainsKey(Me.ObjectId) Then
                    Return _lockStates(Me.ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean?)
                If _lockStates.ContainsKey(Me.ObjectId) Then
                    _lockStates(Me.ObjectId) = value
                Else
                    _lockStates.Add(Me.ObjectId, value)
                End If

                ' Each state sets the button caption and whether an update may be sent. For
                ' example, setting True shows the unlock caption and allows updates. Setting False
                ' first shows the enter-lockdown message dialog, then switches to the lockdown
                ' caption and blocks updates.
                If Not value.HasValue Then
                    Me.LockText = _prepareLockdownText
                    Me.CanUpdateLockdown = False
                ElseIf value Then
                    Me.LockText = _unlockText
                    Me.CanUpdateLockdown = True
                Else
                    DialogService.ShowDialog(LocalizationService.Instance.GetString("ProcessesTile", "EnterLockdownMessage", True),
                                             _prepareLockdownText,
                                             IDialogService.DialogButtons.OK,
                                             Nothing)
                    Me.LockText = _enterLockdownText
                    Me.CanUpdateLockdown = False
                End If

                ' CanSelectProcesses is derived from LockState, so it has to be notified here by
                ' name.
                Me.NotifyPropertyChanged(_lockStates)
                Me.NotifyPropertyChanged(NameOf(CanSelectProcesses))
            End Set
        End Property

        Private _canSelectProcesses As Boolean

        ''' <summary>
        ''' Rows can be ticked only while LockState has a value, that is, True or False.
        ''' </summary>
        Public ReadOnly Property CanSelectProcesses As Boolean
            Get
                Return Me.LockState.HasValue
            End Get
        End Property

        <DataTileBackingField>
        Private _lockingDownDisplayTexts As IDictionary(Of Integer, String) = New Concurrent.ConcurrentDictionary(Of Integer, String)

        ''' <summary>
        ''' Status line for lockdown progress, per ObjectId. It gets the locking-down or updating
        ''' text when a command is sent, and the locked-down or failed text from
        ''' ReceivedModifiedCommand. It is Nothing until first set.
        ''' </summary>
        Public Property LockingDownDisplayText As String
            Get
                If _lockingDownDisplayTexts.ContainsKey(Me.ObjectId) Then
                    Return _lockingDownDisplayTexts(Me.ObjectId)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                If _lockingDownDisplayTexts.ContainsKey(Me.ObjectId) Then
                    _lockingDownDisplayTexts(Me.ObjectId) = value
                Else
                    _lockingDownDisplayTexts.Add(Me.ObjectId, value)
                End If
                Me.NotifyPropertyChanged(_lockingDownDisplayTexts)
            End Set
        End Property

        ''' <summary>
        ''' True while the information field is not being edited. ToggleInformationEditModeAction
        ''' flips it and SaveInformationAction sets it back to True.
        ''' </summary>
        Private _isInfoReadOnly As Boolean = True

        Public Property IsInfoReadOnly As Boolean
            Get
                Return _isInfoReadOnly
            End Get
            Set(value As Boolean)
                SetProperty(_isInfoReadOnly, value)
            End Set
        End Property

        ''' <summary>
        ''' Requires both the ViewProcesses right on this computer and permission for the
        ''' cRunAuditResends command.
        ''' </summary>
        Public ReadOnly Property CanResendInventory As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.ViewProcesses, Me.ObjectId) AndAlso
                    g_CommandSec.CheckCommand(RemoteCommandIDs.cRunAuditResends) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Requires both the ViewProcesses right on this computer and permission for the
        ''' cProcessKillName command.
        ''' </summary>
        Public ReadOnly Property CanEndProcess As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.ViewProcesses, Me.ObjectId) AndAlso
                    g_CommandSec.CheckCommand(RemoteCommandIDs.cProcessKillName) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Requires the ViewProcesses right plus cDatabaseWriteDefinitionEx, the command whose
        ''' results ReceivedModifiedCommand treats as lockdown results.
        ''' </summary>
        Public ReadOnly Property CanToggleLockDown As Boolean
            Get
                If g_Permissions.ComputerAccess(ComputerPermissions.ViewProcesses, Me.ObjectId) AndAlso
                    g_CommandSec.CheckCommand(RemoteCommandIDs.cDatabaseWriteDefinitionEx) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property HasAppListPermission As Boolean
            Get
                Return g_Permissions.SystemAccess(UserPermissions.AccessAppList)
            End Get
        End Property

        Private _filterCriteria As CriteriaOperator
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return Me._filterCriteria
            End Get
            Set(value As CriteriaOperator)
                Me.SetProperty(Me._filterCriteria, value)
            End Set
        End Property

        ''' <summary>
        ''' Builds a DevExpress criteria with two positional parameters bound to the same text, so a
        ''' row matches when its ProcessName or its Information contains the text. For example,
        ''' "svc" keeps a row named "svchost". An empty or Nothing string clears the filter.
        ''' </summary>
        Public WriteOnly Property FilterString As String
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Me.FilterCriteria = Nothing
                Else
                    Me.FilterCriteria = CriteriaOperator.Parse("Contains([ProcessName], ?) or Contains([Information], ?)", value, value)
                End If
            End Set
        End Property

#End Region

#Region "Commands"

#Region "Page"

        Private _changeToCpuCommand As ICommand = New RelayCommand(AddressOf ChangeToCpuAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ChangeToCpuCommand As ICommand
            Get
                Return _changeToCpuCommand
            End Get
        End Property

        ''' <summary>
        ''' Both page commands go through ChangePage, which re-sorts the rows because the Value sort
        ''' key depends on the page.
        ''' </summary>
        Private Sub ChangeToCpuAction(param As Object)
            Me.ChangePage(ProcessesDataTilePage.Cpu)
        End Sub

        Private _changeToMemoryCommand As ICommand = New RelayCommand(AddressOf ChangeToMemoryAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ChangeToMemoryCommand As ICommand
            Get
                Return _changeToMemoryCommand
            End Get
        End Property

        Private Sub ChangeToMemoryAction(param As Object)
            Me.ChangePage(ProcessesDataTilePage.Memory)
        End Sub

#End Region

#Region "Context Menu"

        Private _endProcessCommand As ICommand = New RelayCommand(AddressOf EndProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property EndProcessCommand As ICommand
            Get
                Return _endProcessCommand
            End Get
        End Property

        ''' <summary>
        ''' param is the grid's list of selected items. One end-process message is published per
        ''' selected row, addressed by ProcId. An inventory resend is then requested; when a
        ''' completed cRunAuditResends result arrives, ReceivedModifiedCommand reloads.
        ''' </summary>
        Private Sub EndProcessAction(param As Object)
            If param Is Nothing Then
                Exit Sub
            End If

            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(param)
            If selected_items.Count = 0 Then
                Exit Sub
            End If

            For Each process As ProcessViewModel In selected_items
                Me.MessagingService.Publish(
                    RemoteCommandMessageEncoder.CreateEndProcessRemoteCommandMessage(Me.ObjectId,
                                                                                     TargetTypes.Computer,
                                                                                     process.ProcId))
            Next

            Me.ResendInventoryCommand.Execute(Nothing)
        End Sub

        Private _endProcessByNameCommand As ICommand = New RelayCommand(AddressOf EndProcessByNameAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property EndProcessByNameCommand As ICommand
            Get
                Return _endProcessByNameCommand
            End Get
        End Property

        ''' <summary>
        ''' Same flow as EndProcessAction, except that each message carries ProcessName instead of
        ''' ProcId. Two selected rows with the same name therefore produce two identical messages.
        ''' </summary>
        Private Sub EndProcessByNameAction(param As Object)
            If param Is Nothing Then
                Exit Sub
            End If

            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(param)
            If selected_items.Count = 0 Then
                Exit Sub
            End If

            For Each process As ProcessViewModel In selected_items
                Me.MessagingService.Publish(
                    RemoteCommandMessageEncoder.CreateEndProcessByNameRemoteCommandMessage(Me.ObjectId,
                                                                                           TargetTypes.Computer,
                                                                                           process.ProcessName))
            Next

            Me.ResendInventoryCommand.Execute(Nothing)
        End Sub

        Private _classifyBenevolentProcessCommand As ICommand = New RelayCommand(AddressOf ClassifyBenevolentProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ClassifyBenevolentProcessCommand As ICommand
            Get
                Return _classifyBenevolentProcessCommand
            End Get
        End Property

        ''' <summary>
        ''' The classify commands take a single ProcessViewModel, not a list. Any other parameter
        ''' type makes CType throw.
        ''' </summary>
        Private Sub ClassifyBenevolentProcessAction(param As Object)
            ClassifyProcess(CType(param, ProcessViewModel), ProcessClassification.Benevolent)
        End Sub

        Private _classifyAmbivalentProcessCommand As ICommand = New RelayCommand(AddressOf ClassifyAmbivalentProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ClassifyAmbivalentProcessCommand As ICommand
            Get
                Return _classifyAmbivalentProcessCommand
            End Get
        End Property

        Private Sub ClassifyAmbivalentProcessAction(param As Object)
            ClassifyProcess(CType(param, ProcessViewModel), ProcessClassification.Ambivalent)
        End Sub

        Private _classifyMalevolentProcessCommand As ICommand = New RelayCommand(AddressOf ClassifyMalevolentProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ClassifyMalevolentProcessCommand As ICommand
            Get
                Return _classifyMalevolentProcessCommand
            End Get
        End Property

        Private Sub ClassifyMalevolentProcessAction(param As Object)
            ClassifyProcess(CType(param, ProcessViewModel), ProcessClassification.Malevolent)
        End Sub

        Private _clearClassificationProcessCommand As ICommand = New RelayCommand(AddressOf ClearClassificationProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ClearClassificationProcessCommand As ICommand
            Get
                Return _clearClassificationProcessCommand
            End Get
        End Property

        ''' <summary>
        ''' Clearing passes the enumeration value 0 rather than a named member.
        ''' </summary>
        Private Sub ClearClassificationProcessAction(param As Object)
            ClassifyProcess(CType(param, ProcessViewModel), 0)
        End Sub

        ''' <summary>
        ''' Updates the row first, so the grid shows the new classification at once, then publishes
        ''' a ClassifyMessage with the object, process and definition ids. Tags is read only after
        ''' Publish returns. A tag added while the message is handled becomes the row's Information
        ''' and also resets ChangedInformation; with no tags, both stay as they were.
        ''' </summary>
        Private Sub ClassifyProcess(processVM As ProcessViewModel, classification As ProcessClassification)
            processVM.Classification = classification

            Dim msg As New ClassifyMessage(Me.ObjectId,
                                    processVM.ProcessId,
                                    processVM.ProcessDefinitionId,
                                    processVM.Classification)

            Me.MessagingService.Publish(msg)

            If msg.Tags.Count > 0 Then
                processVM.Information = msg.Tags.First
                processVM.ChangedInformation = processVM.Information
            End If
        End Sub

        Private _createProcessMonitorCommand As ICommand = New RelayCommand(AddressOf CreateProcessMonitorAction,
                                                                 Function() Classes.UtilityMethods.CheckComputerPermission(ComputerPermissions.ManageMonitors, Me.ObjectId))

        Public ReadOnly Property CreateProcessMonitorCommand As ICommand
            Get
                Return Me._createProcessMonitorCommand
            End Get
        End Property

        ''' <summary>
        ''' Asks once for confirmation, then for each selected process publishes a
        ''' CreateProcessMonitorMessage and offers to open the agent window. Only a No answer to the
        ''' first dialog cancels the whole action; any other result continues.
        ''' </summary>
        Private Sub CreateProcessMonitorAction(param As Object)
            If param Is Nothing Then
                Exit Sub
            End If

            Dim selected_items As IList =
                    CType(param, IList)

            If selected_items.Count = 0 Then
                Exit Sub
            End If

            ' items is a lazy cast sequence, so an element that is not a ProcessViewModel throws
            ' when the sequence is counted or enumerated.
            Dim items = selected_items.Cast(Of ProcessViewModel)()
            Dim count = items.Count

            If Me.DialogService.ShowDialog(
                LocalizationService.Instance.GetString("ProcessesTile", "CreateProcessMonitorMessage", True),
                LocalizationService.Instance.GetString("ProcessesTile", "CreateProcessMonitor", True),
                IDialogService.DialogButtons.YesNo,
                Nothing) =
                IDialogService.DialogResult.No Then
                Exit Sub
            End If

            For Each process As ProcessViewModel In items

                Dim msg As New CreateProcessMonitorMessage(Me.ObjectId, process.ProcessName)
                Me.MessagingService.Publish(msg)

                ' The agent to open is the one with the latest last_date among agents whose name
                ' begins with PROC-. It is queried right after the create message is published,
                ' and Convert.ToInt32 turns the returned value into the id passed to
                ' OpenWindow_Agent.
                Dim agentName As String = ""
                Dim sql As String = "SELECT agentid FROM agents WHERE last_date=(SELECT MAX(last_date) FROM agents WHERE NAME Like 'PROC-%');"
                Dim agentId As Integer = Convert.ToInt32(objdbCMD.GetValue(sql, "-9999", False))

                ' If looking up or formatting the localized template throws, a built-in English
                ' template with the same {0} placeholder is used instead.
                Try
                    agentName = String.Format(LocalizationService.Instance.GetString("ProcessesTile", "OpenProcessMonitorMessage", True), process.ProcessName)
                Catch
                    agentName = String.Format("Do you want to open the {0} monitor for further configuration?", process.ProcessName)
                End Try

                If Me.DialogService.ShowDialog(
                        agentName,
                        LocalizationService.Instance.GetString("ProcessesTile", "OpenProcessMonitor", True),
                        IDialogService.DialogButtons.YesNo,
                        Nothing) =
                        IDialogService.DialogResult.Yes Then objFrmMain.OpenWindow_Agent(Nothing,
                                       Nothing,
                                       agentId)
            Next
        End Sub

        Private _toggleLockDownEditModeCommand As ICommand = New RelayCommand(AddressOf ToggleLockDownEditModeAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ToggleLockDownEditModeCommand As ICommand
            Get
                Return _toggleLockDownEditModeCommand
            End Get
        End Property

        ''' <summary>
        ''' When not editing, asks the computer for its current lockdown list with GetCurrent and no
        ''' names. When editing (True), sends a Blank lockdown command carrying the names of the
        ''' ticked rows and shows the locking-down text. When locked down (False), it does nothing.
        ''' The name query is lazy, so ticks are read when the encoder enumerates it.
        ''' </summary>
        Private Sub ToggleLockDownEditModeAction(param As Object)
            Dim lockdown_command As IRemoteCommandMessage

            If Not Me.LockState.HasValue Then
                lockdown_command = RemoteCommandMessageEncoder.CreateProcessLockdownRemoteCommandMessage(
                    Me.ObjectId,
                    TargetTypes.Computer,
                    LockdownCommandType.GetCurrent,
                    Nothing)
            ElseIf Me.LockState.Value Then
                lockdown_command = RemoteCommandMessageEncoder.CreateProcessLockdownRemoteCommandMessage(
                    Me.ObjectId,
                    TargetTypes.Computer,
                    LockdownCommandType.Blank,
                    (From p In Me.ProcessViewModels
                     Where p.IsSelected
                     Select p.ProcessName))

                Me.LockingDownDisplayText = LockingDownText
            Else
                Exit Sub
            End If

            Me.MessagingService.Publish(lockdown_command)
        End Sub

        Private _updateLockdownCommand As ICommand = New RelayCommand(AddressOf UpdateLockdownAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property UpdateLockdownCommand As ICommand
            Get
                Return _updateLockdownCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends a Set lockdown command with the names of the ticked rows, taken from the whole
        ''' stored collection regardless of the grid filter. It then shows the updating text until
        ''' ReceivedModifiedCommand replaces it.
        ''' </summary>
        Private Sub UpdateLockdownAction(param As Object)
            Dim lockdown_command As IRemoteCommandMessage

            lockdown_command = RemoteCommandMessageEncoder.CreateProcessLockdownRemoteCommandMessage(
                Me.ObjectId,
                TargetTypes.Computer,
                LockdownCommandType.Set,
                (From p In Me.ProcessViewModels
                 Where p.IsSelected
                 Select p.ProcessName))

            Me.MessagingService.Publish(lockdown_command)

            Me.LockingDownDisplayText = UpdatingLockdownText
        End Sub

        Private _selectTopThreeCpuCommand As ICommand = New RelayCommand(AddressOf SelectTopThreeCpuAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property SelectTopThreeCpuCommand As ICommand
            Get
                Return _selectTopThreeCpuCommand
            End Get
        End Property

        Private _selectTopThreeMemoryCommand As ICommand = New RelayCommand(AddressOf SelectTopThreeMemoryAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property SelectTopThreeMemoryCommand As ICommand
            Get
                Return _selectTopThreeMemoryCommand
            End Get
        End Property

        Private _resendInventoryCommand As ICommand = New RelayCommand(AddressOf ResendInventoryAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ResendInventoryCommand As ICommand
            Get
                Return _resendInventoryCommand
            End Get
        End Property

        ''' <summary>
        ''' DataAccessDate is stamped with the local time before the resend request is published.
        ''' </summary>
        Private Sub ResendInventoryAction(sender As Object)
            Me.DataAccessDate = Now
            Me.MessagingService.Publish(
                RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(Me.ObjectId,
                                                                                      TargetTypes.Computer,
                                                                                      InventoryTypes.Process))
        End Sub

        Private _checkAllCommand As ICommand = New RelayCommand(AddressOf CheckAllAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property CheckAllCommand As ICommand
            Get
                Return _checkAllCommand
            End Get
        End Property

        ''' <summary>
        ''' Ticks every row of the current ObjectId. The lockdown commands read these ticks through
        ''' IsSelected.
        ''' </summary>
        Private Sub CheckAllAction(sender As Object)
            For Each process As ProcessViewModel In Me.ProcessViewModels
                process.IsSelected = True
            Next
        End Sub

        Private _copyTextCommand As ICommand = New RelayCommand(AddressOf CopyTextAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property CopyTextCommand As ICommand
            Get
                Return _copyTextCommand
            End Get
        End Property

        ''' <summary>
        ''' Copies the selected names joined by a comma and a space. For example, rows a.exe and
        ''' b.exe give "a.exe, b.exe". An empty selection leaves the clipboard untouched.
        ''' </summary>
        Private Sub CopyTextAction(sender As Object)
            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(sender)
            If selected_items.Count = 0 Then
                Exit Sub
            End If

            Dim places As String = ", "
            System.Windows.Clipboard.SetText(String.Join(places, selected_items.Select(Function(p) p.ProcessName)))
        End Sub

        Private _toggleInformationEditModeCommand As ICommand = New RelayCommand(AddressOf ToggleInformationEditModeAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ToggleInformationEditModeCommand As ICommand
            Get
                Return _toggleInformationEditModeCommand
            End Get
        End Property

        ''' <summary>
        ''' Flips edit mode first. When the flip returns to read-only, the first selected row's
        ''' unsaved ChangedInformation is discarded by copying Information back into it. Entering
        ''' edit mode changes no row.
        ''' </summary>
        Private Sub ToggleInformationEditModeAction(sender As Object)
            Me.IsInfoReadOnly = Not Me.IsInfoReadOnly

            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(sender)
            Dim processVM As ProcessViewModel =
                If(selected_items Is Nothing OrElse selected_items.Count = 0,
                   Nothing,
                   selected_items.First)

            If Me.IsInfoReadOnly AndAlso processVM IsNot Nothing Then
                processVM.ChangedInformation = processVM.Information
            End If
        End Sub

        Private _clearInformationCommand As ICommand = New RelayCommand(AddressOf ClearInformationAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property ClearInformationCommand As ICommand
            Get
                Return _clearInformationCommand
            End Get
        End Property

        ''' <summary>
        ''' Clears only the displayed Information of the first selected row. ChangedInformation and
        ''' any stored data stay untouched.
        ''' </summary>
        Private Sub ClearInformationAction(sender As Object)
            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(sender)
            Dim processVM As ProcessViewModel =
                If(selected_items Is Nothing OrElse selected_items.Count = 0,
                   Nothing,
                   selected_items.First)

            If processVM IsNot Nothing Then
                processVM.Information = String.Empty
            End If
        End Sub

        Private _saveInformationCommand As ICommand = New RelayCommand(AddressOf SaveInformationAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property SaveInformationCommand As ICommand
            Get
                Return _saveInformationCommand
            End Get
        End Property

        ''' <summary>
        ''' Publishes the edited text of the first selected row together with its definition id and
        ''' name, leaves edit mode, and then commits the edit locally. With no selection nothing
        ''' happens, and edit mode stays as it was.
        ''' </summary>
        Private Sub SaveInformationAction(sender As Object)

            Dim selected_items As IList(Of ProcessViewModel) = GetSelectedItems(sender)
            Dim processVM As ProcessViewModel =
                If(selected_items Is Nothing OrElse selected_items.Count = 0,
                   Nothing,
                   selected_items.First)

            If processVM IsNot Nothing Then
                Me.MessagingService.Publish(
                    New UpdateInformationMessage(processVM.ProcessDefinitionId, processVM.ProcessName, processVM.ChangedInformation))

                Me.IsInfoReadOnly = True
                processVM.Information = processVM.ChangedInformation
            End If
        End Sub

        Private _searchProcessCommand As ICommand = New RelayCommand(AddressOf SearchProcessAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property SearchProcessCommand As ICommand
            Get
                Return _searchProcessCommand
            End Get
        End Property

        ''' <summary>
        ''' The parameter must implement ISearchEngineItem, or DirectCast throws.
        ''' </summary>
        Private Sub SearchProcessAction(sender As Object)
            If sender Is Nothing Then
                Exit Sub
            End If
            MireVia.ComputerScreen.Classes.UtilityMethods.OpenSearchEngineForItem(DirectCast(sender, ISearchEngineItem))
        End Sub

        Private _sortProcessesCommand As ICommand = New RelayCommand(AddressOf SortProcessesAction, Nothing, Nothing, False, Nothing)

        Public ReadOnly Property SortProcessesCommand As ICommand
            Get
                Return _sortProcessesCommand
            End Get
        End Property

        ''' <summary>
        ''' Choosing the current sort type reverses the direction; choosing another type switches to
        ''' it and starts descending. For example, from Value descending, Name gives Name
        ''' descending, and a second Name gives Name ascending. The list is then re-sorted through
        ''' ChangePage on the current page.
        ''' </summary>
        Private Sub SortProcessesAction(sender As Object)
            If sender Is Nothing Then
                Exit Sub
            End If

            Dim type As SortTypes = DirectCast(sender, SortTypes)

            If type = SortType Then
                SortOrderDescending = Not SortOrderDescending
            Else
                SortType = type
                SortOrderDescending = True
            End If

            ChangePage(Page)
        End Sub

        Public Property SortOrderDescending As Boolean = True

        Public Property SortType As SortTypes = SortTypes.Value

#End Region

#End Region

        ''' <summary>
        ''' Subscribes to ModifiedMessage so that remote command results reach
        ''' ReceivedModifiedCommand, which filters them by ObjectId.
        ''' </summary>
        Public Sub New(
            generalComputerInfo As GeneralComputerInfo,
            unitOfWorkFactory As IUnitOfWorkFactory,
            dialogService As IDialogService)

            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

            Me.MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
        End Sub

#Region "Methods"

        ''' <summary>
        ''' Copies a non-generic selection list into a new list of ProcessViewModel. An element of
        ''' any other type throws InvalidCastException.
        ''' </summary>
        Private Function GetSelectedItems(collection As Object) As IList(Of ProcessViewModel)
            Return CType(collection, IList).Cast(Of ProcessViewModel)().ToList()
        End Function

        ''' <summary>
        ''' Sets the page flags. Then, if rows are loaded, it replaces the stored collection with a
        ''' re-sorted copy and raises ProcessViewModels so the grid rebinds. The optional row is
        ''' selected after sorting; passing Nothing keeps the current selection.
        ''' </summary>
        Private Sub ChangePage(newPage As ProcessesDataTilePage, Optional selectProcess As ProcessViewModel = Nothing)

            Me.Page = newPage
            Me.IsCpuSelected = newPage = ProcessesDataTilePage.Cpu
            Me.IsMemorySelected = newPage = ProcessesDataTilePage.Memory

            If Me.ProcessViewModels IsNot Nothing Then

                Dim models As ObservableCollection(Of ProcessViewModel) = Me.ProcessViewModels
                models = Me.SortProcesses(models)
                Me._processViewModels.AddOrUpdate(Me.ObjectId, models, Function() models)

                If selectProcess IsNot Nothing Then
                    Me.SelectedProcess = selectProcess
                End If

                Me.NotifyPropertyChanged(NameOf(ProcessesMaximizedDataTileViewModel.ProcessViewModels))
            End If
        End Sub

        ''' <summary>
        ''' Returns a new collection built from the ordered sequence, or the same instance when
        ''' SortType matches no case. Value sorts by CPUPercent on the Cpu page and by MemoryUsage
        ''' otherwise. Classification sorts by the enum's integer value, so descending order puts
        ''' higher values first.
        ''' </summary>
        Private Function SortProcesses(ByVal models As ObservableCollection(Of ProcessViewModel)) As ObservableCollection(Of ProcessViewModel)
            'sort
            Select Case Me.SortType
                Case SortTypes.Value
                    If Me.SortOrderDescending Then
                        If Page = ProcessesDataTilePage.Cpu Then
                            models = New ObservableCollection(Of ProcessViewModel)(models.OrderByDescending(Function(pvm) pvm.CPUPercent))
                        Else
                            models = New ObservableCollection(Of ProcessViewModel)(models.OrderByDescending(Function(pvm) pvm.MemoryUsage))
                        End If
                    Else
                        If Page = ProcessesDataTilePage.Cpu Then
                            models = New ObservableCollection(Of ProcessViewModel)(models.OrderBy(Function(pvm) pvm.CPUPercent))
                        Else
                            models = New ObservableCollection(Of ProcessViewModel)(models.OrderBy(Function(pvm) pvm.MemoryUsage))
                        End If
                    End If

                Case SortTypes.Name
                    If Me.SortOrderDescending Then
                        models = New ObservableCollection(Of ProcessViewModel)(models.OrderByDescending(Function(pvm) pvm.ProcessName))
                    Else
                        models = New ObservableCollection(Of ProcessViewModel)(models.OrderBy(Function(pvm) pvm.ProcessName))
                    End If

                Case SortTypes.Classification
                    If Me.SortOrderDescending Then
                        models = New ObservableCollection(Of ProcessViewModel)(models.OrderByDescending(Function(pvm) CInt(pvm.Classification)))
                    Else
                        models = New ObservableCollection(Of ProcessViewModel)(models.OrderBy(Function(pvm) CInt(pvm.Classification)))
                    End If
            End Select

            Return models
        End Function

        ''' <summary>
        ''' The parameter must be a boxed Long holding a ProcessId; DirectCast fails for an Integer
        ''' or a string.
        ''' </summary>
        Private Async Sub SelectTopThreeCpuAction(param As Object)
            Await SelectTopThreeCoreAsync(DirectCast(param, Long), ProcessesDataTilePage.Cpu)
        End Sub

        Private Async Sub SelectTopThreeMemoryAction(param As Object)
            Await SelectTopThreeCoreAsync(DirectCast(param, Long), ProcessesDataTilePage.Memory)
        End Sub

        ''' <summary>
        ''' Holds _loadLock while it makes sure rows exist for the current ObjectId, loading
        ''' definitions and then processes if needed. It then switches to the target page with the
        ''' row whose ProcessId equals id selected. If no row matches, FirstOrDefault gives Nothing
        ''' and the page changes without touching the selection.
        ''' </summary>
        Private Async Function SelectTopThreeCoreAsync(id As Long, targetPage As ProcessesDataTilePage) As Task
            Await _loadLock.WaitAsync()
            Try
                Dim process As ProcessViewModel

                If Not _processViewModels.ContainsKey(Me.ObjectId) Then
                    ' GetProcesses reads Me.ProcessDefinitions, so they are loaded first.
                    If Me.ProcessDefinitions Is Nothing Then
                        Dim definitions As ObservableCollection(Of ProcessDefinition) = Await Me.GetProcessDefinitions(Me.GetUnitOfWork)
                        Me._processDefinitions.AddOrUpdate(Me.ObjectId,
                                                           definitions,
                                                           Function() definitions)
                    End If
                    ' TryAdd does not overwrite an entry that already exists, and the rows are
                    ' sorted before they are stored.
                    _processViewModels.TryAdd(Me.ObjectId, Me.SortProcesses(Await Me.GetProcesses(Me.GetUnitOfWork)))
                End If

                process = (From p In Me.ProcessViewModels Where p.ProcessId = id).FirstOrDefault
                ChangePage(targetPage, process)
            Finally
                _loadLock.Release()
            End Try
        End Function

        ''' <summary>
        ''' For paths longer than four characters, the definition must match twice: its Exename must
        ''' appear, ignoring case, in the last backslash-separated part of the path, and its
        ''' ProcName must equal the row's name. For example, C:\Tools\agent.exe matches Exename
        ''' agent but not other. Shorter paths use the name test alone.
        ''' </summary>
        Private Function CheckProcessMatch(processDefinition As ProcessDefinition, processViewModel As ProcessViewModel) As Boolean
            If processViewModel.Path.Length > 4 Then
                Dim path_parts As String() = processViewModel.Path.Split("\"c)
                Return (path_parts(path_parts.Length - 1).IndexOf(processDefinition.Exename, StringComparison.InvariantCultureIgnoreCase) <> -1 AndAlso
                        processDefinition.ProcName.Equals(processViewModel.ProcessName, StringComparison.InvariantCultureIgnoreCase))
            End If

            Return processDefinition.ProcName.Equals(processViewModel.ProcessName, StringComparison.InvariantCultureIgnoreCase)
        End Function

        ''' <summary>
        ''' Reloads definitions and rows when getNewData is True or when nothing is stored for the
        ''' current ObjectId. Definitions come first because GetProcesses matches against them.
        ''' Exceptions are logged, not rethrown. The Finally block releases the lock, raises the
        ''' view properties and re-sorts through ChangePage even after a failure.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                                         Optional ignoreThrottle As Boolean = False) As Task

            Me.DataAccessDate = DateTime.Now

            Try
                Await Me._loadLock.WaitAsync()

                Dim unitOfWork = Me.GetUnitOfWork()

                If getNewData OrElse Me.ProcessDefinitions Is Nothing Then
                    Dim definitions As ObservableCollection(Of ProcessDefinition) = Await Me.GetProcessDefinitions(unitOfWork)
                    Me._processDefinitions.AddOrUpdate(Me.ObjectId,
                                                       definitions,
                                                       Function() definitions)
                End If

                If getNewData OrElse Me.ProcessViewModels Is Nothing Then

                    Dim models As ObservableCollection(Of ProcessViewModel) = Await Me.GetProcesses(unitOfWork)

                    ' perform sorts here
                    models = Me.SortProcesses(models)
                    Me._processViewModels.AddOrUpdate(Me.ObjectId, models, Function() models)
                End If

                ' The last inventory run date is looked up with the cRunAuditResends command id.
                ' It is fetched once per ObjectId, and a stored date is refreshed only when
                ' getNewData is True.
                If Not Me._inventoryDates.ContainsKey(Me.ObjectId) Then
                    Me._inventoryDates.Add(Me.ObjectId,
                                           Await Classes.UtilityMethods.GetLastInventoryRunDate(
                                               Me.ObjectId,
                                               RemoteCommandIDs.cRunAuditResends))

                ElseIf getNewData Then
                    Me._inventoryDates(Me.ObjectId) =
                        Await Classes.UtilityMethods.GetLastInventoryRunDate(
                            Me.ObjectId,
                            RemoteCommandIDs.cRunAuditResends)

                End If

            Catch ex As Exception
                Classes.UtilityMethods.LogException("ProcessesMaximizedTile.SetProperties", ex, False)
            Finally
                Me._loadLock.Release()

                Me.NotifyViewPropertiesChanged()

                ChangePage(Page)
            End Try
        End Function

        ''' <summary>
        ''' Copies the definitions for the current ObjectId into a new collection.
        ''' </summary>
        Private Async Function GetProcessDefinitions(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProcessDefinition))
            Dim models As ObservableCollection(Of ProcessDefinition)

            Dim collection = Await uow.ProcessDefinitions.GetProcessDefinitionsForComputer(Me.ObjectId)

            models = New ObservableCollection(Of ProcessDefinition)(collection)

            Return models
        End Function

        ''' <summary>
        ''' Builds one row per stored process and fills its definition fields from
        ''' Me.ProcessDefinitions for the current ObjectId, which must already be loaded.
        ''' </summary>
        Private Async Function GetProcesses(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProcessViewModel))
            Dim models As ObservableCollection(Of ProcessViewModel)

            ' MemSize is divided by 1024 with integer division below, so 5000 becomes 4 and any
            ' value under 1024 becomes 0.
            Dim list As List(Of EvvaLin.Data.Access.Models.Process) = Await uow.Processes.GetProcesses(Me.ObjectId)

            ' Creates the models and then updates their process definitions
            models = New ObservableCollection(Of ProcessViewModel)(list.Select(
                        Function(p) New ProcessViewModel() With {
                            .ProcessId = p.ProcessID,
                            .ProcId = p.ProcID,
                            .ProcessName = p.Name,
                            .CPUPercent = p.CPUTime,
                            .MemoryUsage = p.MemSize \ 1024,
                            .Priority = p.Priority,
                            .Path = p.ProcPath,
                            .CreationDateString = p.CreationDate,
                            .Modules = p.Modules
                        }))

            ' Each row keeps only the definitions whose ProcName equals its name, ignoring case.
            ' The first of them supplies the definition id, Information and Classification; with
            ' none, the row gets Nothing, an empty string and Unknown. ChangedInformation starts
            ' equal to Information, so edit mode begins with the stored text.
            For Each pvm In models
                pvm.ProcessDefinitions = New ObservableCollection(Of ProcessDefinition)(
                                    Me.ProcessDefinitions.Where(Function(p) p.ProcName.Equals(pvm.ProcessName, StringComparison.InvariantCultureIgnoreCase)))

                pvm.ProcessDefinitionId = If(pvm.ProcessDefinitions.FirstOrDefault Is Nothing,
                                            CType(Nothing, Integer?),
                                            pvm.ProcessDefinitions.FirstOrDefault.ProcID)

                pvm.Information = If(pvm.ProcessDefinitions.FirstOrDefault Is Nothing,
                                    String.Empty,
                                    pvm.ProcessDefinitions.FirstOrDefault.Information)

                pvm.ChangedInformation = pvm.Information

                pvm.Classification = If(pvm.ProcessDefinitions.FirstOrDefault Is Nothing,
                                        ProcessClassification.Unknown,
                                        pvm.ProcessDefinitions.FirstOrDefault.ProcessClassification)

                ' The row's flag depends only on the cProcessKillName command permission, not on
                ' the per-computer ViewProcesses right that the tile-level CanEndProcess also
                ' requires.
                pvm.CanEndProcess = g_CommandSec.CheckCommand(RemoteCommandIDs.cProcessKillName)

                ' The row's definitions already match by name, so the Any test here is True
                ' whenever the list is non-empty. The associated file is the first definition with
                ' a non-empty Exename that also passes CheckProcessMatch. It stays Nothing without
                ' the ViewFiles right on this computer.
                Dim processDefinition As ProcessDefinition =
                    If(Classes.UtilityMethods.CheckComputerPermission(ComputerPermissions.ViewFiles, Me.ObjectId) _
                            AndAlso pvm.ProcessDefinitions.Any(Function(p) p.ProcName.Equals(pvm.ProcessName,
                                                                                                 StringComparison.InvariantCultureIgnoreCase)),
                            pvm.ProcessDefinitions.FirstOrDefault(Function(p) Not String.IsNullOrEmpty(p.Exename) AndAlso
                                                                          p.ProcName.Equals(pvm.ProcessName,
                                                                                            StringComparison.InvariantCultureIgnoreCase) AndAlso
                                                                          CheckProcessMatch(p, pvm)),
                            Nothing)

                pvm.AssociatedProcessFile = If(
                                        processDefinition IsNot Nothing AndAlso
                                        Classes.UtilityMethods.CheckComputerPermission(ComputerPermissions.ViewFiles, Me.ObjectId),
                                        processDefinition,
                                        Nothing)
            Next

            Return models
        End Function

        ''' <summary>
        ''' Ignores results for other objects. For cDatabaseWriteDefinitionEx it shows the
        ''' locked-down text on Completed or the failed text on Failed, and leaves the text as it is
        ''' for other statuses. InLockdown is set on every status, from whether Parameters is
        ''' non-empty. A completed cRunAuditResends result reloads through Load with both flags
        ''' True.
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(param As Object)
            Dim _command As ModifiedMessage = CType(param, ModifiedMessage)
            If Not _command.TargetId = Me.ObjectId Then
                Exit Sub

            ElseIf _command.RemoteCommandId = RemoteCommandIDs.cDatabaseWriteDefinitionEx Then
                If _command.RemoteCommandStatus = RemoteCommandStatus.Completed Then
                    Me.LockingDownDisplayText = LockedDownText
                ElseIf _command.RemoteCommandStatus = RemoteCommandStatus.Failed Then
                    Me.LockingDownDisplayText = LockdownFailedText
                End If
                Me.GeneralComputerInfo.InLockdown = Not String.IsNullOrEmpty(_command.Parameters)

            ElseIf _command.RemoteCommandId = RemoteCommandIDs.cRunAuditResends AndAlso _command.RemoteCommandStatus = RemoteCommandStatus.Completed Then
                Await Me.Load(True, True)

            End If
        End Sub

#End Region

    End Class


End Namespace
