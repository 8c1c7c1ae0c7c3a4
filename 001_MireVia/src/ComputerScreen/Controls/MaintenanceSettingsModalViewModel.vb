' Backs a modal editor for one computer's maintenance windows. It holds the window list from a
' GeneralComputerInfo, copies the selected window into editable properties, and tracks through
' DataIsDirty whether those edits differ from the selection. Add switches to a blank creation
' state with the list disabled. Save and Delete send requests through MessagingServiceEndpoints
' and then reload the windows from new units of work. Cancel either abandons an add or sets
' CloseSignal. Every reload writes the new list back into the shared GeneralComputerInfo and
' passes each start time through FromServerDate before it is shown.
Option Strict On
Option Explicit On
Option Infer On
Imports System.ComponentModel
Imports System.Windows.Input

Imports IxbeDor.Windows
Imports MireVia.Commands.MessagingServiceEnpoints
Imports MireVia.MessagingService.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports System.Data.SqlClient
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services.WindowService
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor
Imports IxbeDor.Services.WindowService.Enums
Imports EvvaLinCommon

Namespace ComputerScreen.Controls
Public Class MaintenanceSettingsModalViewModel
    Inherits ViewModelBase

    Private objDB As db
    Dim _messagingService As IMessagingService = MessagingService.MessagingService.Instance
    ''' <summary>
    ''' Filters every reload query by computer; it is set in both constructor branches.
    ''' </summary>
    Dim _computerId As Integer = 0
    Private _windowService As IWindowService

    Private _enableListBox As Boolean = True
    Public Property EnableListBox As Boolean
        Get
            Return _enableListBox
        End Get
        Set
            SetProperty(_enableListBox, Value)
        End Set
    End Property

    Private _isAlertSelected As Boolean
    ''' <summary>
    ''' Alerts and scripts checkboxes; each change rechecks the dirty flag through IsDataDirty
    ''' against the combined DisabledType.
    ''' </summary>
    Public Property IsAlertsSelected As Boolean
        Get
            Return _isAlertSelected
        End Get
        Set
            SetProperty(_isAlertSelected, Value)
            IsDataDirty()
        End Set
    End Property

    Private _isScriptSelected As Boolean
    Public Property IsScriptsSelected As Boolean
        Get
            Return _isScriptSelected
        End Get
        Set
            SetProperty(_isScriptSelected, Value)
            IsDataDirty()
        End Set
    End Property

    ''' <summary>
    ''' Packs the two checkboxes into the mode code used by stored windows: alerts only gives 1,
    ''' scripts only 2, both 3, and neither 0, which Save rejects. For example, alerts ticked and
    ''' scripts clear returns 1.
    ''' </summary>
    Public ReadOnly Property DisabledType As Integer
        Get
            If IsAlertsSelected AndAlso IsScriptsSelected Then
                Return 3
            ElseIf IsAlertsSelected Then
                Return 1
            ElseIf IsScriptsSelected Then
                Return 2
            Else
                Return 0
            End If

        End Get
    End Property

    Public Property IsEditing As Boolean = False

    Private _isAdding As Boolean = False
    ''' <summary>
    ''' Setting it true marks the data dirty; setting it false leaves the flag as it is.
    ''' </summary>
    Public Property IsAdding As Boolean
        Get
            Return _isAdding
        End Get
        Set
            SetProperty(_isAdding, Value)
            If IsAdding Then DataIsDirty = True
        End Set
    End Property

    Private _duration As Integer = 60
    ''' <summary>
    ''' Marks the data dirty only when a window is selected and the new value differs from that
    ''' window's Duration; with no selection the value changes without touching the flag. Comments
    ''' and NextDate follow the same rule.
    ''' </summary>
    Public Property Duration As Integer
        Get
            Return _duration
        End Get
        Set
            SetProperty(_duration, Value)
            If Not SelectedMaintenanceMode Is Nothing AndAlso SelectedMaintenanceMode.Duration <> Me.Duration Then
                DataIsDirty = True
            End If
        End Set
    End Property

    Private _comments As String = ""
    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set
            SetProperty(_comments, Value)

            If Not SelectedMaintenanceMode Is Nothing AndAlso Not SelectedMaintenanceMode.Comments = Comments Then
                DataIsDirty = True
            End If
        End Set
    End Property

    Private _queueID As Integer = 0
    Public Property QueueID As Integer
        Get
            Return _queueID
        End Get
        Set
            SetProperty(_queueID, Value)
        End Set
    End Property


    Private Property _isLoading As Boolean = True

    Private _nextDate As DateTime
    <DataboundViewProperty(GetType(DateTime))> _
    Public Property NextDate As DateTime
        Get
            Return _nextDate
        End Get
        Set
            SetProperty(_nextDate, Value)

            ' Compares against the selection's TimeStart, which has already gone through
            ' FromServerDate, so edits are judged in the converted time.
            If Not SelectedMaintenanceMode Is Nothing AndAlso Not SelectedMaintenanceMode.TimeStart = Me.NextDate Then
                DataIsDirty = True
            End If


        End Set
    End Property

    Private _allMaintenanceModes As ICollection(Of ComputerMaintenanceQueue)

    Public Property AllMaintenanceModes As ICollection(Of ComputerMaintenanceQueue)
        Get
            Return _allMaintenanceModes
        End Get
        Set(ByVal value As ICollection(Of ComputerMaintenanceQueue))
            ' A Nothing value keeps the current collection but still raises the change
            ' notification, so bindings refresh either way.
            If Not value Is Nothing Then
                SetProperty(_allMaintenanceModes, value)
            End If
            NotifyPropertyChanged("AllMaintenanceModes")
        End Set
    End Property

    Private _selectedMaintenanceMode As ComputerMaintenanceQueue
    Public Property SelectedMaintenanceMode As ComputerMaintenanceQueue
        Get
            Return _selectedMaintenanceMode
        End Get
        Set
            SetProperty(_selectedMaintenanceMode, Value)

            ' Every assignment, including Nothing, runs SelectionChanged to copy the window into
            ' the editable properties.
            Me.SelectionChanged()
        End Set

    End Property
    Private _areMaintenanceModes As Boolean = True
    Public Property AreMaintenanceModes As Boolean
        Get
            Return _areMaintenanceModes
        End Get
        Set
            SetProperty(_areMaintenanceModes, Value)
        End Set
    End Property

    Private _closeSignal As Boolean
    Public Property CloseSignal As Boolean
        Get
            Return _closeSignal
        End Get
        Set
            SetProperty(_closeSignal, Value)
        End Set
    End Property

    Private _modeUser As Integer
    Public Property ModeUser As Integer
        Get
            Return _modeUser
        End Get
        Set
            SetProperty(_modeUser, Value)
        End Set
    End Property

    Dim _generalComputerInfo As GeneralComputerInfo
    Private _unitOfWorkFactory As IUnitOfWorkFactory

    Public Sub New(ByVal computerid As Integer, ByVal generalComputerInfo As GeneralComputerInfo, ByRef UnitOfWorkFactory As IUnitOfWorkFactory)
        objDB = objdbfrm
        _generalComputerInfo = generalComputerInfo
        _unitOfWorkFactory = UnitOfWorkFactory

        ' With no stored windows the dialog starts in creation state: start time now, 60 minutes,
        ' the current user, alerts only, and DataIsDirty already true.
        If generalComputerInfo.ComputerMaintenanceWindows Is Nothing OrElse generalComputerInfo.ComputerMaintenanceWindows.Count <= 0 Then
            AreMaintenanceModes = False
            _generalComputerInfo = generalComputerInfo
            _computerId = computerid

            NextDate = DateTime.Now
            Duration = 60
            ModeUser = g_Permissions.User.UserID
            DataIsDirty = True
            IsAlertsSelected = True
            IsScriptsSelected = False

        Else
            AreMaintenanceModes = True
            EnableListBox = True
            _computerId = computerid
            AllMaintenanceModes = _generalComputerInfo.ComputerMaintenanceWindows
            ' Converts each window's TimeStart in place on the objects shared with
            ' GeneralComputerInfo. Reloads fetch new objects before converting again, so each
            ' loaded list is converted once.
            For i = 0 To AllMaintenanceModes.Count - 1
                AllMaintenanceModes(i).TimeStart = FromServerDate(AllMaintenanceModes(i).TimeStart.DateTime)
            Next
            ' Setting the selection runs SelectionChanged, which fills QueueID, Duration, Comments
            ' and the checkboxes from the first window.
            SelectedMaintenanceMode = AllMaintenanceModes.FirstOrDefault
            NextDate = SelectedMaintenanceMode.TimeStart.DateTime
            ModeUser = SelectedMaintenanceMode.UserID

        End If

        ' TimeSpan.ToString gives hours, minutes and seconds, such as -05:00:00, and dropping the
        ' last three characters leaves -05:00. A positive offset has no sign, so +05:30 becomes
        ' 05:30.
        Dim tempTimeZone As String = TimeZone.CurrentTimeZone.GetUtcOffset(Date.Now).ToString
        Me.TimeZoneCode = tempTimeZone.Remove(tempTimeZone.Length - 3)


        _isLoading = False
    End Sub

    ''' <summary>
    ''' Each call creates a new unit of work, so the two queries in every reload use separate ones.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork
    End Function

    ''' <summary>
    ''' Converts whatever windows GeneralComputerInfo currently holds, so callers assign a freshly
    ''' loaded list first; running it twice on one list would convert the start times twice.
    ''' </summary>
    Private Sub ConvertStartTimes()
        For Each m In _generalComputerInfo.ComputerMaintenanceWindows
            m.TimeStart = FromServerDate(m.TimeStart.DateTime)
        Next
    End Sub

    ''' <summary>
    ''' A QueueID of 0 marks a window that is not yet stored and shows the creation caption;
    ''' otherwise the caption names the queue id.
    ''' </summary>
    Public ReadOnly Property MyDisplayConverter As String
        Get
            If SelectedMaintenanceMode Is Nothing Then
                Return ""
            ElseIf SelectedMaintenanceMode.QueueID = 0 Then
                Return String.Format("Creation Mode")
            Else
                Return String.Format("Maintenance Mode QueueID {0}", SelectedMaintenanceMode.QueueID)
            End If

        End Get

    End Property

    ''' <summary>
    ''' With no selection the fields reset to defaults, while the checkboxes and DataIsDirty keep
    ''' their values.
    ''' </summary>
    Public Sub SelectionChanged()
        If SelectedMaintenanceMode Is Nothing Then
            Comments = ""
            AreMaintenanceModes = True
            NextDate = DateTime.Now
            Duration = 60
            ModeUser = g_Permissions.User.UserID
        Else
            QueueID = SelectedMaintenanceMode.QueueID
            Duration = SelectedMaintenanceMode.Duration
            NextDate = SelectedMaintenanceMode.TimeStart.DateTime
            ModeUser = SelectedMaintenanceMode.UserID
            Comments = SelectedMaintenanceMode.Comments
            ' A Mode other than 1, 2 or 3 leaves both checkboxes as they were.
            If SelectedMaintenanceMode.Mode = 1 Then
                IsAlertsSelected = True
                IsScriptsSelected = False
            ElseIf SelectedMaintenanceMode.Mode = 2 Then
                IsScriptsSelected = True
                IsAlertsSelected = False
            ElseIf SelectedMaintenanceMode.Mode = 3 Then
                IsAlertsSelected = True
                IsScriptsSelected = True
            End If
            ' This has to come last, because the checkbox setters call IsDataDirty partway through
            ' the update. When moving from mode 3 to mode 1, alerts is set first while scripts is
            ' still ticked, so DisabledType reads 3, which differs from 1, and the flag stays true
            ' until this line clears it.
            DataIsDirty = False
        End If

    End Sub

    ''' <summary>
    ''' Flags a change only when a window is selected and the checkbox combination no longer matches
    ''' its Mode; it never clears the flag.
    ''' </summary>
    Public Sub IsDataDirty()
        If Not SelectedMaintenanceMode Is Nothing AndAlso SelectedMaintenanceMode.Mode <> DisabledType Then
            DataIsDirty = True
        End If
    End Sub

    ''' <summary>
    ''' The field initializer creates the command before the constructor body runs; the getter only
    ''' rebuilds it if the field has become Nothing. The other commands follow the same pattern.
    ''' </summary>
    Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)

    Public ReadOnly Property RefreshCommand As ICommand
        Get
            If _refreshCommand Is Nothing Then
                _refreshCommand = New RelayCommand(AddressOf RefreshAction)
            End If
            Return _refreshCommand
        End Get
    End Property

    ''' <summary>
    ''' Reloads this computer's windows and settings and rebinds the list; the selected object and
    ''' the edited fields are left as they were.
    ''' </summary>
    Private Sub RefreshAction(prop As Object)
        _generalComputerInfo.ComputerMaintenanceWindows = (From c In GetUnitOfWork().ComputerMaintenanceQueue.GetAll Where c.ComputerID = _computerId).ToList
        ConvertStartTimes()
        _generalComputerInfo.ComputerMaintenance = (From c In GetUnitOfWork().ComputerMaintenanceSettings.GetAll Where c.ComputerID = _computerId).FirstOrDefault
        Me.AllMaintenanceModes = _generalComputerInfo.ComputerMaintenanceWindows
        ' An empty result turns AreMaintenanceModes off; a non-empty one leaves it unchanged.
        If AllMaintenanceModes.Count < 1 Then AreMaintenanceModes = False
    End Sub

    Private _addCommand As ICommand = New RelayCommand(AddressOf AddAction)

    Public ReadOnly Property AddCommand As ICommand
        Get
            If _addCommand Is Nothing Then
                _addCommand = New RelayCommand(AddressOf AddAction)
            End If
            Return _addCommand
        End Get
    End Property

    ''' <summary>
    ''' Switches to creation state. EnableListBox stays false until Save or Cancel ends the add, and
    ''' AddingModes makes Save send queue id 0.
    ''' </summary>
    Private Sub AddAction(prop As Object)
        Comments = ""
        AreMaintenanceModes = True
        EnableListBox = False
        NextDate = DateTime.Now
        Duration = 60
        ModeUser = g_Permissions.User.UserID
        AddingModes = True
        DataIsDirty = True
        IsAlertsSelected = True
        IsScriptsSelected = False
    End Sub

    Private _saveCommand As ICommand = New RelayCommand(AddressOf SaveAction)

    Public ReadOnly Property SaveCommand As ICommand
        Get
            If _saveCommand Is Nothing Then
                _saveCommand = New RelayCommand(AddressOf SaveAction)
            End If
            Return _saveCommand
        End Get
    End Property

    ''' <summary>
    ''' When neither checkbox is ticked, only the warning dialog appears and nothing is sent.
    ''' </summary>
    Private Sub SaveAction(prop As Object)
        _windowService = New WindowService()

        'Executes the Set Maintenance Mode commands via the Messaging Service
        If DisabledType = 0 Then
            _windowService.ShowDialog("You must select an Ignore Type.", "Warning", DialogButtons.Ok)
        Else
            ' Queue id 0 requests a new window, while a selected window's id updates that window.
            ' During an add the old selection is still set, so AddingModes is checked first.
            If AddingModes = True OrElse SelectedMaintenanceMode Is Nothing Then
                MessagingServiceEndpoints.SetMaintenanceMode(_computerId, Me.DisabledType, Me.NextDate, Me.Duration, Me.ModeUser, Me.Comments, 0)
            Else
                MessagingServiceEndpoints.SetMaintenanceMode(_computerId, Me.DisabledType, Me.NextDate, Me.Duration, Me.ModeUser, Me.Comments, SelectedMaintenanceMode.QueueID)
            End If
            ' Reloads after sending, so the list shows what the store holds at the time of this
            ' query.
            _generalComputerInfo.ComputerMaintenanceWindows = (From c In GetUnitOfWork().ComputerMaintenanceQueue.GetAll Where c.ComputerID = _computerId).ToList
            ConvertStartTimes()
            _generalComputerInfo.ComputerMaintenance = (From c In GetUnitOfWork().ComputerMaintenanceSettings.GetAll Where c.ComputerID = _computerId).FirstOrDefault
            AllMaintenanceModes = _generalComputerInfo.ComputerMaintenanceWindows
            If AddingModes = True Then
                EnableListBox = True
                AddingModes = False
            End If
            ' Reselecting the first window reruns SelectionChanged, which replaces the edited
            ' fields with that window's stored values.
            If Not AllMaintenanceModes Is Nothing AndAlso AllMaintenanceModes.Count > 0 Then
                SelectedMaintenanceMode = AllMaintenanceModes.FirstOrDefault
            Else
                AreMaintenanceModes = False
            End If
            DataIsDirty = False
        End If
    End Sub

    Private _addingModes As Boolean
    ''' <summary>
    ''' True from Add until the Save or Cancel that ends it; it decides the queue id Save sends and
    ''' what Cancel does.
    ''' </summary>
    Public Property AddingModes As Boolean
        Get
            Return _addingModes
        End Get
        Set
            SetProperty(_addingModes, Value)
        End Set
    End Property

    Private _cancelCommand As ICommand = New RelayCommand(AddressOf CancelAction)

    Public ReadOnly Property CancelCommand As ICommand
        Get
            If _cancelCommand Is Nothing Then
                _cancelCommand = New RelayCommand(AddressOf CancelAction)
            End If
            Return _cancelCommand
        End Get
    End Property

    ''' <summary>
    ''' While adding, Cancel discards the blank entry and returns to the first stored window;
    ''' otherwise it only sets CloseSignal for whatever binds to it.
    ''' </summary>
    Private Sub CancelAction(prop As Object)
        If AddingModes = True Then
            DataIsDirty = False
            EnableListBox = True
            AddingModes = False
            If Not AllMaintenanceModes Is Nothing AndAlso AllMaintenanceModes.Count > 0 Then
                SelectedMaintenanceMode = AllMaintenanceModes.FirstOrDefault
            Else
                AreMaintenanceModes = False
            End If
        Else
            CloseSignal = True
        End If
    End Sub

    Private _deleteCommand As ICommand = New RelayCommand(AddressOf DeleteAction)

    Public ReadOnly Property DeleteCommand As ICommand
        Get
            If _deleteCommand Is Nothing Then
                _deleteCommand = New RelayCommand(AddressOf DeleteAction)
            End If
            Return _deleteCommand
        End Get
    End Property

    ''' <summary>
    ''' Nothing happens without a selection, and any dialog answer except No goes ahead.
    ''' </summary>
    Private Sub DeleteAction(prop As Object)
        If SelectedMaintenanceMode Is Nothing Then
        Else
            _windowService = New WindowService()
            If Not _windowService.ShowDialog("Are you sure you want delete this maintenance mode?",
                    "Delete Maintenance Mode", DialogButtons.YesNo) = DialogResult.No Then
                ' Sends the selected window's queue id, mode, start time and duration, with the
                ' start time in its converted form.
                MessagingServiceEndpoints.ClearMaintenanceMode(_computerId, SelectedMaintenanceMode.QueueID, SelectedMaintenanceMode.Mode, SelectedMaintenanceMode.TimeStart, SelectedMaintenanceMode.Duration)
                _generalComputerInfo.ComputerMaintenanceWindows = (From c In GetUnitOfWork().ComputerMaintenanceQueue.GetAll Where c.ComputerID = _computerId).ToList
                ConvertStartTimes()
                _generalComputerInfo.ComputerMaintenance = (From c In GetUnitOfWork().ComputerMaintenanceSettings.GetAll Where c.ComputerID = _computerId).FirstOrDefault
                AllMaintenanceModes = _generalComputerInfo.ComputerMaintenanceWindows
                ' The selection moves to the first remaining window, or to nothing.
                SelectedMaintenanceMode = AllMaintenanceModes.FirstOrDefault
                If AllMaintenanceModes.Count < 1 Then AreMaintenanceModes = False
            End If
        End If
    End Sub

    Private _dataIsDirty As Boolean = False
    ''' <summary>
    ''' Set true by the field setters, IsAdding, Add and the empty-list constructor path. It is
    ''' cleared only by SelectionChanged with a selection, by Save, and by Cancel during an add.
    ''' </summary>
    Public Property DataIsDirty As Boolean
        Get
            Return _dataIsDirty
        End Get
        Set
            SetProperty(_dataIsDirty, Value)
        End Set
    End Property


    Private _timeZoneCode As String = ""
    Public Property TimeZoneCode As String
        Get
            Return _timeZoneCode
        End Get
        Set
            SetProperty(_timeZoneCode, Value)
        End Set
    End Property

End Class
End Namespace
