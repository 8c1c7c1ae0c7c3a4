' Builds a single-root tree of user folders, sorted by name and then Id, and keeps it current. The
' constructor subscribes to folder create, delete and modify messages and to cache-update
' messages, and each handler starts a timed action that queues the refresh command on the UI
' dispatcher. That command runs PopulateUsers, which rebuilds the tree, carries the old selection
' and expansion over, and swaps the new root into Items. Create and rename callbacks write through
' the DAL. Dispose deregisters from messaging and clears the tree, and refreshes queued after that
' point are skipped.
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels.Helpers

Imports IxbeDor.Controls
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces

Imports MireVia.ContextMenuService
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace ControlCenter.ViewModels.BrowserViewModels
Public Class UsersBrowserViewModel
    Inherits SearchableTreeViewModel
    Implements IDisposable

#Region " Private Properties "
    ''' <summary>
    ''' Stays True until the first PopulateUsers ends, even after a failure, so only the first load
    ''' reads the DAL's cached folder list.
    ''' </summary>
    Private _isFirstRun As Boolean = True
    Private _dal As IControlCenterDAL
    ''' <summary>
    ''' Started by every message handler instead of refreshing directly; built in the constructor
    ''' with 500 and Refresh as its callback.
    ''' </summary>
    Private _timedRefresh As TimedAction

    Private _windowService As IWindowService

    Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
    Private _messageService As IMessagingService = MessagingService.MessagingService.Instance
    Private _contextGenerator As ContextMenuService.ContextMenuService

    ''' <summary>
    ''' Executing this runs RefreshData, which starts PopulateUsers without awaiting the returned
    ''' task, so the command returns before the tree is rebuilt.
    ''' </summary>
    Private _refreshCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf RefreshData, Nothing, Nothing, False, Nothing)
#End Region ' Private Properties


#Region " Constructor "
    Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowService As IWindowService)
        ' The tree is editable only when the user holds both UsersView and UsersEdit, and the
        ' first child of the default selection is selected automatically.
        MyBase.New(
            Nothing,
            g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersView) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersEdit),
            TreeSelectionMode.AutoSelectFirstChildOfDefaultSelection,
            TreeDisplayMode.Default,
            True
            )

        _dal = dal
        _windowService = windowService

        ' All three folder messages are handled the same way, by starting the timed refresh; the
        ' message contents are not read.
        MessageService.Register(Of IObjectCreatedEventMessage(Of UserFolder))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
        MessageService.Register(Of IObjectDeletedEventMessage(Of UserFolder))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
        MessageService.Register(Of IObjectModifiedEventMessage(Of UserFolder))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

        MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)

        _timedRefresh = New TimedAction(500, AddressOf Refresh)
    End Sub
#End Region ' Constructor


#Region " Properties "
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
            ' Created on the first context-menu request, using the DAL passed to the constructor.
            If _contextGenerator Is Nothing Then _contextGenerator = New ContextMenuService.ContextMenuService(_dal)
            Return _contextGenerator
        End Get
    End Property

    Public Overrides ReadOnly Property RefreshCommand As IPermissionCommand
        Get
            Return _refreshCommand
        End Get
    End Property
#End Region ' Properties


#Region " Refresh Event "
    Private Sub RefreshData(param As Object)
        PopulateUsers()
    End Sub
#End Region ' Refresh Event


#Region " Context Menu Event Handling "
    Public Overrides Function ItemMenuGenerator(ByVal item As ISearchableTreeItem) As IEnumerable(Of IContextMenuItem)
        ' Folder items pass their UserFolder tag as the menu target; any other item, such as the
        ' root, passes its key. Both use the ClientUserFolder menu type.
        If item.Tag IsNot Nothing AndAlso TypeOf item.Tag Is UserFolder Then
            Return ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ClientUserFolder, item.Tag)
        Else
            Return ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ClientUserFolder, item.Key)
        End If
    End Function
#End Region ' Context Menu Event Handling


#Region " Dataview Overrides "
    Public Overrides ReadOnly Property NewItemPlaceholderName As String
        Get
            Return "New Folder"
        End Get
    End Property

    Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of UserFolder))
        _timedRefresh.Start()
    End Sub

    Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of UserFolder))
        _timedRefresh.Start()
    End Sub

    Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of UserFolder))
        ' Any modification triggers a rebuild, so a renamed folder shows its new name.
        _timedRefresh.Start()
    End Sub

    Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
        ' Only refreshes when the update list names the user-folder cache; a null list is ignored.
        If message.ItemsUpdated IsNot Nothing AndAlso message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSUserFolders) Then
            _timedRefresh.Start()
        End If
    End Sub
#End Region ' Dataview Overrides

    Private Sub Refresh()
        ' Queues the work on the WPF application dispatcher so the tree is rebuilt on the UI
        ' thread. The disposed check runs when the queued work executes, so a refresh queued
        ' before Dispose does nothing.
        System.Windows.Application.Current.Dispatcher.BeginInvoke(
            Sub()
                If Not Me.disposedValue Then RefreshCommand.Execute(Nothing)
            End Sub)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Deregistration comes first so that no new message can start a refresh while the tree is
        ' being torn down.
        If Not Me.disposedValue Then
            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)

                ' Change notifications are suppressed before the selection and items are cleared.
                CType(Me.Items, IxbeDor.Interfaces.IBindableCollection).SuppressCollectionChanged = True
                Me.SelectedItem = Nothing
                Me.Items.Clear()
            End If
        End If
        ' Set even when disposing is False, so later dispatcher callbacks still see the view model
        ' as disposed.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region
#End Region


#Region " Data Pull "
	Public Async Function LoadDataAsync() As Task
        Await PopulateUsers()
	End Function

	''' <summary>
	''' Any exception is logged and swallowed. IsLoading is still reset, and if the failure comes
	''' before Items.Clear the previous tree stays visible.
	''' </summary>
	Private Async Function PopulateUsers() As Task
		Me.IsLoading = True

		Try
			Dim MyTree As New RootTreeItem(LocalizationService.GetString("Global", "Users", True), ManagedType.Client)

			Dim allUserFolders As IEnumerable(Of UserFolder)

			' The first load takes the DAL's cached list without awaiting; later loads await a
			' fresh fetch.
			If _isFirstRun Then
				allUserFolders = _dal.GetAllUserFoldersCache
			Else
				allUserFolders = Await _dal.GetAllUserFoldersAsync()
			End If

			' Folders with equal names fall back to Id order, so two folders both named Sales keep
			' a stable relative order across rebuilds.
			For Each folder In allUserFolders.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)

				' A blank name is shown as "Unset Name Value". The Id goes through
				' Convert.ToInt32, so a non-numeric Id throws and is handled by the Catch below.
				Dim folderItem As New ManagedTreeItem(If(String.IsNullOrWhiteSpace(folder.Name), "Unset Name Value", folder.Name), Convert.ToInt32(folder.Id), ManagedType.Client, True, _
												 g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersView) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UsersEdit), Nothing, Nothing, False, True) With {.ShowKey = objConfig.globallyShowIds}
				folderItem.Tag = folder
				'Adding Child to Parent
				MyTree.Children.Add(folderItem, False)
				' The parent link is set by hand after the item is added to the root's children.
				folderItem.Parent = MyTree
			Next

			If Me.SelectedItem IsNot Nothing Then
                ' Finds the equivalent of the old selection in the new tree. When it resolves to
                ' an item with key 0, the new root is selected and flagged instead.
                Dim itemToSelect = SearchableTreeHelpers.UpdateAndReturnSelectedItem(New List(Of ISearchableTreeItem) From {MyTree}, Me.SelectedItem)
                If itemToSelect IsNot Nothing AndAlso itemToSelect.Key = 0 Then
					Me.SelectedItem = MyTree
					MyTree.IsSelected = True
				Else
					Me.SelectedItem = itemToSelect
				End If
			Else
				' With no prior selection, the new root becomes the selection.
				MyTree.IsSelected = True
			End If

            ' Copies expanded state from the old root's children onto the new ones before the old
            ' tree is discarded.
            If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 Then
                SearchableTreeHelpers.SetExpandedProperties(Me.Items(0).Children, MyTree.Children)
            End If
            MyTree.IsExpanded = True

            ' The root is replaced only after the new tree is fully built and its selection and
            ' expansion are set.
            Me.Items.Clear()
			Me.Items.Add(MyTree, False)

		Catch ex As Exception
			LogEvent($"Error populating Users Browser Nav Tree: {ex.Message}")
		End Try

		Me.IsLoading = False
		_isFirstRun = False
	End Function
#End Region


#Region " Create Callback "
	Public Overrides Async Function CreateKeyedItem(param As Object) As Task(Of ISearchableTreeItem)
        Dim newItem = TryCast(param, ISearchableTreeItem)

		' A wrong parameter type throws, but a blank name shows a dialog and returns Nothing so
		' that no folder is created.
		If newItem Is Nothing Then
			Throw New ArgumentException("UserBrowserViewModel.CreateKeyedItem: param is not ISearchableTreeItem")
		End If

		If String.IsNullOrWhiteSpace(newItem.Header) Then
			_windowService.ShowDialog("Unable to create a user folder without a name.", "Invalid Name", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
			Return Nothing
		End If

		Dim createdFolder = Await _dal.CreateUserFolderAsync(New UserFolder With {.Name = newItem.Header.Trim()})

		' The returned item is tagged with the folder that the DAL created, so its key and header
		' come from the created folder's Id and Name.
		Return New ManagedTreeItem(createdFolder.Name, Convert.ToInt32(createdFolder.Id), ManagedType.Client, True, True, Nothing, Nothing, False, True) With {.Tag = createdFolder, .ShowKey = objConfig.globallyShowIds}
    End Function
#End Region


#Region " Rename Callback "
	Public Overrides Async Function RenameCallback(item As ISearchableTreeItem) As Task
		' Only Id and the trimmed header are sent, and the refresh after it is started without
		' being awaited.
		Await _dal.UpdateUserFolderAsync(New UserFolder With {.Id = item.Key.ToString(), .Name = item.Header.Trim()})
		Me.RefreshData(Nothing)

		Return
	End Function
#End Region

End Class
End Namespace
