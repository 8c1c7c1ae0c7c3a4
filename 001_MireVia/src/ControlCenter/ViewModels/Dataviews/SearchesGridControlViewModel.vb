' Shows a grid of saved searches and loads either every search or only those in one folder,
' depending on whether Target.Key is at least 1. The constructor subscribes to created, modified
' and deleted messages for Search objects, and their handlers re-run RefreshCommand when the
' change touches the folder on screen. The row context menu and the header buttons are built once
' by ReloadButtonsAndContextMenus and then cached in fields. The header's command button is filled
' from that cached row menu, so the menu must be built first. Grid commands wrap permission
' commands looked up by Guid in RelayCommand instances, and Dispose drops the message
' subscriptions.
Imports System.ComponentModel
Imports System.Windows.Input
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Properties
Imports MireVia.Commands
Imports MireVia.MessagingService.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Contextual.Interfaces
Imports IxbeDor.Contextual.ViewModels
Imports IxbeDor.Controls.Button
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ControlCenter.ViewModels.Dataviews
    Public Class SearchesGridControlViewModel
        Inherits BaseVolatileGridControlViewModel(Of SearchModel)
        Private _restDal As IControlCenterDAL
        Private _windowService As IWindowService
        ''' <summary>
        ''' VB runs field initializers after the base constructor returns but before the rest of
        ''' New, so both singletons are already assigned when the constructor registers its message
        ''' handlers.
        ''' </summary>
        Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance
        Private _contextGenerator As ContextMenuService.ContextMenuService
        Private _columns As IEnumerable(Of GridColumn)
        Private _rowMenuItems As IEnumerable(Of IContextMenuItem)
        Private _openSearch As IPermissionCommand
        Private _keyBindings As IEnumerable(Of KeyBinding)
        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)
        Private _deleteCommand As IPermissionCommand
        Private _addCommand As IPermissionCommand

        Public Sub New(restDal As IControlCenterDAL, windowService As IWindowService)
            ' The base class uses this Guid to identify the grid, and the plugin header filter in
            ' GetHeaderButtons compares plugin items against the grid's Guid.
            MyBase.New(Constants.SearchGridControlGuid, Nothing, ColumnMenuItem.Default, True, True)
            ' The data access layer must be stored before ReloadButtonsAndContextMenus runs,
            ' because that call creates the context menu service from _restDal.
            _restDal = restDal
            _windowService = windowService
            ' Each registration routes one kind of Search message to its handler; Dispose removes
            ' all three with a single Deregister(Me).
            MessageService.Register(Of IObjectModifiedEventMessage(Of Search))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectCreatedEventMessage(Of Search))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of Search))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            ' Populates the row menu and header items during construction and raises change
            ' notifications, so the getters' lazy branches normally find their fields already set.
            Call ReloadButtonsAndContextMenus()
        End Sub

#Region "Properties"
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
            Get
                Return "There are currently no searches to display"
            End Get
        End Property

        Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property FileName As String
            Get
                Return "SearchesGridControlViewModel"
            End Get
        End Property

        Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
            Get
                If _contextGenerator Is Nothing Then
                    ' Created on first use with the data access layer from the constructor, then
                    ' reused for every menu rebuild.
                    _contextGenerator = New ContextMenuService.ContextMenuService(_restDal)
                End If
                Return _contextGenerator
            End Get
        End Property

        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                If _columns Is Nothing Then
                    ' The second column binds a nested path, so a search with no SearchFolder
                    ' shows an empty Folder cell.
                    _columns = {New GridColumn With {.Header = "Name", .PropertyName = "DisplayName", .IsDefault = True, .Order = 0},
                        New GridColumn With {.Header = "Folder", .PropertyName = "SearchFolder.Name", .IsDefault = True, .Order = 1}}
                End If
                Return _columns
            End Get
        End Property

        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                If _rowMenuItems Is Nothing Then
                    ' The menu is built against the Selection present at this moment and is not
                    ' rebuilt when the selection changes, unless ReloadButtonsAndContextMenus
                    ' runs.
                    _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Search,
                                                                                   Selection)
                End If
                Return _rowMenuItems
            End Get
        End Property

        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                If _openSearch Is Nothing Then
                    _openSearch = CommandHelpers.GetPermissionCommand(Constants.OpenSearchWindowCommandGuid)
                End If
                ' A new RelayCommand is returned on every read, and it carries the first selected
                ' item as of that read as its command parameter.
                Return New RelayCommand(AddressOf _openSearch.Execute, AddressOf _openSearch.CanExecute, AddressOf _openSearch.MayExecute,
                                        _openSearch.MayExecuteChanges, If(Selection(0) IsNot Nothing, Selection(0), Nothing))
            End Get
        End Property

        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                If _keyBindings Is Nothing Then
                    ' Reads DeleteCommand once, so the Delete key stays bound to that one
                    ' RelayCommand instance.
                    _keyBindings = {New KeyBinding(DeleteCommand, Key.Delete, ModifierKeys.None)}
                End If

                Return _keyBindings
            End Get
        End Property

        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                If _headerItems Is Nothing Then
                    _headerItems = GetHeaderButtons()
                End If
                Return _headerItems
            End Get
        End Property

        Public ReadOnly Property DeleteCommand As IPermissionCommand
            Get
                If _deleteCommand Is Nothing Then
                    _deleteCommand = CommandHelpers.GetPermissionCommand(Constants.DeleteSearchCommandGuid)
                End If
                ' The wrapper ignores its own parameter and passes the whole Selection to the
                ' permission command, so pressing Delete acts on every selected row. This layer
                ' always allows MayExecute, but it still forwards the underlying
                ' MayExecuteChanges.
                Return New RelayCommand(AddressOf DeleteCommandExecute, AddressOf DeleteCommandCanExecute,
                                        AddressOf DeleteCommandMayExecute, _deleteCommand.MayExecuteChanges, Nothing)
            End Get
        End Property

        Private Sub DeleteCommandExecute(param As Object)
            ' _deleteCommand is assigned by the DeleteCommand getter, and that getter is the only
            ' place these handlers are wired up.
            _deleteCommand.Execute(Selection)
        End Sub

        Private Function DeleteCommandCanExecute(param As Object) As Boolean
            Return _deleteCommand.CanExecute(Selection)
        End Function

        Private Function DeleteCommandMayExecute(param As Object) As Boolean
            Return True
        End Function

        Public ReadOnly Property AddCommand As IPermissionCommand
            Get
                If _addCommand Is Nothing Then
                    Dim permissionCommand = CommandHelpers.GetPermissionCommand(Constants.CreateSearchCommandGuid)
                    ' Execution goes to AddCommandActionAsync, which resolves the parent folder
                    ' first, while the enabled and permitted checks come straight from the
                    ' create-search permission command.
                    _addCommand = New RelayCommand(AddressOf AddCommandActionAsync, AddressOf permissionCommand.CanExecute,
                                                   AddressOf permissionCommand.MayExecute, permissionCommand.MayExecuteChanges, Nothing)
                End If
                Return _addCommand
            End Get
        End Property
#End Region

#Region "Methods"
        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            Dim listing As New BindableCollection(Of IComboButtonViewModel)

            ' Change notifications stay off while the list is filled. They are switched back on
            ' after the Try block, so this also happens when an error is logged.
            listing.SuppressCollectionChanged = True

            Try
                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateSearches) Then
                    Dim basicAdd As New ComboButtonViewModel(AddCommand, LocalizationService.GetString("Global", "Add", True),
                                                             Nothing, 0)
                    listing.Add(basicAdd, False)
                End If

                ' The Commands button needs both run and modify rights. It copies the children of
                ' the row-menu entry whose header equals the localized "Commands" text. For
                ' example, if that entry has three children, the button gets those three.
                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.RunSearches) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ModifySearches) Then
                    Dim commandButton As New GridControlComboButtonViewModel(New List(Of IContextMenuItem),
                                                                                 LocalizationService.GetString("Global",
                                                                                                               "Commands",
                                                                                                               True), Nothing) _
                    With {.CommandParameter = Selection}
                    ' Suppressing notifications here avoids one UI update per copied child; they
                    ' are restored before the button is added.
                    commandButton.Children.SuppressCollectionChanged = True

                    For Each item In RowMenuItems
                        If item.Header = LocalizationService.GetString("Global", "Commands", True) Then
                            For Each subItem In item.Children

                                commandButton.Children.Add(subItem, False)
                            Next
                        End If
                    Next

                    commandButton.Children.SuppressCollectionChanged = False
                    listing.Add(commandButton, False)
                End If

                Dim headers As New Dictionary(Of Guid, IxbeDor.Integrations.Interfaces.IGridControlHeaderItem)

                ' Keyed by Guid: when a plugin Guid repeats, only the first item with that Guid is
                ' kept.
                For Each item In (From i In objPlugin.GridControlHeaderItems Where i.GridControlGuid = Guid)
                    If Not headers.ContainsKey(item.Guid) Then
                        headers.Add(item.Guid, item)
                    End If
                Next
                ' Plugin buttons are ordered by Header and placed after the built-in Add and
                ' Commands buttons.
                Dim additionalEntries = From i In headers.Values Where i.GridControlGuid = Guid
                                        Order By i.Header
                For Each item In additionalEntries
                    listing.Add(item, False)
                Next
            Catch ex As Exception
                ' On failure the buttons added so far are still returned, so a partial header can
                ' appear.
                g_Logger.LogEvent($"Error in: {FileName}, method: {NameOf(GetHeaderButtons)}, message: {ex.Message}",
                                  EventLogEntryType.Error, 1)
            End Try

            listing.SuppressCollectionChanged = False
            Return listing
        End Function

        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Search))
            'Check to see if we should refresh whenever an underlying aspect of the search selection is changed.
            'With no parent search folder selected, the all-searches view is always refreshed
            If If(Target?.Key, 0) > 0 Then
                If If(message.Item.SearchFolder?.Id, "0") = Target.Key.ToString Then
                    'reloading the items will fetch the tree element on screen. Do not force a folder tree refresh.
                    RefreshCommand.Execute(Nothing)
                End If
            Else
                RefreshCommand.Execute(Nothing)
            End If
        End Sub

        Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of Search))
            ' Unlike the modified handler, a deleted search with no folder or an empty folder Id
            ' refreshes even a folder-specific view.
            If Target Is Nothing OrElse Target.Key = 0 OrElse message.Item.SearchFolder Is Nothing OrElse
               String.IsNullOrEmpty(message.Item.SearchFolder.Id) OrElse message.Item.SearchFolder.Id = Target.Key.ToString Then
                RefreshCommand.Execute(Nothing)
            End If
        End Sub

        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of Search))
            ' Uses the same refresh rule as the delete handler, so a new search with no folder
            ' refreshes any view.
            If Target Is Nothing OrElse Target.Key = 0 OrElse message.Item.SearchFolder Is Nothing OrElse
               String.IsNullOrEmpty(message.Item.SearchFolder.Id) OrElse message.Item.SearchFolder.Id = Target.Key.ToString Then
                RefreshCommand.Execute(Nothing)
            End If
        End Sub

        Private Sub ReloadButtonsAndContextMenus()
            ' Must run before GetHeaderButtons, which copies its Commands children from
            ' RowMenuItems; in the other order a rebuild would copy the old menu.
            _rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Search, Selection)
            _headerItems = GetHeaderButtons()
            ' Raised after both fields are replaced, so bindings re-read the new collections.
            NotifyPropertyChanged(NameOf(HeaderItems))
            NotifyPropertyChanged(NameOf(RowMenuItems))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If disposing Then
                ' Removes every registration made in the constructor for this instance.
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub
#End Region

#Region "Methods to Override on the BVGRID"
        Public Overrides Async Function [GetCount]() As Task(Of Integer)

            Try
                ' A key below 1 means no folder is selected, so the count covers all searches. If
                ' Target is Nothing, the resulting exception is caught and the count falls back to
                ' 0.
                If Target.Key < 1 Then
                    Return Await _restDal.GetAllSearchesCountAsync()
                End If

                Return Await _restDal.GetSearchCountForFolderAsync(Target.Key)


            Catch ex As Exception
                g_Logger.LogEvent($"Error in: {FileName}, method: {NameOf([GetCount])}, message: {ex.Message}",
                                  EventLogEntryType.Error, 1, False)
            End Try
            Return 0
        End Function

        Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of SearchModel))

            ' IsLoaded is set before the fetch, so it is already True while IsLoading is True and
            ' also after a failed load.
            IsLoading = True
            IsLoaded = True

            Try
                If Target.Key < 1 Then
                    Dim allSearches As IEnumerable(Of Search) =
                            Await _restDal.GetAllSearchesAsync()

                    ' Each Search is wrapped in a SearchModel and sorted by DisplayName; the
                    ' folder branch below sorts the same way.
                    Return allSearches.Select(Function(x) New SearchModel(x)).OrderBy(Function(order) order.DisplayName)
                Else

                    Dim allSearches As IEnumerable(Of Search) =
                            Await _restDal.GetSearchesForFolderAsync(Target.Key)

                    Return allSearches.Select(Function(x) New SearchModel(x)).OrderBy(Function(order) order.DisplayName)
                End If

            Finally
                ' Runs even when the fetch throws, so the loading flag is cleared and Items is
                ' re-announced. The exception itself is not caught here and reaches the caller.
                IsLoading = False
                NotifyPropertyChanged(NameOf(Items))
            End Try

        End Function

        ''' <summary>
        ''' Holds the folder fetched by the last add; it is reused only while its Id string matches
        ''' Target.Key.
        ''' </summary>
        Private CachedLastParentFolder As SearchFolder
        ''' <summary>
        ''' Async Sub, so callers cannot await it. With Target.Key 5 and a cached folder Id "5", no
        ''' fetch happens. With key 8, folder 8 is fetched and cached first. A failed fetch falls
        ''' back to creating the search with no folder.
        ''' </summary>
        Private Async Sub AddCommandActionAsync(param As Object)
            ' Looked up fresh on each run instead of reusing the command captured inside
            ' AddCommand.
            Dim perm As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.CreateSearchCommandGuid)
            If Target.Key > 0 Then
                If Not CachedLastParentFolder Is Nothing Then
                    If Target.Key.ToString = CachedLastParentFolder.Id Then
                        perm.Execute(CachedLastParentFolder)
                        Return
                    End If

                End If

                Try
                    CachedLastParentFolder = Await _restDal.GetSearchFolderAsync(Target.Key)
                    perm.Execute(CachedLastParentFolder)

                Catch ex As Exception
                    perm.Execute(Nothing)
                End Try
            Else
                ' A key of 0 or below means no folder is in view, so the search is created without
                ' a parent folder.
                perm.Execute(Nothing)
            End If
        End Sub
#End Region

    End Class
End Namespace
