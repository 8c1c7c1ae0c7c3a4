' Backs the maximized monitors tile for one computer. It shows a monitor grid, or a plugin
' integration view, and a tree of state filters. Setup is lazy: the first call to
' SetSelectedStateFilter or SetProperties runs Initialize once. Initialize builds the grid view
' model, the integrations, the commands, the view finder and the filter tree, in that order.
' Choosing a state item or toggling a source checkbox rebuilds a DevExpress criteria and pushes it
' into the grid's FilterCriteria. Plugin sub-items instead make an integration context the current
' ViewModel. SetProperties reloads the grid and all counts, and applies the results on the UI
' thread.
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Threading
Imports System.Windows
Imports EvvaLinCommon
Imports IxbeDor.Integrations.ViewProvider.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.Monitors
Imports MireVia.ComputerScreen.Interfaces.Models
Imports DevExpress.Data.Filtering
Imports System.Windows.Input
Imports IxbeDor.Controls
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services.ViewFinder.Interfaces
Imports IxbeDor.Services.ViewFinder.Helpers
Imports IxbeDor.Services.CommandService.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

	Public Class MonitorsMaximizedDataTileViewModel
		Inherits BaseClasses.ComputerScreenMaximizedDataTileViewModelBase

		''' <summary>
		''' Shadows the base class's shared help address with this tile's own value.
		''' </summary>
		Public Shared Shadows ReadOnly Property HelpURL As String
			Get
				Return "https://docs.example/?cid=Monitors&psa=1"
			End Get
		End Property

#Region "Private Fields"

		Private Const ALL As String = "All Monitors"
		Private Const FAILED As String = "Failed"
		Private Const WARNING As String = "Warning"
		Private Const SUCCESS As String = "Success"
		Private Const INSTALLING As String = "Installing"
		Private Const DOONLY As String = "Data Collection Only"

		''' <summary>
		''' Maps a filter item's header text to the filter value sent to integrations. SetProperties
		''' looks items up by Header.ToString, so a sub-item gets a count only when its parent's
		''' header equals one of these constants. BuildFilters passes these same constants as the
		''' first argument when it creates the items.
		''' </summary>
		Private ReadOnly _monitorTileFilterApiLookupTable As New Dictionary(Of String, IMaxMonitorTileDataContext.MonitorTileFilters) From {
			{ALL, IMaxMonitorTileDataContext.MonitorTileFilters.All},
			{FAILED, IMaxMonitorTileDataContext.MonitorTileFilters.Failed},
			{WARNING, IMaxMonitorTileDataContext.MonitorTileFilters.Warning},
			{SUCCESS, IMaxMonitorTileDataContext.MonitorTileFilters.Success},
			{INSTALLING, IMaxMonitorTileDataContext.MonitorTileFilters.Installing},
			{DOONLY, IMaxMonitorTileDataContext.MonitorTileFilters.DataCollectionOnly}
		}

		Private _commandService As ICommandService
		Private _viewFinder As IViewFinder(Of Type)

		''' <summary>
		''' Grid view model. It stays Nothing until Initialize runs, and SetProperties replaces it
		''' with each freshly updated model.
		''' </summary>
		Private _dataViewModel As MonitorsGridViewModel
		''' <summary>
		''' Either the grid view model or an IMaxMonitorTileDataContext. This is the object the view
		''' finder resolves a view for.
		''' </summary>
		Private _viewModel As Object

		Private Property _integrations As IDictionary(Of String, IMaxMonitorTileDataContext)
		''' <summary>
		''' 0 until Initialize first runs, then 1. It is changed only through
		''' Interlocked.CompareExchange.
		''' </summary>
		Private _initialized As Int32 = 0
		Private Property _initializeLock As Object = New Object

		''' <summary>
		''' Holds the six top-level filter items in display order. It is Nothing until BuildFilters
		''' runs.
		''' </summary>
		Private _stateFilters As ObservableCollection(Of LTTreeNavItem)

		Private _selectedStateFilter As LTTreeNavItem

		Private _allMonitorsFilter As LTTreeNavItem
		Private _failedFilter As LTTreeNavItem
		Private _warningFilter As LTTreeNavItem
		Private _successFilter As LTTreeNavItem
		Private _installingFilter As LTTreeNavItem
		Private _dataCollectionOnlyFilter As LTTreeNavItem

		Private _isGroupFilterChecked As Boolean = False
		Private _isPluginFilterChecked As Boolean = False
		Private _isLocalFilterChecked As Boolean = False

		''' <summary>
		''' These three toggle commands are created at field initialisation. The state and plugin
		''' commands are created later, in BuildCommands.
		''' </summary>
		Private _groupFilterCommand As ICommand _
			  = New RelayCommand(AddressOf GroupFilterAction)

		Private _pluginFilterCommand As ICommand _
			 = New RelayCommand(AddressOf PluginFilterAction)

		Private _localFilterCommand As ICommand _
			  = New RelayCommand(AddressOf LocalFilterAction)

		Private vm As Object = Nothing

#End Region

#Region "Properties"

		Private ReadOnly Property CommandService As ICommandService
			Get
				Return _commandService
			End Get
		End Property

		Public ReadOnly Property ViewFinder As IViewFinder(Of Type)
			Get
				Return _viewFinder
			End Get
		End Property

		Public Property DataViewModel As MonitorsGridViewModel
			Get
				Return _dataViewModel
			End Get
			Set(value As MonitorsGridViewModel)
				SetProperty(_dataViewModel, value)
			End Set
		End Property

		Public Property ViewModel As Object
			Get
				Return _viewModel
			End Get
			Set(value As Object)
				SetProperty(_viewModel, value)
			End Set
		End Property

		Public ReadOnly Property StateFilters As ObservableCollection(Of LTTreeNavItem)
			Get
				Return _stateFilters
			End Get
		End Property

		''' <summary>
		''' Ignores Nothing, so a binding that clears its selection leaves the last chosen filter in
		''' place. The source toggle actions read their state from this item.
		''' </summary>
		Public Property SelectedStateFilter As LTTreeNavItem
			Get
				Return _selectedStateFilter
			End Get
			Set(value As LTTreeNavItem)
				If (value IsNot Nothing) Then
					SetProperty(_selectedStateFilter, value)
				End If
			End Set
		End Property

		Public ReadOnly Property AllMonitorsFilter As LTTreeNavItem
			Get
				Return _allMonitorsFilter
			End Get
		End Property

		Public ReadOnly Property FailedFilter As LTTreeNavItem
			Get
				Return _failedFilter
			End Get
		End Property

		Public ReadOnly Property WarningFilter As LTTreeNavItem
			Get
				Return _warningFilter
			End Get
		End Property

		Public ReadOnly Property SuccessFilter As LTTreeNavItem
			Get
				Return _successFilter
			End Get
		End Property

		Public ReadOnly Property InstallingFilter As LTTreeNavItem
			Get
				Return _installingFilter
			End Get
		End Property

		Public ReadOnly Property DataCollectionOnlyFilter As LTTreeNavItem
			Get
				Return _dataCollectionOnlyFilter
			End Get
		End Property

		Public Property IsGroupFilterChecked As Boolean
			Get
				Return _isGroupFilterChecked
			End Get
			Set(value As Boolean)
				SetProperty(_isGroupFilterChecked, value)
			End Set
		End Property

		Public Property IsPluginFilterChecked As Boolean
			Get
				Return _isPluginFilterChecked
			End Get
			Set(value As Boolean)
				SetProperty(_isPluginFilterChecked, value)
			End Set
		End Property

		Public Property IsLocalFilterChecked As Boolean
			Get
				Return _isLocalFilterChecked
			End Get
			Set(value As Boolean)
				SetProperty(_isLocalFilterChecked, value)
			End Set
		End Property

		''' <summary>
		''' Delegates to the grid view model, so this must not be used before Initialize has created
		''' DataViewModel. After setting the grid's criteria, it raises a change notification for
		''' this tile's own property.
		''' </summary>
		Public Shadows Property FilterCriteria As CriteriaOperator
			Get
				Return DataViewModel.FilterCriteria
			End Get
			Set(value As CriteriaOperator)
				DataViewModel.FilterCriteria = value
				NotifyPropertyChanged(NameOf(FilterCriteria))
			End Set
		End Property

#End Region

#Region "Constructor"

		Public Sub New(ByVal generalComputerInfo As Classes.GeneralComputerInfo,
					   ByVal unitOfWorkFactory As IUnitOfWorkFactory,
					   ByVal dialogService As IxbeDor.Services.IDialogService,
					   ByVal commandService As IxbeDor.Services.CommandService.Interfaces.ICommandService)

			MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

			_commandService = commandService

		End Sub

#End Region

#Region "Commands"

		''' <summary>
		''' Assigned only in BuildCommands, through the auto-property's backing field. It stays
		''' Nothing when no command service is supplied or it has no help command.
		''' </summary>
		Public ReadOnly Property OpenHelpCommand As ICommand

#Region "State Filter Commands"

		Private _stateFilterCommand As ICommand
		Public ReadOnly Property StateFilterCommand As ICommand
			Get
				Return _stateFilterCommand
			End Get
		End Property
		''' <summary>
		''' Bound to the top-level state items. It always switches the view back to the grid first,
		''' even for a parameter it then ignores. A Nothing parameter (the All Monitors item) means
		''' no state condition. A MonitorState parameter filters to that state, and any other type
		''' returns without changing the criteria. The three source toggles are read from their
		''' current properties.
		''' </summary>
		Private Sub StateFilterAction(ByVal param As Object)
			Dim state As ManagedEnums.MonitorState? = Nothing
			ViewModel = DataViewModel

			If param Is Nothing Then
				state = Nothing
			ElseIf TypeOf param Is ManagedEnums.MonitorState Then
				state = DirectCast(param, ManagedEnums.MonitorState)
			Else
				Return
			End If

			FilterCriteria = BuildFilterCriteria(IsGroupFilterChecked, IsPluginFilterChecked, IsLocalFilterChecked, state)
		End Sub

#End Region

#Region "Plugin Navigation Commands"

		Private _pluginAllNavigationCommand As ICommand
		Public ReadOnly Property PluginAllNavigationCommand As ICommand
			Get
				Return _pluginAllNavigationCommand
			End Get
		End Property
		''' <summary>
		''' Plugin sub-item actions differ only in the fixed filter they pass along with the tile's
		''' ObjectId. Each one makes the returned integration context the current ViewModel.
		''' </summary>
		Private Sub PluginAllNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.All)
		End Sub

		Private _pluginSuccessNavigationCommand As ICommand
		Public ReadOnly Property PluginSuccessNavigationCommand As ICommand
			Get
				Return _pluginSuccessNavigationCommand
			End Get
		End Property
		Private Sub PluginSuccessNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.Success)
		End Sub

		Private _pluginWarningNavigationCommand As ICommand
		Public ReadOnly Property PluginWarningNavigationCommand As ICommand
			Get
				Return _pluginWarningNavigationCommand
			End Get
		End Property
		Private Sub PluginWarningNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.Warning)
		End Sub

		Private _pluginFailedNavigationCommand As ICommand
		Public ReadOnly Property PluginFailedNavigationCommand As ICommand
			Get
				Return _pluginFailedNavigationCommand
			End Get
		End Property
		Private Sub PluginFailedNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.Failed)
		End Sub

		Private _pluginInstallingNavigationCommand As ICommand
		Public ReadOnly Property PluginInstallingNavigationCommand As ICommand
			Get
				Return _pluginInstallingNavigationCommand
			End Get
		End Property
		Private Sub PluginInstallingNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.Installing)
		End Sub

		Private _pluginDataCollectionOnlyNavigationCommand As ICommand
		Public ReadOnly Property PluginDataCollectionOnlyNavigationCommand As ICommand
			Get
				Return _pluginDataCollectionOnlyNavigationCommand
			End Get
		End Property
		Private Sub PluginDataCollectionOnlyNavigationAction(param As Object)
			ViewModel = PluginNavigationActionAsync(param, ObjectId, IMaxMonitorTileDataContext.MonitorTileFilters.DataCollectionOnly)
		End Sub

		''' <summary>
		''' Any parameter that is not an IMaxMonitorTileDataContext yields Nothing, which the
		''' callers then assign to ViewModel. UpdateAsync is started but not awaited, so the context
		''' is returned and shown while its data is still loading.
		''' </summary>
		Private Shared Function PluginNavigationActionAsync(param As Object, computerId As Int32, filter As IMaxMonitorTileDataContext.MonitorTileFilters) As IMaxMonitorTileDataContext
			If param Is Nothing OrElse TypeOf param IsNot IMaxMonitorTileDataContext Then
				Return Nothing
			End If

			Dim integration = CType(param, IMaxMonitorTileDataContext)
			integration.UpdateAsync(computerId, filter)

			Return integration
		End Function

#Region "Filtering Methods"

		Public ReadOnly Property GroupFilterCommand As ICommand
			Get
				Return _groupFilterCommand
			End Get
		End Property
		''' <summary>
		''' Uses the Boolean command parameter as the group setting, and the plugin and local
		''' settings from their properties. The state comes from the selected item when its
		''' parameter is a MonitorState; otherwise, as for All Monitors, no state condition is set.
		''' The plugin and local actions below follow the same pattern for their own source.
		''' </summary>
		Private Sub GroupFilterAction(ByVal param As Object)
			If Not TypeOf param Is Boolean Then
				Return
			End If

			Dim item As LTTreeNavItem = SelectedStateFilter
			Dim state As ManagedEnums.MonitorState? = Nothing
			If TypeOf item.CommandParameter Is ManagedEnums.MonitorState Then
				state = DirectCast(item.CommandParameter, ManagedEnums.MonitorState)
			End If

			FilterCriteria = BuildFilterCriteria(DirectCast(param, Boolean), IsPluginFilterChecked, IsLocalFilterChecked, state)
		End Sub


		Public ReadOnly Property PluginFilterCommand As ICommand
			Get
				Return _pluginFilterCommand
			End Get
		End Property

		''' <summary>
		''' Same as GroupFilterAction, except the parameter supplies the plugin source setting.
		''' </summary>
		Private Sub PluginFilterAction(ByVal param As Object)
			If Not TypeOf param Is Boolean Then
				Return
			End If

			Dim item As LTTreeNavItem = SelectedStateFilter
			Dim state As ManagedEnums.MonitorState? = Nothing
			If TypeOf item.CommandParameter Is ManagedEnums.MonitorState Then
				state = DirectCast(item.CommandParameter, ManagedEnums.MonitorState)
			End If

			FilterCriteria = BuildFilterCriteria(IsGroupFilterChecked, DirectCast(param, Boolean), IsLocalFilterChecked, state)
		End Sub

		Public ReadOnly Property LocalFilterCommand As ICommand
			Get
				Return _localFilterCommand
			End Get
		End Property

		''' <summary>
		''' Same as GroupFilterAction, except the parameter supplies the local agent source setting.
		''' </summary>
		Private Sub LocalFilterAction(ByVal param As Object)
			If Not TypeOf param Is Boolean Then
				Return
			End If

			Dim item As LTTreeNavItem = SelectedStateFilter
			Dim state As ManagedEnums.MonitorState? = Nothing
			If TypeOf item.CommandParameter Is ManagedEnums.MonitorState Then
				state = DirectCast(item.CommandParameter, ManagedEnums.MonitorState)
			End If

			FilterCriteria = BuildFilterCriteria(IsGroupFilterChecked, IsPluginFilterChecked, DirectCast(param, Boolean), state)
		End Sub

#End Region

#End Region

#Region "Private Methods"

		''' <summary>
		''' Builds a view finder that takes views for IMaxMonitorTileDataContext objects from the
		''' plugin view providers. It then adds the grid view for MonitorsGridViewModel, so both
		''' kinds of object held in ViewModel can be resolved to a view.
		''' </summary>
		Private Sub RegisterViews()

			_viewFinder = TypeViewFinderBuilder.ViewFinder() _
									.WithProviderType(GetType(IMaxMonitorTileDataContext)) _
									.AndNoMoreTypes() _
									.WithProviderList(objPlugin.PluginViewProviders) _
									.Build()


			ViewFinder.Register(Of Views.Tiles.Monitors.GridDetailsAndCommandsView)(GetType(Maximized.Monitors.MonitorsGridViewModel))
		End Sub

		''' <summary>
		''' Must run before BuildFilters, because the filter items capture StateFilterCommand and
		''' the plugin navigation commands. If this ran later, the items would receive Nothing.
		''' </summary>
		Private Sub BuildCommands(ByVal commandService As ICommandService)

			_commandService = commandService

			If commandService IsNot Nothing Then
				' Writes directly into the backing field of the read-only OpenHelpCommand
				' auto-property.
				commandService.TryGetCommand(IxbeDor.Classes.Constants.OpenHelpCommandGuid, _openHelpCommand)
			End If

			_stateFilterCommand = New RelayCommand(AddressOf StateFilterAction)
			_pluginAllNavigationCommand = New RelayCommand(AddressOf PluginAllNavigationAction)
			_pluginSuccessNavigationCommand = New RelayCommand(AddressOf PluginSuccessNavigationAction)
			_pluginWarningNavigationCommand = New RelayCommand(AddressOf PluginWarningNavigationAction)
			_pluginFailedNavigationCommand = New RelayCommand(AddressOf PluginFailedNavigationAction)
			_pluginInstallingNavigationCommand = New RelayCommand(AddressOf PluginInstallingNavigationAction)
			_pluginDataCollectionOnlyNavigationCommand = New RelayCommand(AddressOf PluginDataCollectionOnlyNavigationAction)
		End Sub

		''' <summary>
		''' Creates one item per state, each with its header constant, the shared StateFilterCommand
		''' and its own parameter. The parameter is Nothing for All Monitors and a MonitorState for
		''' the others. Each item also gets the integrations and the plugin navigation command for
		''' the same filter. The Boolean argument is True only for All Monitors.
		''' </summary>
		Private Sub BuildFilters(ByVal integrations As IDictionary(Of String, IMaxMonitorTileDataContext))

			_allMonitorsFilter = MonitorsTileFactory.CreateNavItem(ALL, StateFilterCommand, Nothing, True,
																 New Thickness(0, 10, 0, 0),
																 integrations, PluginAllNavigationCommand)
			_failedFilter = MonitorsTileFactory.CreateNavItem(FAILED, StateFilterCommand, ManagedEnums.MonitorState.Failed, False,
															New Thickness(0, 10, 0, 0), integrations,
															PluginFailedNavigationCommand)
			_warningFilter = MonitorsTileFactory.CreateNavItem(WARNING, StateFilterCommand, ManagedEnums.MonitorState.Warning, False,
															 New Thickness(0, 10, 0, 0), integrations,
															 PluginWarningNavigationCommand)
			_successFilter = MonitorsTileFactory.CreateNavItem(SUCCESS, StateFilterCommand, ManagedEnums.MonitorState.Success, False,
															 New Thickness(0, 10, 0, 0), integrations,
															 PluginSuccessNavigationCommand)
			_installingFilter = MonitorsTileFactory.CreateNavItem(INSTALLING, StateFilterCommand, ManagedEnums.MonitorState.Installing, False,
																	New Thickness(0, 10, 0, 0), integrations,
																	PluginInstallingNavigationCommand)
			_dataCollectionOnlyFilter = MonitorsTileFactory.CreateNavItem(DOONLY, StateFilterCommand, ManagedEnums.MonitorState.DataCollectionOnly, False,
																New Thickness(0, 10, 0, 0), integrations,
																PluginDataCollectionOnlyNavigationCommand)

			' The order here is the display order. It is also the order in which
			' SetSelectedStateFilter checks items.
			_stateFilters = New ObservableCollection(Of LTTreeNavItem) From {
				AllMonitorsFilter,
				FailedFilter,
				WarningFilter,
				SuccessFilter,
				InstallingFilter,
				DataCollectionOnlyFilter
				}

		End Sub

		''' <summary>
		''' Combines the source conditions with Or, then joins them to the state condition with And.
		''' The code starts from Nothing and relies on DevExpress's combining operators to drop a
		''' Nothing operand. Example: state Failed with group and local checked gives (State =
		''' Failed's integer) And (MonitorSource = 'Group' Or MonitorSource = 'LocalAgent'). With no
		''' state and no sources checked, it returns Nothing, which clears the grid filter.
		''' </summary>
		Private Function BuildFilterCriteria(Optional filterGroup As Boolean = False, Optional filterPlugin As Boolean = False, Optional filterLocal As Boolean = False, Optional filterState As ManagedEnums.MonitorState? = Nothing) As CriteriaOperator
			Dim criteria As CriteriaOperator = Nothing
			Dim stateFilterCriteria As CriteriaOperator = Nothing
			Dim sourceFilterCriteria As CriteriaOperator = Nothing

			If filterState.HasValue AndAlso filterState.HasValue Then
				stateFilterCriteria = stateFilterCriteria Or GetMonitorStateFilterCriteria(filterState.Value)
			End If

			If filterGroup Then
				sourceFilterCriteria = sourceFilterCriteria Or GetMonitorSourceFilterCriteria(IMonitor.Source.Group)
			End If

			If filterPlugin Then
				sourceFilterCriteria = sourceFilterCriteria Or GetMonitorSourceFilterCriteria(IMonitor.Source.Plugin)
			End If

			If filterLocal Then
				sourceFilterCriteria = sourceFilterCriteria Or GetMonitorSourceFilterCriteria(IMonitor.Source.LocalAgent)
			End If

			' When only one of the two parts exists, that part is used alone; when neither exists,
			' criteria stays Nothing.
			If stateFilterCriteria IsNot Nothing _
			AndAlso sourceFilterCriteria IsNot Nothing Then
				criteria = stateFilterCriteria And sourceFilterCriteria
			ElseIf stateFilterCriteria IsNot Nothing Then
				criteria = stateFilterCriteria
			ElseIf sourceFilterCriteria IsNot Nothing Then
				criteria = sourceFilterCriteria
			End If

			Return criteria
		End Function

		Private Function GetMonitorSourceFilterCriteria(source As IMonitor.Source) As BinaryOperator
			' Compares the MonitorSource column with the enum member's name as text, for example
			' "Plugin".
			Return New BinaryOperator("MonitorSource", source.ToString, BinaryOperatorType.Equal)
		End Function

		Private Function GetMonitorStateFilterCriteria(state As ManagedEnums.MonitorState) As BinaryOperator
			' Compares the State column with the enum's integer value rather than its name.
			Return New BinaryOperator("State", CInt(state), BinaryOperatorType.Equal)
		End Function

		''' <summary>
		''' CompareExchange stores 1 only when the flag is 0 and returns the previous value. Only
		''' the first caller therefore performs setup, and every later caller returns at once.
		''' </summary>
		Private Sub Initialize()
			If Interlocked.CompareExchange(_initialized, 1, 0) = 1 Then
				Return
			End If

			' The grid view model gets the computer id, a new repository, the command and dialog
			' services, and the tile's RefreshCommand.
			_dataViewModel = New MonitorsGridViewModel(GeneralComputerInfo.ComputerId, New Repos.MonitorMaxTileRepo(New EvvaLinConnection.EvvaLinConnectionFactory(), objConfig), CommandService, DialogService, RefreshCommand)
			_integrations = MonitorsTileFactory.CreateIntegrations(objPlugin.PluginViewProviders)

			BuildCommands(CommandService)
			RegisterViews()

			' Shows the grid by default before the filter tree exists.
			ViewModel = DataViewModel

			BuildFilters(_integrations)
		End Sub

#End Region
		''' <summary>
		''' Selects the first item whose MonitorState parameter equals the requested state. For
		''' Nothing, the first item checked, All Monitors, has a Nothing parameter and so fails the
		''' type test. The second check then selects it. If no item matches, the selection is left
		''' as it was.
		''' </summary>
		Public Sub SetSelectedStateFilter(state As ManagedEnums.MonitorState?)
			Initialize()
			For Each item In StateFilters
				If (TypeOf item.CommandParameter Is ManagedEnums.MonitorState?) Then
					If DirectCast(item.CommandParameter, ManagedEnums.MonitorState?) = state Then
						item.IsSelected = True
						Return
					End If
				End If

				If state Is Nothing OrElse state Is Nothing AndAlso item.CommandParameter Is Nothing Then
					item.IsSelected = True
					Return
				End If
			Next
		End Sub

		''' <summary>
		''' Runs Initialize first, so this can be the first call made on the tile. One task reloads
		''' the grid. The other tasks fetch one count for each integration sub-item. All are awaited
		''' together.
		''' </summary>
		Protected Overrides Async Function SetProperties(Optional ByVal getNewData As Boolean = False,
										   Optional ByVal ignoreThrottle As Boolean = False) As Task
			Initialize()
			Try
				DataAccessDate = DateTime.Now
				Dim updateTasks As New List(Of Task)

				updateTasks.Add(DataViewModel.Update(ObjectId).ContinueWith(
				Sub(updateTask)
					' Reading Result rethrows any failure from Update. That fault then reaches the
					' catch through Task.WhenAll.
					Dim updatedModel As MonitorsGridViewModel = updateTask.Result

					' BeginInvoke queues the assignment on the UI thread and does not wait for it.
					' The new model may therefore be applied after WhenAll has completed. The
					' assignment also replaces any plugin view that was showing with the new grid.
					GetUIThread.BeginInvoke(New Action(Of MonitorsGridViewModel)(
					Sub(newModel As MonitorsGridViewModel)
						DataViewModel = newModel
						ViewModel = newModel

						' Counts are derived from the new model. For example, 5 monitors with 2
						' Failed give All Monitors 5 and Failed 2. A state with no monitors gets
						' 0.
						AllMonitorsFilter.DataCount = newModel.Monitors.Count
						FailedFilter.DataCount = newModel.Monitors.Where(Function(mon) mon.State = ManagedEnums.MonitorState.Failed).Count()
						WarningFilter.DataCount = newModel.Monitors.Where(Function(mon) mon.State = ManagedEnums.MonitorState.Warning).Count()
						SuccessFilter.DataCount = newModel.Monitors.Where(Function(mon) mon.State = ManagedEnums.MonitorState.Success).Count()
						InstallingFilter.DataCount = newModel.Monitors.Where(Function(mon) mon.State = ManagedEnums.MonitorState.Installing).Count()
						DataCollectionOnlyFilter.DataCount = newModel.Monitors.Where(Function(mon) mon.State = ManagedEnums.MonitorState.DataCollectionOnly).Count()
					End Sub), updatedModel)
				End Sub))

				' Only top-level items that have children and a header found in the lookup table
				' get sub-item counts. Each count uses the filter mapped from the parent's header.
				For Each item In _stateFilters
					If item.Items.Count > 0 AndAlso _monitorTileFilterApiLookupTable.ContainsKey(item.Header.ToString) Then
						For Each subItem As LTTreeNavItem In item.Items
							If TypeOf subItem.CommandParameter Is IMaxMonitorTileDataContext Then
								updateTasks.Add(CType(subItem.CommandParameter, IMaxMonitorTileDataContext).GetFilterCountAsync(ObjectId, _monitorTileFilterApiLookupTable(item.Header.ToString)).ContinueWith(
								Sub(getTask)
									GetUIThread.BeginInvoke(New Action(Of Integer?)(
										Sub(newCount As Integer?)
											' The count is Integer?, so a sub-item can be given
											' Nothing rather than a number.
											subItem.DataCount = newCount
										End Sub), getTask.Result)
								End Sub))
							End If
						Next
					End If
				Next

				' Any exception, including a faulted continuation, is logged and not rethrown.
				' Finally raises the view notifications whether or not the update succeeded.
				Await Task.WhenAll(updateTasks.ToArray)
			Catch ex As Exception
				Classes.UtilityMethods.LogException("MonitorsMaximizedTile.SetProperties", ex, False)
			Finally
				NotifyViewPropertiesChanged()
			End Try
		End Function

#End Region

	End Class

End Namespace
