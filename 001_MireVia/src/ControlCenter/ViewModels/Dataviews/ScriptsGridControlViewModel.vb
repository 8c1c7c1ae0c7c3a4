' Supplies the scripts grid of the control center. ScriptsGridControlViewModel loads script
' records through the data access layer, wraps each in ScriptModel, and gives the base grid its
' columns, header buttons, key bindings and row menu. The first load reads the cached script list
' and filters it by the target folder in memory. Later loads query the DAL, by folder when a
' non-zero target key is set. Add, delete and open actions come from permission commands looked up
' by constant GUIDs, and script change messages trigger a grid refresh when they touch the shown
' folder or a loaded row.
Imports System.Reflection
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Repositories.REST.Models.Extensions
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.ViewFinder.Classes
Imports MireVia.Commands
Imports MireVia.ControlCenter.Views.GridControls.Details
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.Localization

Namespace ControlCenter.ViewModels.Dataviews
Public Class ScriptsGridControlViewModel
    Inherits BaseVolatileGridControlViewModel(Of ScriptModel)

    ''' <summary>
    ''' True only until the first GetItems call ends: the Finally there clears it, so every later
    ''' load, including message-driven refreshes, goes to the DAL instead of the cache.
    ''' </summary>
    Private _loadFromCache As Boolean = True
    Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
    Private _dal As IControlCenterDAL
    Private _contextGenerator As ContextMenuService.ContextMenuService
    Private _columns As IEnumerable(Of GridColumn)
    Private _headerItems As BindableCollection(Of IComboButtonViewModel)
    Private _keyBindings As IEnumerable(Of KeyBinding)
    Private _rowMenuItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
    Private _deleteCommand As IPermissionCommand
    Private _addCommand As IPermissionCommand
    Private _openScriptCommand As IPermissionCommand


#Region "Constructors"
    Public Sub New(dal As IControlCenterDAL)
        MyBase.New(Constants.ScriptGridControlGuid, Nothing, ColumnMenuItem.SortDescending, True, True, False)
        ' The details pane uses a single-view finder for ScriptModel rows, with ScriptDetails as
        ' its only registered view.
        DetailsViewFinder = New SingleViewFinderFactory(Of ScriptModel)().Create()
        DetailsViewFinder.Register(Of ScriptDetails)()
        ' _dal must be set before ReloadButtonsAndContextMenus runs, because ContextGenerator
        ' builds its service from _dal on first use.
        _dal = dal
        ' Registers this instance for script change messages, which
        ' HandleModifyScriptEventMessages turns into refreshes.
        MessagingService.MessagingService.Instance.Register(Of Events.DataEvents.ModifyScriptEventMessage)(Me, Nothing, AddressOf HandleModifyScriptEventMessages)
        ' Builds the header buttons and row menu eagerly and raises change notifications, so
        ' bindings get them without waiting for lazy access.
        ReloadButtonsAndContextMenus()
    End Sub

#End Region 'Constructors

#Region "Private Properties"
    Private ReadOnly Property LocalizationService() As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property


    Private ReadOnly Property DAL() As IControlCenterDAL
        Get
            Return _dal
        End Get
    End Property

    ''' <summary>
    ''' Used only to name this class in the log text written by GetHeaderButtons.
    ''' </summary>
    Private ReadOnly Property FileName() As String
        Get
            Return "ScriptsGridControlViewModel"
        End Get
    End Property

#End Region 'Private Properties

#Region "Public Properties"


    ''' <summary>
    ''' Built once and reused. Each PropertyName is a binding path on ScriptModel, so the two
    ''' "Formatted" names must match the properties of that class, and "Folder.Name" reads through
    ''' the nested Folder object.
    ''' </summary>
    Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
        Get
            If _columns Is Nothing Then
                _columns = New List(Of GridColumn) From
                {
                    New GridColumn() With {
                        .Header = "Name",
                        .PropertyName = "Name",
                        .IsDefault = True,
                        .Order = 0
                    },
                    New GridColumn() With {
                        .Header = "Script Type",
                        .PropertyName = "ScriptTypeFormatted",
                        .IsDefault = True,
                        .Order = 1
                    },
                    New GridColumn() With {
                        .Header = "Script Target",
                        .PropertyName = "ScriptTargetFormatted",
                        .IsDefault = True,
                        .Order = 2
                    },
                    New GridColumn() With {
                        .Header = "Folder",
                        .PropertyName = "Folder.Name",
                        .IsDefault = True,
                        .Order = 3
                    }
                }
            End If

            Return _columns
        End Get
    End Property

    Public Overrides ReadOnly Property EmptyResultDisplayMessage() As String
        Get
            Return "There are currently no scripts to display"
        End Get
    End Property

    Public Overrides ReadOnly Property ShowEmptyResultImage() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Lazily built on first read, but ReloadButtonsAndContextMenus replaces the field directly and
    ''' raises the change notification itself.
    ''' </summary>
    Public Overrides ReadOnly Property HeaderItems() As IBindableCollection(Of IComboButtonViewModel)
        Get
            If _headerItems Is Nothing Then
                _headerItems = GetHeaderButtons()
            End If
            Return _headerItems
        End Get
    End Property

    Public Overrides ReadOnly Property KeyBindings() As IEnumerable(Of KeyBinding)
        Get
            If _keyBindings Is Nothing Then
                ' Built once, so the Delete key keeps the relay command that DeleteCommand
                ' returned at that moment.
                _keyBindings = New KeyBinding() {
                    New KeyBinding(DeleteCommand, Key.Delete, ModifierKeys.None)
                }
            End If
            Return _keyBindings
        End Get
    End Property

    Public Overrides ReadOnly Property RowDoubleClickCommand() As IPermissionCommand
        Get
            ' The double-click uses the permission command directly, with no relay wrapper, unlike
            ' the add and delete commands.
            Return OpenCommand
        End Get
    End Property

    Public Overrides ReadOnly Property RowMenuItems() As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
        Get
            If _rowMenuItems Is Nothing Then
                ' The menu tree is built from the Selection object as it is at first access and
                ' then cached until ReloadButtonsAndContextMenus rebuilds it.
                _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Script, Selection)
            End If
            Return _rowMenuItems
        End Get
    End Property

#End Region 'Public Properties

#Region "Methods"

    Private ReadOnly Property ContextGenerator() As ContextMenuService.ContextMenuService
        Get
            If _contextGenerator Is Nothing Then
                _contextGenerator = New ContextMenuService.ContextMenuService(_dal)
            End If
            Return _contextGenerator
        End Get
    End Property

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Picks the source in this order: the cache on the first call, then the DAL by folder for a
    ''' non-zero target key, then all scripts. For example, with Target.Key = 5, the first call
    ''' keeps cached scripts whose folder id converts to 5, sorted by name, and a later call asks
    ''' GetAllScriptsByFolderIdAsync(5). Only the cache branch sorts by name. Any exception is
    ''' logged and yields an empty list.
    ''' </summary>
    Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of ScriptModel))
        Dim result As IEnumerable(Of ScriptModel)

        Try
            If _loadFromCache Then
                result = _dal.GetAllScriptsCache().Select(Function(x) New ScriptModel(x)).OrderBy(Function(x) x.Name)
                If Target IsNot Nothing AndAlso Target.Key <> 0 Then
                    ' Scripts without a folder are dropped whenever a folder filter applies, and
                    ' Folder.Id must convert to an Int32.
                    result = result.Where(Function(x) x.Folder IsNot Nothing AndAlso Convert.ToInt32(x.Folder.Id) = Target.Key)
                End If
            ElseIf Target IsNot Nothing AndAlso Target.Key <> 0 Then
                result = (Await _dal.GetAllScriptsByFolderIdAsync(Target.Key)).Select(Function(x) New ScriptModel(x))
            Else
                result = (Await _dal.GetAllScriptsAsync()).Select(Function(x) New ScriptModel(x))
            End If
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error populating Script Grid: {0}", ex.Message))
            result = Enumerable.Empty(Of ScriptModel)()
        Finally
            ' Runs on success and failure alike, so a failed cached load is not retried from the
            ' cache.
            _loadFromCache = False
        End Try

        Return result
    End Function

    Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)

        Dim returnValue As New BindableCollection(Of IComboButtonViewModel)()

        Try
            ' The Add button appears only for users with the ManageScripts permission. Plugin
            ' buttons below are added regardless.
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageScripts)) Then
                returnValue.Add(New ComboButtonViewModel(AddCommand, LocalizationService.GetString("Global", "Add", True), Guid.Empty, 0), False)
            End If
            ' Keyed by each plugin item's own Guid. A duplicate Guid makes Add throw, which the
            ' Catch logs, leaving only the buttons added before it.
            Dim iconParts As New Dictionary(Of Guid, IGridControlHeaderItem)()
            For Each headerItem As IGridControlHeaderItem In objPlugin.GridControlHeaderItems
                If headerItem.GridControlGuid = Guid Then
                    iconParts.Add(headerItem.Guid, headerItem)
                End If
            Next

            ' Plugin buttons for this grid are shown in alphabetical order of Header.
            Dim orderedItems = iconParts.Values.Where(Function(i) i.GridControlGuid = Guid).OrderBy(Function(i) i.Header)

            ' Each header item must also implement IComboButtonViewModel. Otherwise the loop's
            ' conversion throws, and the Catch ends the list there.
            For Each viewModel As IComboButtonViewModel In orderedItems
                returnValue.Add(viewModel, False)
            Next
        Catch ex As Exception
            g_Logger.LogEvent($"Error in: {FileName}, method: {NameOf(GetHeaderButtons)}, message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try

        Return returnValue

    End Function

#End Region 'Methods

#Region "Commands"

    ''' <summary>
    ''' Each read returns a new RelayCommand around the one cached permission command and forwards
    ''' its MayExecuteChanges.
    ''' </summary>
    Public ReadOnly Property DeleteCommand As IPermissionCommand
        Get
            If (_deleteCommand Is Nothing) Then
                _deleteCommand = CommandHelpers.GetPermissionCommand(Constants.DeleteScriptCommandGuid)
            End If

            Return New IxbeDor.RelayCommand(AddressOf DeleteCommandExecute, AddressOf DeleteCommandCanExecute, AddressOf DeleteCommandMayExecute, _deleteCommand.MayExecuteChanges, Nothing)
        End Get
    End Property

    Private Sub DeleteCommandExecute(param As Object)
        ' Execute and CanExecute receive a list snapshot of the selection, while MayExecute
        ' receives Selection itself.
        _deleteCommand.Execute(Selection.ToList())
    End Sub

    Private Function DeleteCommandCanExecute(param As Object) As Boolean
        Return _deleteCommand.CanExecute(Selection.ToList())
    End Function

    Private Function DeleteCommandMayExecute(param As Object) As Boolean
        Return _deleteCommand.MayExecute(Selection)
    End Function

#End Region 'Commands

#Region "Private Methods"

    ''' <summary>
    ''' The wrapped command gets the target folder key as its argument, or 0 when no target is set.
    ''' All three delegates pass the same value.
    ''' </summary>
    Public ReadOnly Property AddCommand() As IPermissionCommand
        Get
            If (_addCommand Is Nothing) Then
                _addCommand = CommandHelpers.GetPermissionCommand(Constants.CreateScriptCommandGuid)
            End If
            Return New IxbeDor.RelayCommand(AddressOf AddCommandExecute, AddressOf AddCommandCanExecute, AddressOf AddCommandMayExecute, _addCommand.MayExecuteChanges, Nothing)
        End Get
    End Property

    Private Sub AddCommandExecute(param As Object)
        _addCommand.Execute(If(Target Is Nothing, 0, Target.Key))
    End Sub

    Private Function AddCommandCanExecute(param As Object) As Boolean
        Return _addCommand.CanExecute(If(Target Is Nothing, 0, Target.Key))
    End Function

    Private Function AddCommandMayExecute(param As Object) As Boolean
        Return _addCommand.MayExecute(If(Target Is Nothing, 0, Target.Key))
    End Function

    Private ReadOnly Property OpenCommand As IPermissionCommand
        Get

            If (_openScriptCommand Is Nothing) Then
                _openScriptCommand = CommandHelpers.GetPermissionCommand(Constants.OpenScriptCommandGuid)
            End If

            Return _openScriptCommand

        End Get
    End Property

#End Region 'Private Methods

#Region "Handlers"

    Private Sub HandleModifyScriptEventMessages(message As Events.DataEvents.ModifyScriptEventMessage)
        If message IsNot Nothing Then
            Select Case message.Type
                Case Events.DataEvents.ModifyScriptEventMessage.ActionType.Add
                    ' A new script refreshes the grid when it lands in the shown folder, or when
                    ' all folders are shown (no Target, or a Target key of 0).
                    If Target Is Nothing OrElse Target.Key = 0 OrElse
                       message.FolderId = Target.Key Then
                        RefreshCommand.Execute(Nothing)
                    End If
                    Exit Select
                Case Events.DataEvents.ModifyScriptEventMessage.ActionType.Rename, Events.DataEvents.ModifyScriptEventMessage.ActionType.MoveStatus
                    ' Rename and MoveStatus refresh only when the changed script is among the
                    ' loaded rows. Items ids are converted to Int32 for the comparison. Any other
                    ' action type is ignored.
                    If Items.Any(Function(x) Convert.ToInt32(x.Id) = message.ScriptId) Then
                        ' Really basic way of handling this for the beginning.
                        RefreshCommand.Execute(Nothing)
                    End If
                    Exit Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the row menu from the current Selection and the header buttons, then notifies both
    ''' properties so the view rebinds them.
    ''' </summary>
    Private Sub ReloadButtonsAndContextMenus()

        _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Script, Selection)
        _headerItems = GetHeaderButtons()

        NotifyPropertyChanged(NameOf(HeaderItems))
        NotifyPropertyChanged(NameOf(RowMenuItems))

    End Sub

#End Region 'Handlers

End Class

''' <summary>
''' Wraps a script record for grid display. It adds the id-aware Name and the two formatted columns
''' the grid binds to.
''' </summary>
Public Class ScriptModel
    Inherits EvvaLin.Models.Script

#Region "Fields"

    ''' <summary>
    ''' Holds the writable public instance properties of the base Script type. They are collected
    ''' once in the shared constructor and reused for every copy.
    ''' </summary>
    Private Shared ReadOnly _propInfos As IEnumerable(Of PropertyInfo)

#End Region 'Fields

#Region "Constructors"

    Shared Sub New()
        _propInfos = GetType(EvvaLin.Models.Script).GetProperties(BindingFlags.Instance Or BindingFlags.Public).Where(Function(p) p.CanWrite)
    End Sub

    Public Sub New(model As EvvaLin.Models.Script)

        For Each prop In _propInfos
            ' The PropertyInfo objects come from the base type, so this sets the base Name, not
            ' the shadowing Name declared below.
            prop.SetValue(Me, prop.GetValue(model))
        Next
        _name = model.Name

        ' When Id does not parse as an integer, _id stays 0.
        Integer.TryParse(model.Id, _id)

    End Sub

#End Region 'Constructors

    Private _name As String
    Private _id As Integer

    ''' <summary>
    ''' Shadows the base Name. With globallyShowIds on, a script named "Build" with id 42 shows as
    ''' "Build (42)". Otherwise the base Name is returned. The setter discards assigned values.
    ''' </summary>
    Public Overloads Property Name As String
        Get
            If (objConfig.globallyShowIds) Then
                Return $"{_name} ({_id})"
            Else
                Return MyBase.Name
            End If
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property ScriptTypeFormatted As String
        Get
            ' A SortedSet lists the labels alphabetically, whatever order they are added in. For
            ' example, System and Function flags give "Function, System". Null or false flags add
            ' nothing, and no set flags give an empty string.
            Dim scriptTypeFlags As New SortedSet(Of String)()
            If (MyBase.IsLocationScript.HasValue) Then
                If (MyBase.IsLocationScript.Value) Then
                    scriptTypeFlags.Add("Isolated")
                End If
            End If
            If (MyBase.IsSystemScript.HasValue) Then
                If (MyBase.IsSystemScript.Value) Then
                    scriptTypeFlags.Add("System")
                End If
            End If
            If (MyBase.IsMaintenanceScript.HasValue) Then
                If (MyBase.IsMaintenanceScript.Value) Then
                    scriptTypeFlags.Add("Maintenance")
                End If
            End If
            If (MyBase.IsFunctionScript.HasValue) Then
                If (MyBase.IsFunctionScript.Value) Then
                    scriptTypeFlags.Add("Function")
                End If
            End If
            If (MyBase.IsPublicSharable.HasValue) Then
                If (MyBase.IsPublicSharable.Value) Then
                    scriptTypeFlags.Add("Public")
                End If
            End If
            If (MyBase.IsOffline.HasValue) Then
                If (MyBase.IsOffline.Value) Then
                    scriptTypeFlags.Add("Offline Computer")
                End If
            End If

            Return String.Join(", ", scriptTypeFlags)
        End Get
    End Property

    Public ReadOnly Property ScriptTargetFormatted As String
        Get
            ' The first true flag wins, checked in this order: Computer, Mobile Device, Network
            ' Device, Contact. For example, IsComputerScript Nothing and IsContactScript True give
            ' "Contact". Null or false flags on all four give "Client".
            If (MyBase.IsComputerScript.HasValue) Then
                If (MyBase.IsComputerScript.Value) Then
                    Return "Computer"
                End If
            End If

            If (MyBase.IsMobileDeviceScript.HasValue) Then
                If (MyBase.IsMobileDeviceScript.Value) Then
                    Return "Mobile Device"
                End If
            End If

            If (MyBase.IsNetworkDeviceScript.HasValue) Then
                If (MyBase.IsNetworkDeviceScript.Value) Then
                    Return "Network Device"
                End If
            End If

            If (MyBase.IsContactScript.HasValue) Then
                If (MyBase.IsContactScript.Value) Then
                    Return "Contact"
                End If
            End If

            Return "Client"
        End Get
    End Property

End Class
End Namespace
