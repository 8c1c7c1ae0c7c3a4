' Two grid view models for a control center, one listing custom commands and one listing heads-up
' displays, plus the Id and Name row types they show. Each view model stores its data access
' object and window opener, starts a refresh, builds Add and Delete header buttons, and registers
' for messages that trigger another refresh. Its GetItems override awaits the data access object
' for the rows. Double-clicking a row opens a window for that row's Id. Deleting HUDs checks open
' windows, asks for confirmation, then audits and deletes each one. Dispose deregisters the view
' model from the messaging service.
#Region " Imports "
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Windows.Input
Imports EvvaLin.Data
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.ProgressCore
Imports IxbeDor.Classes
Imports IxbeDor.Command.BaseCommands
Imports IxbeDor.Commands
Imports IxbeDor.Controls
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.ExportCore
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.Localization
Imports MireVia.ControlCenter.Interfaces
Imports MireVia.ControlCenter.Bases
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
#End Region

Namespace ControlCenter.ViewModels.Dataviews
''' <summary>
''' Immutable Id and Name pair used as the row type of the HUD grid and as the item type its delete
''' action expects in a list.
''' </summary>
Public Class HeadsUpDisplay

    Public Sub New(id As Integer, name As String)

        _id = id

        _name = name
    End Sub

    Private _id As Int32
    Public ReadOnly Property Id As Int32
        Get
            Return _id
        End Get
    End Property

    Private _name As String
    Public ReadOnly Property Name As String
        Get
            ' A Name constructed as Nothing reads as an empty string, so the grid column and the
            ' names put into deletion dialogs never get Nothing.
            Return If(_name, String.Empty)
        End Get
    End Property

End Class

''' <summary>
''' Grid of custom commands, with its Add and Delete buttons resolved from shared permission
''' commands by constant keys.
''' </summary>
Public Class CustomCommandGridControlViewModel
    Inherits BaseGridControlViewModel(Of CustomCommand)

#Region " Class Fields "
    Private _dal As IControlCenterDAL
    Private ReadOnly _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance

    Private ReadOnly _windowOpener As IOpenWindow

    Private ReadOnly _headerCommands As New BindableCollection(Of IComboButtonViewModel)()
    Private _keyBindings As IEnumerable(Of KeyBinding)


#End Region

#Region " Constructor "
    Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow)

        ' The single default column binds to the property named "Name", which has to match
        ' CustomCommand.Name for the cells to show a value.
        MyBase.New(Constants.CustomCommandGridControlGuid, New GridColumn() {New GridColumn() With {.Header = "Name", .PropertyName = "Name", .IsDefault = True}}, ColumnMenuItem.Default, True, Nothing, True, False)
        _dal = dal
        _windowOpener = windowOpener

        ' _dal is assigned before this refresh because GetItems reads it, and LoadButtons runs
        ' afterwards so the header buttons are built once the first refresh has started.
        RefreshCommand.Execute(Nothing)
        LoadButtons()

        'Message subscriptions
        MireVia.MessagingService.MessagingService.Instance.Register(Of LegacyChangesCommittedEventMessage)(Me, Nothing, AddressOf HandleLegacyChangesCommittedEventMessage)
        ' Both registrations are undone by the single Deregister(Me) call in Dispose.
        MireVia.MessagingService.MessagingService.Instance.Register(Of GridRefreshEventMessage)(Me, Nothing, AddressOf HandleGridRefreshEventMessage)


    End Sub
#End Region

#Region " Properites "
    Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
        Get
            Return "There are currently no custom commands to display"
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

    Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
        Get
            Return _headerCommands
        End Get
    End Property

    Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
        Get
            If _keyBindings Is Nothing Then
                ' Built once on first read and cached, so CommandParameter holds the object
                ' Selection returned at that moment, the same object the Delete button gets in
                ' LoadButtons.
                _keyBindings = {New KeyBinding(DeleteCustomCommandCommand, Key.Delete, ModifierKeys.None) With {.CommandParameter = Selection}}
            End If
            Return _keyBindings
        End Get
    End Property

    ''' <summary>
    ''' Overrides the ColumnMenuItem.Default passed to the base constructor, so this grid reports no
    ''' column menu items.
    ''' </summary>
    Public Overrides ReadOnly Property ColumnMenuItems As ColumnMenuItem
        Get
            Return ColumnMenuItem.None
        End Get
    End Property

    Private Property AddCustomCommandComboButtonViewModel As IComboButtonViewModel

    Private Property DeleteCustomCommandComboButtonViewModel As IComboButtonViewModel

    Private Sub HandleGridRefreshEventMessage(param As GridRefreshEventMessage)
        ' RefreshTypes is tested with HasFlag, so a message that combines several refresh types
        ' refreshes this grid whenever CustomCommands is one of them.
        If (param.RefreshTypes.HasFlag(GridRefreshEventMessage.GridRefreshTypes.CustomCommands)) Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub
#End Region

#Region " RowDoubleClickCommand "

    Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
        Get
            Return _rowDoubleClickCommand
        End Get
    End Property

    ''' <summary>
    ''' Created as a field initialiser, so the command exists before the constructor body runs; the
    ''' action receives the double-clicked row as its parameter.
    ''' </summary>
    Private ReadOnly _rowDoubleClickCommand As New IxbeDor.RelayCommand(AddressOf RowDoubleClickAction, Nothing, Nothing, False, Nothing)

    Private Sub RowDoubleClickAction(prop As Object)
        ' DirectCast requires a CustomCommand; a parameter of any other type throws
        ' InvalidCastException, and Nothing throws when Id is read, with no Try here to catch
        ' either.
        WindowOpener.LegacyCustomCommand(DirectCast(prop, CustomCommand).Id)
    End Sub
#End Region

#Region " AddCustomCommandCommand "

    Private ReadOnly Property AddCustomCommandCommand As IPermissionCommand
        Get
            If _addCustomCommandCommand Is Nothing Then
                ' Resolved from CommandHelpers on first use and cached in the field below, so
                ' later reads return the same command instance.
                _addCustomCommandCommand = CommandHelpers.GetPermissionCommand(Constants.CustomCommandsAddCommand)
            End If
            Return _addCustomCommandCommand
        End Get
    End Property

    Private _addCustomCommandCommand As IPermissionCommand

#End Region

#Region " DeleteCustomCommandCommand "

    Private ReadOnly Property DeleteCustomCommandCommand As IPermissionCommand
        Get
            If _deleteCustomCommandCommand Is Nothing Then
                _deleteCustomCommandCommand = CommandHelpers.GetPermissionCommand(Constants.CustomCommandsDeleteCommand)
            End If
            Return _deleteCustomCommandCommand
        End Get
    End Property

    Private _deleteCustomCommandCommand As IPermissionCommand

#End Region


    ''' <summary>
    ''' Rebuilds both header buttons; because ReplaceWith swaps the whole collection, calling this
    ''' again leaves exactly two buttons rather than appending more.
    ''' </summary>
    Public Sub LoadButtons()

        'Add Custom Command
        AddCustomCommandComboButtonViewModel = New ComboButtonViewModel(AddCustomCommandCommand, LocalizationService.GetString(SECTION_TEXT_GLOBAL, BUTTON_ADD), Guid.Empty, 0)

        'Remove Custom Command
        DeleteCustomCommandComboButtonViewModel = New ComboButtonViewModel(DeleteCustomCommandCommand, LocalizationService.GetString(SECTION_TEXT_GLOBAL, BUTTON_DELETE), Guid.Empty, 19) With {.CommandParameter = Selection}
        ' Change notifications are turned off around the swap and turned back on once both buttons
        ' are in place.
        HeaderItems.SuppressCollectionChanged = True
        HeaderItems.ReplaceWith({AddCustomCommandComboButtonViewModel, DeleteCustomCommandComboButtonViewModel})
        HeaderItems.SuppressCollectionChanged = False

    End Sub

    Private Sub HandleLegacyChangesCommittedEventMessage(message As LegacyChangesCommittedEventMessage)
        ' Only commits from the custom commands window refresh this grid; other window types are
        ' ignored.
        If message.Type = LegacyChangesCommittedEventMessage.WindowType.CustomCommands Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The base class is disposed first; deregistering only when disposing is True leaves the
        ' messaging service alone on a finalizer pass.
        MyBase.Dispose(disposing)
        If disposing Then

            'Message unsubscriptions
            MireVia.MessagingService.MessagingService.Instance.Deregister(Me)
        End If
    End Sub

#Region " GetItems "

    Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of CustomCommand))
        ' Awaits the data access object and passes its sequence straight through as the grid's
        ' rows.
        Return Await _dal.GetCustomCommandsAsync()
    End Function

#End Region


End Class

''' <summary>
''' Row type of the custom command grid, shaped like HeadsUpDisplay; the double-click action reads
''' its Id.
''' </summary>
Public Class CustomCommand

    Public Sub New(id As Integer, name As String)

        _id = id

        _name = name
    End Sub

    Private _id As Int32
    Public ReadOnly Property Id As Int32
        Get
            Return _id
        End Get
    End Property

    Private _name As String
    Public ReadOnly Property Name As String
        Get
            Return If(_name, String.Empty)
        End Get
    End Property


End Class

''' <summary>
''' Grid of heads-up displays whose Add and Delete commands are built here from local actions and a
''' permission check rather than resolved by key, and which deletes records itself.
''' </summary>
Public Class HeadsUpDisplayGridControlViewModel
    Inherits BaseGridControlViewModel(Of HeadsUpDisplay)
#Region " Class Fields "
    Private _dal As IControlCenterDAL
    Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly _windowOpener As IOpenWindow
    Private _keyBindings As IEnumerable(Of KeyBinding)
#End Region

#Region " Constructor "
    Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow)

        ' As in the custom command grid, the one column binds to HeadsUpDisplay.Name.
        MyBase.New(Constants.HeadsUpDisplayGridControlGuid, New GridColumn() {New GridColumn() With {.Header = "Name", .PropertyName = "Name", .IsDefault = True}}, ColumnMenuItem.Default, True, Nothing, True, False)
        _dal = dal
        _windowOpener = windowOpener

        RefreshCommand.Execute(Nothing)
        ' Unlike the custom command grid, this one subscribes only to committed-changes messages
        ' and not to grid refresh messages.
        LoadButtons()

        'Message subscriptions
        MireVia.MessagingService.MessagingService.Instance.Register(Of LegacyChangesCommittedEventMessage)(Me, Nothing, AddressOf HandleLegacyChangesCommittedEventMessage)


    End Sub
#End Region

#Region " Properites "
    Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
        Get
            Return "There are currently no HUDs to display"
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
            If _keyBindings Is Nothing Then
                ' Cached on first read, so the Delete key sends the Selection object from that
                ' moment into DeleteHudAction.
                _keyBindings = {New KeyBinding(DeleteHudCommand, Key.Delete, ModifierKeys.None) With {.CommandParameter = Selection}}
            End If
            Return _keyBindings
        End Get
    End Property

    Public Overrides ReadOnly Property ColumnMenuItems As ColumnMenuItem
        Get
            Return ColumnMenuItem.None
        End Get
    End Property
    Private Property AddHudComboButtonViewModel As IComboButtonViewModel
    Private Property DeleteHudComboButtonViewModel As IComboButtonViewModel

#End Region

#Region " RowDoubleClickCommand "

    Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
        Get
            Return _rowDoubleClickCommand
        End Get
    End Property

    Private ReadOnly _rowDoubleClickCommand As New IxbeDor.RelayCommand(AddressOf RowDoubleClickAction, Nothing, Nothing, False, Nothing)

    Private Sub RowDoubleClickAction(prop As Object)
        Try

            ' An error from the cast or from opening the window is caught and logged below, so a
            ' bad row does not escape the double-click.
            WindowOpener.HeadsUpDisplay(DirectCast(prop, HeadsUpDisplay).Id)

        Catch ex As Exception
            g_Logger.LogEvent("Error performing LaunchHeadsUpDisplayWindow: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

    End Sub
#End Region

#Region " AddHudCommand "

    Public ReadOnly Property AddHudCommand As IPermissionCommand
        Get
            Return _addHudCommand
        End Get
    End Property

    ''' <summary>
    ''' HasEditHudPermission is passed in both delegate positions, so Add depends on that permission
    ''' alone and not on any selection.
    ''' </summary>
    Private ReadOnly _addHudCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf AddHudAction, AddressOf HasEditHudPermission, AddressOf HasEditHudPermission, False, Nothing)

    Private Sub AddHudAction(param As Object)
        ' Opens the HUD window with Id 0 instead of a row's Id.
        WindowOpener.HeadsUpDisplay(0)
    End Sub

#End Region

#Region " DeleteHudCommand "

    Public ReadOnly Property DeleteHudCommand As IPermissionCommand
        Get
            Return _deleteHudCommand
        End Get
    End Property

    ''' <summary>
    ''' Combines a selection check with the same edit permission used by Add, so Delete depends on
    ''' both.
    ''' </summary>
    Private ReadOnly _deleteHudCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf DeleteHudAction, AddressOf IsAtLeastOneItemSelected, AddressOf HasEditHudPermission, False, Nothing)

    Private Sub DeleteHudAction(param As Object)
        Try

            ' Anything but a non-empty IList(Of HeadsUpDisplay) stops here; a single
            ' HeadsUpDisplay passed on its own fails the TypeOf test and shows the dialog.
            If Not TypeOf param Is IList(Of HeadsUpDisplay) OrElse DirectCast(param, IList(Of HeadsUpDisplay)).Count = 0 Then
                WindowOpener.ShowOneItemMustBeSelectedDialog()
                Return
            End If
            Dim hudIds = DirectCast(param, IList(Of HeadsUpDisplay))

            'Ensure they aren't already open...
            Dim hudNames As String = String.Empty
            ' Collects every selected HUD whose window is open; for Id 7 the looked-up key is
            ' "Heads Up Display\HUD - 7". With open HUDs 3 "A" and 5 "B" the text becomes "(3) A,
            ' (5) B".
            For Each hud As HeadsUpDisplay In hudIds
                If g_OpenWindows.List.ContainsKey(String.Format("Heads Up Display\HUD - {0}", hud.Id.ToString)) Then
                    If String.IsNullOrWhiteSpace(hudNames) Then
                        hudNames &= String.Format("({0}) {1}", hud.Id, hud.Name)
                    Else
                        hudNames &= String.Format(", ({0}) {1}", hud.Id, hud.Name)
                    End If
                End If
            Next
            ' One open HUD blocks the whole deletion, and no selected item is deleted.
            If Not String.IsNullOrWhiteSpace(hudNames) Then
                'Let the user know we cannot continue...
                WindowOpener.OperationBlockedByOpenObject("Heads Up Display", hudNames)
                Return
            End If

            ' One item gets a dialog naming it and several get a dialog with the count; a result
            ' equal to Constants.IDCANCEL returns before anything is audited or deleted.
            If hudIds.Count = 1 Then
                If CInt(WindowOpener.DeletionDialogSingleSelect("Heads Up Display", hudIds(0).Name, Nothing, Nothing)) = Constants.IDCANCEL Then Return
            Else
                If CInt(WindowOpener.DeletionDialogMultipleSelected("Heads Up Displays", hudIds.Count, Nothing, Nothing)) = Constants.IDCANCEL Then Return
            End If

            ' For each item the audit call, with the text from GenerateBackupSql, runs before
            ' DeleteHeadsUpDisplay for the same Id.
            For Each item As HeadsUpDisplay In hudIds
                'Backup Id location is not standard in hudmain (Changing that now would require a DB rev). We need to backup ID3 which is actually HudID in hudmain.
                _dal.AuditAction($"Delete HUD Id:{item.Id} Name:{item.Name}", AuditEntry.ActionType.DELETED_SCHEDULE, item.Id, _dal.GenerateBackupSql("hudmain", item.Id, "HudID"))
                _dal.DeleteHeadsUpDisplay(item.Id)
            Next
            ' The grid is refreshed after every delete succeeds. If one item throws, the items
            ' before it stay deleted, the rest are skipped, the failure is logged and shown, and
            ' the grid is refreshed.
            RefreshCommand.Execute(Nothing)
        Catch ex As Exception
            g_Logger.LogEvent($"Failure processing selected Heads Up Display(s) deletion in new Control Center. Message: {ex.Message}", EventLogEntryType.Warning, 1)
            MessageBox.Show($"Failure deleting the selected Heads Up Display(s). {ex.Message}", "Heads Up Display", MessageBoxButton.OK, MessageBoxImage.Warning)
            RefreshCommand.Execute(Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Same header layout as the custom command grid, with the Add and Delete labels read from the
    ''' "Global" section.
    ''' </summary>
    Public Sub LoadButtons()

        'Add Hud
        AddHudComboButtonViewModel = New ComboButtonViewModel(AddHudCommand, LocalizationService.GetString("Global", "Add", True), Guid.Empty, 0)

        'Remove Hud
        DeleteHudComboButtonViewModel = New ComboButtonViewModel(DeleteHudCommand, LocalizationService.GetString("Global", "Delete", True), Guid.Empty, 19) With {.CommandParameter = Selection}
        HeaderItems.SuppressCollectionChanged = True
        HeaderItems.ReplaceWith({AddHudComboButtonViewModel, DeleteHudComboButtonViewModel}, False)
        HeaderItems.SuppressCollectionChanged = False
    End Sub

    Private Sub HandleLegacyChangesCommittedEventMessage(message As LegacyChangesCommittedEventMessage)
        ' Only commits from the HUD window trigger a refresh.
        If message.Type = LegacyChangesCommittedEventMessage.WindowType.Huds Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub

    Private Function HasEditHudPermission(param As Object) As Boolean
        ' Ignores its parameter and reads the EditHeadsUpDisplay system access flag each time it
        ' is called.
        Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.EditHeadsUpDisplay)
    End Function
    Private Function IsAtLeastOneItemSelected(param As Object) As Boolean
        ' False both when Selection is Nothing and when it is empty.
        Return Selection IsNot Nothing AndAlso Selection.Count > 0
    End Function
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Same order as the custom command grid: base disposal, then deregistration only when
        ' disposing.
        MyBase.Dispose(disposing)
        If disposing Then

            'Message unsubscriptions
            MireVia.MessagingService.MessagingService.Instance.Deregister(Me)
        End If
    End Sub

#Region " GetItems "

    Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of HeadsUpDisplay))
        ' Awaits the data access object for the HUD rows and returns them unchanged.
        Return Await _dal.GetHeadsUpDisplaysAsync()
    End Function

#End Region

End Class
End Namespace
