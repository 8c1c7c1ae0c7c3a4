' Shows search folders as a tree with one root, and rebuilds that tree from the data layer
' whenever the refresh command runs or a search folder created, modified or deleted message
' arrives. PopulateSearches does the work. It reads the cache on the first load and the async data
' call after that, sorts the folders, carries over the selection and expanded state, and swaps the
' new root into Items. Creating and renaming go through the data layer, and a rename then reloads
' the tree. Callers construct the view model, await LoadDataAsync to fill it, and call Dispose to
' stop message handling and empty the tree.
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Enums
Imports IxbeDor.Globals
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.ContextMenuService
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels.Helpers
Imports MireVia.Globals
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.Models
Imports System.ComponentModel

Namespace ControlCenter.ViewModels.BrowserViewModels

    Public Class SearchesBrowserViewModel
        Inherits SearchableTreeViewModel
        Implements IDisposable

#Region "Fields"
        Private _dal As IControlCenterDAL
        ''' <summary>
        ''' Stays True until the first PopulateSearches finishes, even if it failed, so only that
        ''' first load reads the cached folder list.
        ''' </summary>
        Private _firstRun As Boolean = True
        Private _windowService As IWindowService
        Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private ReadOnly _messageService As IMessagingService = MessagingService.MessagingService.Instance
        Private _contextGenerator As ContextMenuService.ContextMenuService
        ''' <summary>
        ''' RefreshData starts PopulateSearches without awaiting it, so the command returns before
        ''' the tree has been rebuilt.
        ''' </summary>
        Private _refreshCommand As IPermissionCommand = New RelayCommand(AddressOf RefreshData, Nothing, Nothing, False, Nothing)
        Private disposedValue As Boolean ' To detect redundant calls

#End Region


#Region "Constructors"
        Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
            ' Passes the manage-searches permission check and single selection mode to the base
            ' tree.
            MyBase.New(Nothing, g_Permissions.SystemAccess(UserPermissions.ManageSearches), 2, TreeSelectionMode.Single, True)
            _dal = dal
            _windowService = windowService

            ' All three handlers ignore the message contents and reload the whole tree.
            MessageService.Register(Of IObjectModifiedEventMessage(Of SearchFolder))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectCreatedEventMessage(Of SearchFolder))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of SearchFolder))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
        End Sub
#End Region

#Region "Properties"
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messageService
            End Get
        End Property

        Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
            Get
                ' Created on first use with the data layer given to the constructor.
                If _contextGenerator Is Nothing Then _contextGenerator = New ContextMenuService.ContextMenuService(_dal)
                Return _contextGenerator
            End Get
        End Property

        Private ReadOnly Property FileName As String
            Get
                ' Used only to name this class in logged error messages.
                Return NameOf(SearchesBrowserViewModel)
            End Get
        End Property

#End Region

#Region "Event Handlers"
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of SearchFolder))
            RefreshData(Nothing)
        End Sub
        Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of SearchFolder))
            RefreshData(Nothing)
        End Sub
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of SearchFolder))
            RefreshData(Nothing)
        End Sub
#End Region

#Region "Commands"

        Public Overrides ReadOnly Property RefreshCommand As IPermissionCommand
            Get
                Return _refreshCommand
            End Get
        End Property

#End Region
#Region "CommandCallbacks"
        Private Sub RefreshData(param As Object)
            PopulateSearches()
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' A Search_Folder item fetches its folder by key and builds a ReportFolder-typed menu for
        ''' it. Any other ManagedTreeItem gets the same menu type with target 0. An item that is not
        ''' a ManagedTreeItem gets an empty list.
        ''' </summary>
        Public Overrides Function ItemMenuGenerator(item As ISearchableTreeItem) As IEnumerable(Of IContextMenuItem)
            Dim contextCollection As New List(Of IContextMenuItem)()
            If TypeOf (item) Is ManagedTreeItem
                If DirectCast(item, ManagedTreeItem).Type = ManagedType.Search_Folder
                    contextCollection = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ReportFolder, _dal.GetSearchFolder((DirectCast(item, IKeyedItem)).Key)).ToList()
                Else
                    contextCollection = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ReportFolder, 0).ToList()
                End If
            End If
            Return contextCollection

        End Function

        Public Overrides ReadOnly Property NewItemPlaceholderName As String
            Get
                ' Default header for a newly added item before the user names it.
                Return "New Folder"
            End Get
        End Property

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Cleanup runs at most once, and only when called through Dispose().
            If Not Me.disposedValue Then
                If disposing Then
                    MessagingService.MessagingService.Instance.Deregister(Me)
                    Items.SuppressCollectionChanged = True
                    Me.SelectedItem = Nothing
                    Me.Items.Clear()
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub

#End Region

#Region "Async Methods"
        Public Async Function LoadDataAsync() As Task
            ' Public entry point that awaits the full load, unlike RefreshData, which does not
            ' wait.
            Await PopulateSearches()
        End Function
        Private Async Function PopulateSearches() As Task
            ' IsLoading is reset after the Try block, so it also clears when an exception is
            ' caught and logged.
            Me.IsLoading = True
            Try
                ' A fresh root is built on every load and its label is localized; the old tree is
                ' replaced rather than edited in place.
                Dim rootItem As New RootTreeItem(LocalizationService.GetString("Global", "Searches", True), ManagedType.Location)
                ' The first run reads the cache synchronously and every later run awaits a fresh
                ' fetch.
                Dim searches = If(_firstRun, _dal.GetAllSearchFoldersCache(), Await _dal.GetAllSearchFoldersAsync())

                ' Sorted by Name, then by Id as a string, so two folders both named "Q" with Ids
                ' "10" and "9" come out as "10", "9".
                For Each search As EvvaLin.Models.SearchFolder In searches.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
                    Dim key As Integer
                    ' Folders whose Id does not parse as an Integer are left out. An Id of "12"
                    ' becomes key 12, while "abc" is dropped.
                    If Integer.TryParse(search.Id, key) Then
                        ' Each child links to the root as its parent, carries its key in
                        ' CommandParameter for commands, and keeps the source model in Tag.
                        rootItem.Children.Add(New ManagedTreeItem(search.Name, key, ManagedType.Search_Folder, True, g_Permissions.SystemAccess(UserPermissions.ManageSearches), Nothing, Nothing, False, True) With {.ParentKey = rootItem.Key, .Parent = rootItem, .ShowKey = objConfig.globallyShowIds, .CommandParameter = New TargetedObject(key, ManagedType.Search_Folder, Nothing), .Tag = search}, False)
                    End If
                Next

                If Me.SelectedItem IsNot Nothing Then
                    ' Maps the old selection onto the new children. A match with key 0 selects the
                    ' root instead, and any other result is used directly, which may be Nothing.
                    Dim keyItem As ISearchableTreeItem = rootItem.Children.UpdateAndReturnSelectedItem(Me.SelectedItem)
                    If keyItem IsNot Nothing AndAlso (DirectCast(keyItem, IKeyedItem)).Key = 0 Then
                        Me.SelectedItem = rootItem
                        rootItem.IsSelected = True
                    Else
                        Me.SelectedItem = keyItem
                    End If
                End If

                If Items IsNot Nothing AndAlso Items.Count > 0 Then
                    ' Copies the expanded state from the old root's children before Items.Clear
                    ' discards the old tree, so this step must stay ahead of the clear.
                    Call (DirectCast(Items(0), IParent(Of ISearchableTreeItem))).Children.SetExpandedProperties(rootItem.Children)
                End If
                rootItem.IsExpanded = True
                Me.Items.Clear()
                Me.Items.Add(rootItem, False)
                ' On the first load, or when the old selection was not found, the root is
                ' selected.
                If Me.SelectedItem Is Nothing AndAlso Me.Items.Count > 0 Then
                    CType(Items(0), IListItem).IsSelected = True
                    Me.SelectedItem = Items(0)
                End If
            Catch ex As Exception
                ' Oops, something ungood just happened.
                g_Logger.LogEvent($"An error occured in '{FileName}' during method '{NameOf(PopulateSearches)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            End Try
            Me.IsLoading = False
            ' Set after the first attempt whether it succeeded or not, so later loads never fall
            ' back to the cache.
            _firstRun = False
        End Function

        Public Overrides Async Function CreateKeyedItem(param As Object) As Task(Of ISearchableTreeItem)
            ' The parameter must be an ISearchableTreeItem, or an ArgumentException is thrown. An
            ' empty or whitespace header shows a dialog and returns Nothing without creating
            ' anything.
            Dim item As ISearchableTreeItem = TryCast(param, ISearchableTreeItem)

            If item Is Nothing Then
                Throw New ArgumentException("SearchesBrowserViewModel.CreateKeyedItem: param is not ISearchableTreeItem")
            End If

            If String.IsNullOrWhiteSpace(item.Header) Then
                _windowService.ShowDialog("Unable to create a search folder without a name.", "Invalid Name", DialogButtons.Ok)
                Return Nothing
            End If

            ' The name is trimmed before saving, so a header of "  Q3  " is stored as "Q3".
            Dim search_folder As SearchFolder = Await _dal.CreateSearchFolderAsync(New SearchFolder() With {
                                                                                     .Name = item.Header.Trim()
                                                                                    })

            ' The returned item takes its name and key from the stored folder, not from the input,
            ' and the stored Id is converted to an Int32. The tree is not reloaded here.
            Return New ManagedTreeItem(search_folder.Name, (Convert.ToInt32(search_folder.Id)), ManagedType.Search_Folder, True, True, Nothing, Nothing, False, True) With {.Tag = search_folder, .ShowKey = objConfig.globallyShowIds}
        End Function

        Public Overrides Async Function RenameCallback(item As ISearchableTreeItem) As Task
            ' The key is sent back as the Id string along with the trimmed header, and the whole
            ' tree is reloaded afterwards so the sort order and selection reflect the new name.
            Await _dal.UpdateSearchFolderAsync(New SearchFolder() With {.Id = (DirectCast(item, IKeyedItem)).Key.ToString(), .Name = item.Header.Trim()})
            RefreshData(Nothing)
        End Function
#End Region

    End Class

End Namespace
