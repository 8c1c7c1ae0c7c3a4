' Shows a grid of schedules read from the data access layer, with Add and Delete header buttons
' and a Delete key binding, all tied to commands looked up by guid. The constructor stores its
' dependencies, runs an initial refresh, builds the header buttons and subscribes to two
' messaging-service events. Each event handler re-runs the refresh only when its message concerns
' schedules, and Dispose removes those subscriptions. Double-clicking a row opens a schedule
' window for that row's Id. Schedule is an immutable Id and Name pair whose Name never returns
' Nothing.
Imports System.Windows.Input
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports MireVia.Commands
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents

Namespace ControlCenter.ViewModels.Dataviews
Public Class ScheduleGridControlViewModel
    Inherits BaseGridControlViewModel(Of Schedule)

#Region " Initialization "
    Private _dal As IControlCenterDAL
    Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private _windowOpener As IOpenWindow
    Private _keyBindings As IEnumerable(Of KeyBinding)

    Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow)
        ' The single default column reads the property named "Name", which matches Schedule.Name
        ' below.
        MyBase.New(IxbeDor.Classes.Constants.ScheduleGridControlGuid,
                   New GridColumn() {New GridColumn With {.Header = "Name", .PropertyName = "Name", .IsDefault = True}})
        _dal = dal
        _windowOpener = windowOpener

        ' _dal must be assigned before this line because GetItems reads it when the refresh
        ' fetches rows.
        RefreshCommand.Execute(Nothing)

        LoadButtons()
        ' These subscriptions hold this view model in the messaging service until Dispose calls
        ' Deregister.
        MessagingService.MessagingService.Instance.Register(Of LegacyChangesCommittedEventMessage)(Me, Nothing, AddressOf HandleLegacyChangesCommittedEventMessage)
        MessagingService.MessagingService.Instance.Register(Of GridRefreshEventMessage)(Me, Nothing, AddressOf HandleGridRefreshEventMessage)
    End Sub
#End Region

    Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
        Get
            Return "There are currently no schedules to display"
        End Get
    End Property

    Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    Public ReadOnly Property WindowOpener As IOpenWindow
        Get
            Return _windowOpener
        End Get
    End Property

    Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
        Get
            ' The binding is built once, on first access, so CommandParameter keeps whatever
            ' object Selection held at that moment.
            If _keyBindings Is Nothing Then
                _keyBindings = New KeyBinding() {
                    New KeyBinding(DeleteScheduleCommand, Key.Delete, ModifierKeys.None) With {.CommandParameter = Selection}
                    }
            End If
            Return _keyBindings
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnMenuItems As ColumnMenuItem
        Get
            Return ColumnMenuItem.NONE
        End Get
    End Property

    Private Property AddScheduleComboButtonViewModel As IComboButtonViewModel
    Private Property DeleteScheduleComboButtonViewModel As IComboButtonViewModel


    Private Sub HandleGridRefreshEventMessage(param As GridRefreshEventMessage)
        If param.RefreshTypes.HasFlag(GridRefreshEventMessage.GridRefreshTypes.Schedules) Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub

#Region " Row Double Click "
    ''' <summary>
    ''' This field initializer runs before the constructor body, so the command already exists when
    ''' the base class or bindings ask for it.
    ''' </summary>
    Private _rowDoubleClickCommand As RelayCommand = New RelayCommand(AddressOf RowDoubleClickAction)

    Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
        Get
            Return _rowDoubleClickCommand
        End Get
    End Property

    Private Sub RowDoubleClickAction(ByVal prop As Object)
        Try
            ' A parameter that is not a Schedule makes DirectCast throw, and Nothing makes the .Id
            ' access throw; both are caught and logged, so a bad row never escapes the command.
            WindowOpener.Schedule(DirectCast(prop, Schedule).Id)
        Catch ex As Exception
            g_Logger.LogEvent("Error performing LaunchScheduleWindow: " + ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub
#End Region

#Region " Commands "
    Private _addScheduleCommand As IPermissionCommand = Nothing

    Public ReadOnly Property AddScheduleCommand As IPermissionCommand
        Get
            ' The command is resolved once and cached. If TryCast yields Nothing, the field stays
            ' Nothing and the lookup runs again on the next access.
            If _addScheduleCommand Is Nothing Then
                _addScheduleCommand = TryCast(CommandHelpers.GetCommand(IxbeDor.Classes.Constants.SchedulesAddCommandGuid, Nothing), IPermissionCommand)
            End If
            Return _addScheduleCommand
        End Get
    End Property

    Private _deleteScheduleCommand As IPermissionCommand = Nothing
    Public ReadOnly Property DeleteScheduleCommand As IPermissionCommand
        Get
            If _deleteScheduleCommand Is Nothing Then
                ' This follows the same lazy lookup as AddScheduleCommand. KeyBindings and
                ' LoadButtons both read this property, so they share one command instance.
                _deleteScheduleCommand = TryCast(CommandHelpers.GetCommand(IxbeDor.Classes.Constants.SchedulesDeleteCommandGuid, Nothing), IPermissionCommand)
            End If
            Return _deleteScheduleCommand
        End Get
    End Property

#End Region

    Public Sub LoadButtons()
        AddScheduleComboButtonViewModel = New ComboButtonViewModel(AddScheduleCommand, LocalizationService.GetString("Global", "Add", True), Guid.Empty, 0)
        ' The Delete button is given the same Selection parameter as the Delete key binding, so
        ' both act on the same selection object.
        DeleteScheduleComboButtonViewModel = New ComboButtonViewModel(DeleteScheduleCommand, LocalizationService.GetString("Global", "Delete", True), Guid.Empty, 19) With {.CommandParameter = Selection}

        ' The suppress flag is turned off again right after the replacement, so later edits to
        ' HeaderItems are not left suppressed.
        HeaderItems.SuppressCollectionChanged = True
        HeaderItems.ReplaceWith(New IComboButtonViewModel() {AddScheduleComboButtonViewModel, DeleteScheduleComboButtonViewModel}, False)
        HeaderItems.SuppressCollectionChanged = False
    End Sub

    Private Sub HandleLegacyChangesCommittedEventMessage(message As LegacyChangesCommittedEventMessage)
        If message.Type = LegacyChangesCommittedEventMessage.WindowType.Schedules Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The base class is disposed first; deregistration only happens on an explicit dispose,
        ' when disposing is True.
        MyBase.Dispose(disposing)

        If disposing Then
            MireVia.MessagingService.MessagingService.Instance.Deregister(Me)
        End If
    End Sub

    Private Sub Refresh()
        RefreshCommand.Execute(Nothing)
    End Sub

#Region " GetItems "
    Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of Schedule))
        ' Rows come straight from the DAL's async schedule query, with no filtering or sorting
        ' done here.
        Return Await _dal.GetSchedulesAsync()
    End Function
#End region

End Class

Public Class Schedule
    Public Sub New(id As Integer, name As String)
        _Id = id
        _Name = name
    End Sub

    Private _Id As Integer
    Private _Name As String

    Public ReadOnly Property Id As Integer
        Get
            Return _Id
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            ' Nothing is mapped to String.Empty, so the Name column always has a string to show.
            Return If(_Name Is Nothing, String.Empty, _Name)
        End Get
    End Property
End Class

End Namespace
