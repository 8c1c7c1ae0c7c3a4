' Builds and maintains a searchable tree with one localized root, clients beneath it, and each
' client's locations beneath that client. Every rebuild goes through PopulateClientLocations,
' which is reached from LoadData, the refresh command and the limit-to-primary toggle. Create,
' delete and modify messages for clients and locations start a TimedAction (built with 500 and
' Refresh), which hands the refresh to the UI dispatcher. The limit-to-primary flag is read from
' and saved to a per-user config key and decides which clients appear. Each rebuild carries the
' old selection and expansion over to the new tree before swapping it in, and Dispose deregisters
' messaging and stops queued refreshes.
#Region " Imports "

Imports System.ComponentModel
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces

#End Region

Namespace ControlCenter.ViewModels.BrowserViewModels
	Public Class ClientLocationsBrowserViewModel
		Inherits SearchableTreeViewModel
		Implements IDisposable

#Region " Constructors "

		Public Sub New(ByVal dal As IControlCenterDAL)
			MyBase.New(Nothing, False, Integer.MaxValue, TreeSelectionMode.SelectableContainers, True)
			_dal = dal

			' Each registration binds to the handler overload whose parameter type matches the
			' message type, so clients and locations each get their own three handlers.
			MessageService.Register(Of IObjectCreatedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
			MessageService.Register(Of IObjectDeletedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
			MessageService.Register(Of IObjectModifiedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

			MessageService.Register(Of IObjectCreatedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
			MessageService.Register(Of IObjectDeletedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
			MessageService.Register(Of IObjectModifiedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

			' Messages never rebuild the tree directly; they only start this action, which ends in
			' Refresh.
			_timedRefresh = New TimedAction(500, New Action(AddressOf Refresh))

			SearchOnEnterKey = True
		End Sub

#End Region

#Region " Private Methods "

#Region " Declarations "

		Private ReadOnly _dal As IControlCenterDAL
		''' <summary>
		''' Evaluated once per instance from the per-user config key, defaulting to "False";
		''' LimitToPrimaryAction writes the same key back.
		''' </summary>
		Private _limitToPrimary As Boolean = CBool(objConfig.Prop("LTUser_" & g_Permissions.User.UserID & "_LimitToPrimaryClients", "False"))
		''' <summary>
		''' While True, loading reads the DAL caches and reports to the opening completion tracker;
		''' PopulateClientLocations clears it after the first load.
		''' </summary>
		Private _firstRun As Boolean = True
		''' <summary>
		''' Used only to name this class in logged warnings.
		''' </summary>
		Private ReadOnly _filename As String = "ClientLocationsBrowserViewModel"
		Private ReadOnly _timedRefresh As TimedAction

#Region " Command Declarations "

		Private _contextGenerator As ContextMenuService.ContextMenuService
		Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
		Private ReadOnly _messageService As MessagingService.Interfaces.IMessagingService =
				MessagingService.MessagingService.Instance

		Private ReadOnly _openClientCommand As IPermissionCommand =
				New RelayCommand(AddressOf OpenClientAction, Nothing, Nothing, False, Nothing)

		Private ReadOnly _openLocationCommand As IPermissionCommand =
				New RelayCommand(AddressOf OpenLocationAction, Nothing, Nothing, False, Nothing)

		Private ReadOnly _limitToPrimaryCommand As New RelayCommand(AddressOf LimitToPrimaryAction, Nothing, Nothing, False, Nothing)
		Private ReadOnly _refreshCommand As IPermissionCommand = New RelayCommand(AddressOf RefreshCommandAction, Nothing, Nothing, False, Nothing)

#End Region

#End Region

#Region " Properties "

		Private ReadOnly Property LocalizationService As ILocalizationService
			Get
				Return _localizationService
			End Get
		End Property

		Private ReadOnly Property MessageService As MessagingService.Interfaces.IMessagingService
			Get
				Return _messageService
			End Get
		End Property

		''' <summary>
		''' Created on first use, when a context menu is first built, and then reused with the same
		''' DAL.
		''' </summary>
		Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
			Get
				If _contextGenerator Is Nothing Then
					_contextGenerator = New ContextMenuService.ContextMenuService(_dal)
				End If
				Return _contextGenerator
			End Get
		End Property

#Region " Command Properties "

		Public ReadOnly Property OpenClientCommand As IPermissionCommand
			Get
				Return _openClientCommand
			End Get
		End Property

		''' <summary>
		''' The tree item's Key is the client id set in PopulateClientLocations; parameters that are
		''' not tree items are ignored.
		''' </summary>
		Private Sub OpenClientAction(ByVal prop As Object)
			Dim item = TryCast(prop, ISearchableTreeItem)
			If item IsNot Nothing Then
				g_WindowOpener.ClientForm(item.Key)
			End If
		End Sub

		Public ReadOnly Property OpenLocationCommand As IPermissionCommand
			Get
				Return _openLocationCommand
			End Get
		End Property

		''' <summary>
		''' ParentKey holds the owning client id and Key the location id, both set in
		''' PopulateClientLocations; any exception from opening the form is logged, not raised.
		''' </summary>
		Private Sub OpenLocationAction(ByVal prop As Object)
			Try
				Dim item = TryCast(prop, ISearchableTreeItem)
				If item IsNot Nothing Then
					g_WindowOpener.LocationForm(item.ParentKey, item.Key)
				End If
			Catch ex As Exception
				g_Logger.LogException(ex, Nothing)
			End Try
		End Sub

		Public ReadOnly Property LimitToPrimaryCommand As RelayCommand
			Get
				Return _limitToPrimaryCommand
			End Get
		End Property

		''' <summary>
		''' Flips the flag, saves it under the per-user key, then starts a reload without awaiting
		''' it, so the menu checkbox and the tree follow the new value.
		''' </summary>
		Private Sub LimitToPrimaryAction(prop As Object)
			_limitToPrimary = Not _limitToPrimary
			objConfig.SaveProp("LTUser_" & g_Permissions.User.UserID & "_LimitToPrimaryClients", _limitToPrimary.ToString, objdbCMD)
			Me.LoadData()
		End Sub

#Region " Context Menus "

		''' <summary>
		''' Items whose CommandParameter is not a TargetedObject get an empty menu. Clients and
		''' locations get the shared generator's menu for their type and key, and the item with Key
		''' 0, which this code treats as the root, also gets the limit-to-primary checkbox.
		''' </summary>
		Public Overrides Function ItemMenuGenerator(item As ISearchableTreeItem) As IEnumerable(Of IContextMenuItem)
			Dim contextMenuList As New List(Of IContextMenuItem)

			If TypeOf item.CommandParameter Is TargetedObject Then
				Dim targetedObject As TargetedObject = DirectCast(item.CommandParameter, TargetedObject)

				If targetedObject.TargetType = ManagedType.Client Then
					contextMenuList = ContextGenerator.BuildContextMenuTreeForTarget(Integrations.Interfaces.IContextMenuItem.Type.Client,
																					item.Key).ToList
				ElseIf targetedObject.TargetType = ManagedType.Location Then
					contextMenuList = ContextGenerator.BuildContextMenuTreeForTarget(Integrations.Interfaces.IContextMenuItem.Type.Location,
																					item.Key).ToList
				End If
			Else
				Return New List(Of IContextMenuItem)
			End If

			If item.Key = 0 Then
				' A separator is added only when there are entries before it and the last one is
				' not already a separator, so the menu never starts with or doubles a separator.
				If contextMenuList.Any AndAlso Not (TypeOf contextMenuList.Last Is ContextMenuSeparator) Then
					contextMenuList.Add(New ContextMenuSeparator)
				End If

				' The checkbox is shown ticked when _limitToPrimary is True and runs
				' LimitToPrimaryCommand when clicked.
				Dim limitToPrimaryItem As New ContextMenuItem(LocalizationService.GetString("frmMain", "LimitToPrimary", True),
														LimitToPrimaryCommand, Nothing, _limitToPrimary, IContextMenuItem.SubItemSelectionMode.Checkbox)

				contextMenuList.Add(limitToPrimaryItem)
			End If

			Return contextMenuList
		End Function

#End Region

#End Region

#End Region

#Region " Public Methods "

#Region " Command Declarations "

		Public Overrides ReadOnly Property RefreshCommand As IPermissionCommand
			Get
				Return _refreshCommand
			End Get
		End Property

#End Region

#End Region

#Region " Messaging "

		Private Sub HandleIObjectCreatedEventMessage(ByVal message As IObjectCreatedEventMessage(Of Client))
			_timedRefresh.Start()
		End Sub

		Private Sub HandleIObjectDeletedEventMessage(ByVal message As IObjectDeletedEventMessage(Of Client))
			_timedRefresh.Start()
		End Sub

		''' <summary>
		''' A modification refreshes only when DoesObjectModifiedRequireRefresh finds that the
		''' displayed name changed or cannot tell.
		''' </summary>
		Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Client))
			If DoesObjectModifiedRequireRefresh(message.Item.Id, message.Item.Name, ManagedType.Client) Then
				_timedRefresh.Start()
			End If
		End Sub

		Private Sub HandleIObjectCreatedEventMessage(ByVal message As IObjectCreatedEventMessage(Of Location))
			_timedRefresh.Start()
		End Sub

		Private Sub HandleIObjectDeletedEventMessage(ByVal message As IObjectDeletedEventMessage(Of Location))
			_timedRefresh.Start()
		End Sub

		Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Location))
			' The location id is converted to a string so both types share the same string-based
			' check.
			If DoesObjectModifiedRequireRefresh(message.Item.Id.ToString, message.Item.Name, ManagedType.Location) Then
				_timedRefresh.Start()
			End If
		End Sub

		''' <summary>
		''' Returns True (refresh) when the tree is empty, the id or name is empty, or the id is not
		''' a positive integer. Otherwise it walks every item under the root, and the first item
		''' with that key and a matching type (or any non-ManagedTreeItem) decides. For example,
		''' client "12" shown as "North" and renamed "North Ltd" differs from its header, so it
		''' returns True; if only other fields changed, it returns False. An id not found in the
		''' tree returns True.
		''' </summary>
		Private Function DoesObjectModifiedRequireRefresh(objectId As String, objectName As String, objectType As ManagedType) As Boolean

			Dim computerId As Integer = -1

			If Items Is Nothing OrElse Items.Count < 1 OrElse
			   String.IsNullOrEmpty(objectId) OrElse String.IsNullOrEmpty(objectName) OrElse
			   Not Integer.TryParse(objectId, computerId) OrElse
			   computerId < 1 Then Return True

			For Each item As ISearchableTreeItem In Helpers.SearchableTreeHelpers.GetListOfAllItemsInTree(Items(0))
				If item.Key.ToString = objectId Then
					If TypeOf item IsNot ManagedTreeItem OrElse (DirectCast(item, ManagedTreeItem).Type = objectType) Then
						If objectName <> item.Header Then
							Return True
						Else
							Return False
						End If
					End If
				End If
			Next

			Return True
		End Function

		''' <summary>
		''' BeginInvoke queues the refresh on the UI dispatcher, and the disposed check runs only
		''' when that queued call executes, so a refresh queued before Dispose does nothing.
		''' </summary>
		Private Sub Refresh()
			With System.Windows.Application.Current.Dispatcher
				.BeginInvoke(
					Sub()
						If Not Me.disposedValue Then RefreshCommand.Execute(Nothing)
					End Sub)
			End With

		End Sub

#End Region

#Region " IDisposable Support "

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			' Suppressing collection change notifications before clearing selection and items
			' avoids a notification for each removed item; disposedValue is then set whether or
			' not disposing was True.
			If Not Me.disposedValue Then
				If disposing Then
					' unregister from messaging
					MessagingService.MessagingService.Instance.Deregister(Me)

					' set to suppress collectionchanged messages during clearing down
					Items.SuppressCollectionChanged = True

					' Clear selection
					SelectedItem = Nothing

					' Clear items on unlink
					Items.Clear()
				End If
			End If
			Me.disposedValue = True
		End Sub

		' This code added by Visual Basic to correctly implement the disposable pattern.
		Public Sub Dispose() Implements IDisposable.Dispose
			' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
			Dispose(True)
		End Sub

#End Region

#Region " Data Load/Populate Methods "

		''' <summary>
		''' Public entry point for loading; it simply awaits the same rebuild the refresh command
		''' uses.
		''' </summary>
		Async Function LoadData() As Task
			Await PopulateClientLocations()
		End Function

#End Region

#End Region

		Private disposedValue As Boolean
		''' <summary>
		''' Builds a complete new tree off to the side and only then replaces Items. An exception
		''' inside the inner Try is logged and leaves the previous tree in place.
		''' </summary>
		Private Async Function PopulateClientLocations() As Task
			Try
				IsLoading = True

				Try
					Dim locations As IEnumerable(Of Location)
					Dim clients As IEnumerable(Of Client)

					' On the first load, cached lists are used when present and the async queries
					' only when a cache returns Nothing.
					If _firstRun Then
						IndicatorService.ControlCenterOpeningCompletionTracker.RegisterTask(False)
						locations = _dal.GetAllLocationsCache()
						If locations Is Nothing Then locations = Await _dal.GetAllLocationsAsync

						clients = _dal.GetAllClientsCache()
						If clients Is Nothing Then clients = Await _dal.GetAllClientsAsync
					Else
						' back up locations query so it can spend the longest time running while clients query runs too
						Dim locationsQuery = _dal.GetAllLocationsAsync
						Dim clientsQuery = _dal.GetAllClientsAsync

						locations = Await locationsQuery
						clients = Await clientsQuery
					End If

					' in the case where we are in primary mode only, check to see which clients we are dealing with
					Dim clientList As String = SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients)
					' Wrapping the list in commas lets Contains match whole ids: with preferred
					' clients 3 and 14 the check string is ",3,14,", so client 4 looks for ",4,"
					' and is not matched, while client 14 is.
					Dim limitToPrimaryCheck As String = String.Concat(",", clientList, ",")

					Dim managedItemList As New List(Of IManagedSearchableTreeItem)
					' Sorted by name, then id. Locations with no client, an empty client id or
					' client id "0" are logged as a warning and left out of the tree.
					For Each loc As Location In locations.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
						If loc.Client Is Nothing OrElse
						   String.IsNullOrEmpty(loc.Client.Id) OrElse
						   loc.Client.Id = "0" Then
							g_Logger.LogEvent(String.Format("Invalid data noted in {0} performing {1}. Location '{2} ({3})' was returned from REST " &
															"with invalid Client property.", _filename, "PopulateClientLocations", loc.Name, loc.Id),
											  EventLogEntryType.Warning, 1, False)
						Else
							managedItemList.Add(New ManagedTreeItem(loc.Name, Convert.ToInt32(loc.Id), ManagedType.Location, True, False, Nothing, OpenLocationCommand, False, True) _
												With {.CommandParameter = New TargetedObject(Convert.ToInt32(loc.Id), ManagedType.Location, Nothing),
													  .ParentKey = Convert.ToInt32(loc.Client.Id),
													  .ShowKey = objConfig.globallyShowIds})

						End If
					Next

					' Keyed by client id so locations can find their parent; a duplicate client id
					' makes Add throw and ends the load in the inner catch.
					Dim clientItemList As New Dictionary(Of Integer, IManagedSearchableTreeItem)
					For Each cl In clients.OrderBy(Function(order) order.Name).ThenBy(Function(secondOrder) secondOrder.Id)
						' A client is kept when the preferred list converts to "0", when limiting
						' is off, or when its id appears in the preferred list.
						If SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) = "0" OrElse
										 Not _limitToPrimary OrElse
										 limitToPrimaryCheck.Contains(String.Concat(",", cl.Id, ",")) Then

							clientItemList.Add(Convert.ToInt32(cl.Id), New ManagedTreeItem(cl.Name, Convert.ToInt32(cl.Id), ManagedType.Client, True, False, Nothing, OpenClientCommand, False, True) _
											   With {.CommandParameter = New TargetedObject(Convert.ToInt32(cl.Id), ManagedType.Client, Nothing),
												 .ShowKey = objConfig.globallyShowIds})
						End If
					Next

					' Locations whose client was filtered out or not returned have no dictionary
					' entry and are dropped.
					For Each m In managedItemList
						If clientItemList.ContainsKey(m.ParentKey) Then
							clientItemList(m.ParentKey).Children.Add(m, False)
							m.Parent = clientItemList(m.ParentKey)
						End If
					Next

					Dim root As New RootTreeItem(LocalizationService.GetString("Global", "Clients", True), ManagedType.Client) With {
					.CommandParameter = New TargetedObject(0, ManagedType.Client, Nothing)}

					For Each i In clientItemList.Values
						root.Children.Add(i, False)
						i.Parent = root
					Next
					root.IsExpanded = True

					' The new tree now holds these items, so the working lists are no longer
					' needed.
					clientItemList.Clear()
					managedItemList.Clear()

					' If the old selection was the root, the new root is selected. Otherwise the
					' helper maps the old selection onto the matching item among the new children.
					If SelectedItem IsNot Nothing Then
						If TypeOf SelectedItem Is RootTreeItem Then
							root.IsSelected = True
							SelectedItem = root
						Else
							SelectedItem = Helpers.SearchableTreeHelpers.UpdateAndReturnSelectedItem(root.Children, SelectedItem)
						End If
					End If

					' Expansion state is copied from the old root's children to the new ones,
					' which must happen before Items is cleared below.
					If Items IsNot Nothing AndAlso Items.Count > 0 Then
						Helpers.SearchableTreeHelpers.SetExpandedProperties(DirectCast(Items(0), IParent(Of ISearchableTreeItem)).Children, root.Children)
					End If

					root.IsExpanded = True
					Items.Clear()
					Items.Add(root, False)

					' When nothing is selected, the root becomes the selection by default.
					If SelectedItem Is Nothing AndAlso Items.Count > 0 Then
						DirectCast(Items(0), IListItem).IsSelected = True
						SelectedItem = Items(0)
					End If
				Catch ex As Exception
					g_Logger.LogException(ex, Nothing)
				End Try

				' Runs even when the inner load failed, so the task registered with the opening
				' tracker is always completed, exactly once.
				If _firstRun Then
					IndicatorService.ControlCenterOpeningCompletionTracker.CompleteTask()
					_firstRun = False
				End If

				IsLoading = False
			Catch ex As Exception
				Throw
			End Try
		End Function

		''' <summary>
		''' Async Sub because the command action returns no task; the rebuild's own exceptions are
		''' logged inside PopulateClientLocations.
		''' </summary>
		Private Async Sub RefreshCommandAction(ByVal param As Object)
			Await PopulateClientLocations()
		End Sub

	End Class
End Namespace
