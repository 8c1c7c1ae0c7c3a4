Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.RepositoryAccess
Imports MireVia.ContextMenuService
Imports MireVia.ControlCenter.ViewModels.BrowserViewModels.Helpers
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports EvvaLin.Repositories
Imports IxbeDor
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports EvvaLinCommon

Namespace ControlCenter.ViewModels.BrowserViewModels
Public Class ScriptFoldersBrowserViewModel
	Inherits SearchableTreeViewModel
	Implements IDisposable
	Private _isFirstRun As Boolean = True
	Private ReadOnly _dal As IControlCenterDAL
	Private ReadOnly _windowService As IWindowService
	Private ReadOnly _timedRefresh As TimedAction
	Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
	Private _messageService As IMessagingService = MessagingService.MessagingService.Instance
	Private _contextGenerator As ContextMenuService.ContextMenuService
	Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
		Get
			' Created on the first menu request, using the same data layer.
			If _contextGenerator Is Nothing Then
				_contextGenerator = New ContextMenuService.ContextMenuService(_dal)
			End If
			Return _contextGenerator
		End Get
	End Property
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

	Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
		MyBase.New(Nothing, g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AutomateControlCenterScriptEdit))

		' Dependencies
		_dal = dal
		_windowService = windowService

		' menu items
		Me.MessageService.Register(Of IObjectCreatedEventMessage(Of ScriptFolder))(Me, Nothing, AddressOf Me.HandleIObjectCreatedEventMessage)
		Me.MessageService.Register(Of IObjectDeletedEventMessage(Of ScriptFolder))(Me, Nothing, AddressOf Me.HandleIObjectDeletedEventMessage)
		Me.MessageService.Register(Of IObjectModifiedEventMessage(Of ScriptFolder))(Me, Nothing, AddressOf Me.HandleIObjectModifiedEventMessage)

		' Every created, deleted or modified folder message starts this timed action instead of
		' reloading directly.
		_timedRefresh = New TimedAction(500, AddressOf Me.Refresh)
	End Sub

	Public Overrides Function ItemMenuGenerator(item As ISearchableTreeItem) As IEnumerable(Of IContextMenuItem)
		Return ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ScriptFolder, item.Tag).ToList()
	End Function


	Private ReadOnly _refreshCommand As IPermissionCommand = New RelayCommand(AddressOf Me.RefreshData)

	Public Overrides ReadOnly Property RefreshCommand As IPermissionCommand
		Get
			Return _refreshCommand
		End Get
	End Property
	Private Sub RefreshData(param As Object)
		' The returned task is not awaited. Load errors are logged inside PopulateScriptsAsync.
		PopulateScriptsAsync()
	End Sub

	''' <summary>
	'''  Default Name for New Script folders that are added by a user
	''' </summary>
	''' <returns>String</returns>
	''' <remarks>
	''' We can't put this on Header because
	'''  - if we do, we get a requestcycle because both the header and name are set to the same value, and we don't want to change the script's name
	'''  - if we change the header, the UI shows the name anyway and it goes back to not matching the value of header, resulting in it looking like nothing changed
	''' </remarks>
	Public Overrides ReadOnly Property NewItemPlaceholderName As String
		Get
			Return "New Folder"
		End Get
	End Property

	#Region "IObjectCreatedEventMessage - IObjectModifiedEventMessage - IObjectDeletedEventMessage"
	Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of ScriptFolder))
		_timedRefresh.Start()
	End Sub
	Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of ScriptFolder))
		_timedRefresh.Start()
	End Sub
	Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of ScriptFolder))
		_timedRefresh.Start()
	End Sub
	#End Region

	''' <summary>
	''' The reload is queued on the application dispatcher without waiting, so the bound tree is
	''' changed on the UI thread.
	''' </summary>
	Private Sub Refresh()
		' ReSharper disable once AsyncConverter.AsyncAwaitMayBeElidedHighlighting
		System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub()
			If Not disposedValue Then Me.RefreshCommand.Execute(Nothing)
		End Sub)
	End Sub

	''' <summary>
	''' 	To detect redundant calls
	''' </summary>
	Private disposedValue As Boolean

	''' <summary>
	''' 	IDisposable
	''' </summary>
	''' <param name="disposing">BOOL</param>
	Protected Overridable Sub Dispose(disposing As Boolean)
		' disposedValue makes repeated Dispose calls do nothing.
		If Not disposedValue Then
			If disposing Then
				' Stop listening to Messages
				MessagingService.MessagingService.Instance.Deregister(Me)
				Items.SuppressCollectionChanged = True
				' Selection is cleared before the items, so it never refers to a removed item.
				SelectedItem = Nothing
				Items.Clear()
			End If
		End If

		disposedValue = True
	End Sub

	''' <summary>
	''' 	IDisposable
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
		Dispose(True)
	End Sub

	Public Async Function LoadDataAsync() As Task
		Await PopulateScriptsAsync()
	End Function
	Private Async Function PopulateScriptsAsync() As Task
		IsLoading = True

		Try
			' Create root item
			Dim scriptsRootItem = New RootTreeItem(LocalizationService.GetString("Global", "Scripts"), ManagedType.Unknown)

			Dim scriptFolders As IEnumerable(Of ScriptFolder)

			' The first load reads the cached folder list. Later loads follow change messages, so
			' they fetch from the data layer.
			If _isFirstRun Then
				scriptFolders = _dal.GetAllScriptFoldersCache()
			Else
				scriptFolders = Await _dal.GetAllScriptFoldersAsync()
			End If

			Dim dictionary = New Dictionary(Of Integer, ISearchableTreeItem)()

			' Loop thru list of Scripts
			For Each t As ScriptFolder In scriptFolders
				' Integer.Parse throws on a non-numeric Id or ParentId. The catch below then logs
				' it, and Items keeps the previous tree because nothing is cleared until the new
				' tree is fully built.
				Dim keyInt As Integer = Integer.Parse(t.Id)
				Dim parentKeyInt As Integer = Integer.Parse(t.ParentId)

				' If two folders share an Id, the later one replaces the earlier.
				dictionary(keyInt) = New ManagedTreeItem(
				t.Name,
				keyInt,
				ManagedType.Group,
				True,
				g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AutomateControlCenterScriptEdit)) With {
				.ParentKey = parentKeyInt,
				.ShowKey = objConfig.globallyShowIds,
				.Tag = t
				}
			Next

			Dim searchableTreeItems As Dictionary(Of Integer, ISearchableTreeItem).ValueCollection = dictionary.Values
			' Children are attached in header-then-key order, so each level ends up alphabetical
			' whatever order the folders arrive in. A folder whose nonzero ParentKey matches no
			' loaded folder is left out of the tree.
			For Each child As ISearchableTreeItem In searchableTreeItems.OrderBy(Function(order) order.Header).ThenBy(Function(secondOrder) secondOrder.Key)
				' A ParentKey of 0 marks a top-level folder, which hangs under the localized root
				' item.
				If child.ParentKey = 0 Then
					scriptsRootItem.Children.Add(child)

					child.Parent = scriptsRootItem
				Else
					If dictionary.ContainsKey(child.ParentKey) Then
						dictionary(child.ParentKey).Children.Add(child)

						child.Parent = dictionary(child.ParentKey)
					End If
				End If
			Next

			' Update the Selected Item with the new VM passed in from the previous Browser.SelectedItem
			'      This keeps the highlight in the new Tree and maintains the same reference,
			'      allowing the Browser property changed events to be handled at the top level again
			If Me.SelectedItem IsNot Nothing Then
				' The old selection is mapped onto its counterpart in the new tree. A found item
				' with key 0 stands for the root, so the new root is selected instead.
				Dim foundSelectedItem As ISearchableTreeItem = scriptsRootItem.Children.UpdateAndReturnSelectedItem(Me.SelectedItem)

				If foundSelectedItem IsNot Nothing AndAlso foundSelectedItem.Key = 0 Then
					Me.SelectedItem = scriptsRootItem
					scriptsRootItem.IsSelected = True
				Else
					Me.SelectedItem = foundSelectedItem
				End If
			End If

			' Items(0) is still the old root here, so its expanded state is copied onto the new
			' children before the old tree is cleared.
			If Not Items Is Nothing AndAlso Items.Count > 0 Then SetExpandedProperties(Items(0).Children, scriptsRootItem.Children)
			scriptsRootItem.IsExpanded = True

			Items.Clear()

			Items.Add(scriptsRootItem)

			' With no previous selection, or none found in the new tree, the root becomes
			' selected.
			If Me.SelectedItem Is Nothing AndAlso Items.Count > 0 Then
				Items(0).IsSelected = True
				Me.SelectedItem = Items(0)
			End If
		Catch ex As Exception
			LogEvent($"Error populating Script Dataviews Browser Nav Tree: {ex.Message}")

		End Try

		' No matter what, we're not loading
		IsLoading = False

		' This is set even after a failed load, so every later refresh fetches from the data
		' layer.
		Me._isFirstRun = False
	End Function

	Public Overrides Async Function CreateKeyedItem(param As Object) As Task(Of ISearchableTreeItem)
		Dim item = DirectCast(param, ISearchableTreeItem)

		If item Is Nothing Then
			Throw New ArgumentException("ScriptsBrowserViewModel.CreateKeyedItem: param is not ISearchableTreeItem")
		End If

		' A blank name shows a dialog and returns Nothing, so no folder is created.
		If String.IsNullOrWhiteSpace(item.Header) Then
			_windowService.ShowDialog("Unable to create a script folder without a name.", "Invalid Name", DialogButtons.OK)
			Return Nothing
		End If

		Dim res = Await _dal.CreateAndReturnScriptFolderAsync(item.Header.Trim(), item.ParentKey)

		' Name and id come from the created folder; parent links come from the placeholder item.
		Dim newItem = New ManagedTreeItem(res.Name, Integer.Parse(res.Id), EvvaLin.Interfaces.ManagedType.Group, True, g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AutomateControlCenterScriptEdit)) With {
		.Tag = res,
		.ShowKey = objConfig.globallyShowIds,
		.Parent = item.Parent,
		.ParentKey = item.ParentKey
		}

		Dim _repositoryCachedAccess = IoC.Instance.GetInstance(Of IRepositoryAccessCached)()
		' Caches the new folder so cached lookups see it before the next full load.
		_repositoryCachedAccess.CacheEntity(res)
		Return newItem
	End Function

	Public Overrides Async Function RenameCallback(item As ISearchableTreeItem) As Task
		If item Is Nothing Then Throw New ArgumentException("ScriptsBrowserViewModel.RenameCallback: Null Tree Item parameter")
		If item.Tag Is Nothing OrElse Not TypeOf item.Tag Is ScriptFolder Then Throw New ArgumentException("ScriptsBrowserViewModel.RenameCallback: Null or Invalid Script Folder parameter")

		Dim sFolder = DirectCast(item.Tag, ScriptFolder)

		' The folder object is renamed in place before the id check and the server call.
		sFolder.Name = item.Header.Trim()

		Dim id = 0
		If Not Integer.TryParse(sFolder.Id, id) Then Throw New ArgumentException("ScriptsBrowserViewModel.RenameCallback: Script folder ID must be an Integer: " & sFolder.Id)

		Await _dal.RenameScriptFolderAsync(id, sFolder.Name)

		' refresh the repository cache of the new script folder Name
		Dim _repositoryCachedAccess = IoC.Instance.GetInstance(Of IRepositoryAccessCached)()
		_repositoryCachedAccess.CacheEntity(sFolder)
	End Function
End Class
End Namespace
