' Backs the maximized scripts tile for the computer identified by ObjectId, holding three data
' sets: a list source of the computer's scripts with summary counts, and per-computer caches of
' script stats and script states read by SQL queries. Page commands call ChangePage, which sets
' Page and the five selection flags, and then set the matching filter criteria for the bound
' grids. Refresh and delete clear the cache that belongs to the current page and then await Load.
' SetProperties rebuilds only the pieces that are missing, belong to another computer, or are
' forced with getNewData, and it raises view notifications even when loading fails.
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Repositories

Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.ScriptStat

Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLin.Data.Access.Interfaces
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports DevExpress.Data.Filtering

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
	Public Class ScriptsMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' Current page, read by RefreshAction to choose which cache to drop. It starts at
        ''' AllScripts to match _isAllScriptsSelected starting True.
        ''' </summary>
        Private Page As ScriptsPage = ScriptsPage.AllScripts
		Private Const ScheduledState As EvvaLin.Data.Access.ViewModels.ScriptStates = EvvaLin.Data.Access.ViewModels.ScriptStates.Scheduled
		Private Const QueuedState As EvvaLin.Data.Access.ViewModels.ScriptStates = EvvaLin.Data.Access.ViewModels.ScriptStates.Queued
		Private Const RunningState As EvvaLin.Data.Access.ViewModels.ScriptStates = EvvaLin.Data.Access.ViewModels.ScriptStates.Running
		''' <summary>
		''' States in which a selected script can be removed. CanDeleteQueuedScript and
		''' DeleteQueuedScriptAction both test against this set, so a selected script in any other
		''' state neither enables the command nor gets a delete message.
		''' </summary>
		ReadOnly ScriptStatesPermittingRemoval As IEnumerable(Of EvvaLin.Data.Access.ViewModels.ScriptStates) = New EvvaLin.Data.Access.ViewModels.ScriptStates() {ScheduledState, QueuedState, RunningState}
		''' <summary>
		''' The five page flags are set together only in ChangePage, which leaves exactly one of
		''' them True.
		''' </summary>
		Private _isAllScriptsSelected As Boolean = True
		Public Property IsAllScriptsSelected As Boolean
			Get
				Return _isAllScriptsSelected
			End Get
			Set(ByVal value As Boolean)
				SetProperty(_isAllScriptsSelected, value, "IsAllScriptsSelected")
			End Set
		End Property

		Private _isRunningScriptsSelected As Boolean = False
		Public Property IsRunningScriptsSelected As Boolean
			Get
				Return _isRunningScriptsSelected
			End Get
			Set(ByVal value As Boolean)
				SetProperty(_isRunningScriptsSelected, value, "IsRunningScriptsSelected")
			End Set
		End Property

		Private _isFailedScriptsSelected As Boolean
		Public Property IsFailedScriptsSelected As Boolean
			Get
				Return _isFailedScriptsSelected
			End Get
			Set(ByVal value As Boolean)
				SetProperty(_isFailedScriptsSelected, value, "IsFailedScriptsSelected")
			End Set
		End Property

		Private _isScriptStatsSelected As Boolean
		Public Property IsScriptStatsSelected As Boolean
			Get
				Return _isScriptStatsSelected
			End Get
			Set(ByVal value As Boolean)
				SetProperty(_isScriptStatsSelected, value, "IsScriptStatsSelected")
			End Set
		End Property

		Private _isScriptStatesSelected As Boolean
		Public Property IsScriptStatesSelected As Boolean
			Get
				Return _isScriptStatesSelected
			End Get
			Set(ByVal value As Boolean)
				SetProperty(_isScriptStatesSelected, value, "IsScriptStatesSelected")
			End Set
		End Property

		Private ReadOnly _scriptSelection As New ObservableCollection(Of EvvaLin.Data.Access.ViewModels.ScriptStateViewModel)
		Public ReadOnly Property ScriptSelection As ObservableCollection(Of EvvaLin.Data.Access.ViewModels.ScriptStateViewModel)
			Get
                Return _scriptSelection
			End Get
		End Property

		Private ReadOnly _scriptStatSelection As New ObservableCollection(Of ScriptStatViewModel)
		Public ReadOnly Property ScriptStatSelection As ObservableCollection(Of ScriptStatViewModel)
			Get
                Return _scriptStatSelection
			End Get
		End Property

		''' <summary>
		''' Nothing on the all-scripts page; an equality test on ScriptStateText for the running and
		''' failed pages.
		''' </summary>
		Private _scriptsFilterCriteria As CriteriaOperator
		Public Property ScriptsFilterCriteria As CriteriaOperator
			Get
				Return _scriptsFilterCriteria
			End Get
			Set(ByVal value As CriteriaOperator)
				SetProperty(_scriptsFilterCriteria, value, "ScriptsFilterCriteria")
			End Set
		End Property

		Private _statsFilterCriteria As BinaryOperator
		Public Property StatsFilterCriteria As BinaryOperator
			Get
				Return _statsFilterCriteria
			End Get
			Set(ByVal value As BinaryOperator)
				SetProperty(_statsFilterCriteria, value, "StatsFilterCriteria")
			End Set
		End Property

		Private _statesFilterCriteria As BinaryOperator
		Public Property StatesFilterCriteria As BinaryOperator
			Get
				Return _statesFilterCriteria
			End Get
			Set(ByVal value As BinaryOperator)
				SetProperty(_statesFilterCriteria, value, "StatesFilterCriteria")
			End Set
		End Property

		''' <summary>
		''' Worked out again from the current selection on every read, so it only reflects
		''' ScriptSelection at the moment it is read.
		''' </summary>
		Public ReadOnly Property RunningScriptsSelected As Boolean
			Get
                Return ScriptSelection.Any(Function(s) s.ScriptState = EvvaLin.Data.Access.ViewModels.ScriptStates.Running)
			End Get
		End Property

		''' <summary>
		''' Filled only when SetProperties builds a new list source. Until then the three count
		''' properties below return 0.
		''' </summary>
		Private _scriptsSummaryInfo As ScriptsSummaryInformation

		Private _scriptsListSource As ComputerScriptsListSource
		Private _asyncListSource As EvvaLinListSource

		<DataboundViewProperty>
		Public ReadOnly Property Scripts As EvvaLinListSource
			Get
				Return _asyncListSource
			End Get
		End Property

		<DataboundViewProperty>
		Public ReadOnly Property ScriptsCount As Integer
			Get
				Return If(_scriptsSummaryInfo Is Nothing, 0, _scriptsSummaryInfo.RowCount)
			End Get
		End Property

		<DataboundViewProperty>
		Public ReadOnly Property RunningScriptsCount As Integer
			Get
				Return If(_scriptsSummaryInfo Is Nothing, 0, _scriptsSummaryInfo.RunningCount)
			End Get
		End Property

		<DataboundViewProperty>
		Public ReadOnly Property FailedScriptsCount As Integer
			Get
				Return If(_scriptsSummaryInfo Is Nothing, 0, _scriptsSummaryInfo.FailedCount)
			End Get
		End Property

		''' <summary>
		''' Keyed by computer id, so loads for a computer stay cached when ObjectId changes and are
		''' reused when it returns. ScriptStats returns Nothing while the current id has no entry.
		''' </summary>
		<DataTileBackingField>
		Private _scriptStats As IDictionary(Of Integer, ObservableCollection(Of ScriptStatViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of ScriptStatViewModel))()
		''' <summary>
		''' Gets the Script Stats for the Computer.
		''' </summary>
		''' <value>
		''' A collection of <see cref="ScriptStatViewModel">Script Stats</see>
		''' for the Computer.
		''' </value>
		<DataboundViewProperty>
		Public ReadOnly Property ScriptStats As ObservableCollection(Of ScriptStatViewModel)
			Get
                If _scriptStats.ContainsKey(ObjectId) Then
                    Return _scriptStats(ObjectId)
                End If
                Return Nothing
			End Get
		End Property

		''' <summary>
		''' Same per-computer caching as _scriptStats. RefreshAction removes the current id's entry
		''' so that the next load refetches it.
		''' </summary>
		<DataTileBackingField>
		Private _scriptStates As IDictionary(Of Integer, ObservableCollection(Of ScriptStateViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of ScriptStateViewModel))()
		<DataboundViewProperty>
		Public ReadOnly Property ScriptStates As ObservableCollection(Of ScriptStateViewModel)
			Get
                If _scriptStates.ContainsKey(ObjectId) Then
                    Return _scriptStates(ObjectId)
                End If
                Return Nothing
			End Get
		End Property

		Private ReadOnly _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)
		Public Overrides ReadOnly Property RefreshCommand As ICommand
			Get
				Return _refreshCommand
			End Get
		End Property


        Private ReadOnly _deleteQueuedScriptCommand As ICommand = New RelayCommand(AddressOf DeleteQueuedScriptAction, AddressOf CanDeleteQueuedScript)
        Public ReadOnly Property DeleteQueuedScriptCommand As ICommand
            Get
                Return _deleteQueuedScriptCommand
            End Get
        End Property

        ''' <summary>
        ''' Both checks must pass: at least one selected script is Scheduled, Queued or Running, and
        ''' the user has RemoveScripts permission for this computer. For example, a selection of one
        ''' Failed and one Queued script enables the command; one Failed script alone does not.
        ''' </summary>
        Private Function CanDeleteQueuedScript(ByVal param As Object) As Boolean
            Return ScriptSelection.Any(Function(s) ScriptStatesPermittingRemoval.Contains(s.ScriptState)) AndAlso
                   g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoveScripts, ObjectId)
        End Function

		Private ReadOnly _changeToAllScriptsCommand As ICommand = New RelayCommand(AddressOf ChangeToAllScriptsAction)
		Public ReadOnly Property ChangeToAllScriptsCommand As ICommand
			Get
				Return _changeToAllScriptsCommand
			End Get
		End Property

		''' <summary>
		''' Clearing the criteria removes the state filter, so every script row shows.
		''' </summary>
		Private Sub ChangeToAllScriptsAction(ByVal Param As Object)
            ChangePage(ScriptsPage.AllScripts)
            ScriptsFilterCriteria = Nothing
        End Sub

		Private ReadOnly _changeToRunningScriptsCommand As ICommand = New RelayCommand(AddressOf ChangeToRunningScriptsAction)
		Public ReadOnly Property ChangeToRunningScriptsCommand As ICommand
			Get
				Return _changeToRunningScriptsCommand
			End Get
		End Property

		Private Sub ChangeToRunningScriptsAction(ByVal sender As Object)
            ChangePage(ScriptsPage.RunningScripts)
			' Filters on the text column, so the literal must equal the displayed state text
			' exactly. The running count shown elsewhere comes from the summary, not from this
			' filter.
			ScriptsFilterCriteria = New BinaryOperator("ScriptStateText", "Running", BinaryOperatorType.Equal)
		End Sub

		Private ReadOnly _changeToFailedScriptsCommand As ICommand = New RelayCommand(AddressOf ChangeToFailedScriptsAction)
		Public ReadOnly Property ChangeToFailedScriptsCommand As ICommand
			Get
				Return _changeToFailedScriptsCommand
			End Get
		End Property

		Private Sub ChangeToFailedScriptsAction(ByVal Param As Object)
            ChangePage(ScriptsPage.FailedScripts)
			ScriptsFilterCriteria = New BinaryOperator("ScriptStateText", "Failed", BinaryOperatorType.Equal)
		End Sub

		Private ReadOnly _changeToScriptStatsCommand As ICommand = New RelayCommand(AddressOf ChangeToScriptStatsAction)
		Public ReadOnly Property ChangeToScriptStatsCommand As ICommand
			Get
				Return _changeToScriptStatsCommand
			End Get
		End Property

		''' <summary>
		''' The stats and states pages each clear their own filter. The scripts filter is left as it
		''' was.
		''' </summary>
		Private Sub ChangeToScriptStatsAction(ByVal Param As Object)
            ChangePage(ScriptsPage.Stats)
			StatsFilterCriteria = Nothing
		End Sub

		Private ReadOnly _changeToScriptStatesCommand As ICommand = New RelayCommand(AddressOf ChangeToScriptStatesAction)
		Public ReadOnly Property ChangeToScriptStatesCommand As ICommand
			Get
                Return _changeToScriptStatesCommand
			End Get
		End Property

		Private Sub ChangeToScriptStatesAction(ByVal Param As Object)
            ChangePage(ScriptsPage.States)
			StatesFilterCriteria = Nothing
		End Sub

        Private ReadOnly _openDiagnosticsCommand As ICommand = New RelayCommand(AddressOf OpenDiagnosticsAction)
        Public ReadOnly Property OpenDiagnosticsCommand As ICommand
            Get
                Return _openDiagnosticsCommand
            End Get
        End Property

		Private Sub OpenDiagnosticsAction(Param As Object)
            ' Param is expected to be the clicked row as a ScriptStateViewModel. Its ScriptName
            ' and SupportText feed the logs dialog.
            Dim script = CType(Param, EvvaLin.Data.Access.ViewModels.ScriptStateViewModel)
            Dim viewModel = New ScriptLogsModalViewModel(script.ScriptName, script.SupportText)
            ' The dialog title is the script name followed by the localized results text, with a
            ' single Ok button.
            DialogService.ShowDialog($"{script.ScriptName} {LocalizationService.Instance.[GetString]("Global", "ResultsMessage")}", IxbeDor.Services.IDialogService.DialogButtons.Ok, viewModel)
		End Sub


        Private ReadOnly _openScriptCommand As ICommand = New RelayCommand(AddressOf OpenScriptAction)
        Public ReadOnly Property OpenScriptCommand As ICommand
            Get
                Return _openScriptCommand
            End Get
        End Property

        Private Sub OpenScriptAction(ByVal param As Object)
            ' Only the first selected script is opened. An empty selection does nothing.
            If _scriptSelection.Count = 0 Then Exit Sub
            Dim ScriptId As Integer = _scriptSelection.First.ScriptID
            objFrmMain.OpenWindow_Script(Nothing, Nothing, ScriptId)
        End Sub

        Private ReadOnly _resetScriptStatCommand As ICommand = New RelayCommand(AddressOf ResetScriptStatAction)
		Public ReadOnly Property ResetScriptStatCommand As ICommand
			Get
				Return _resetScriptStatCommand
			End Get
		End Property

		''' <summary>
		''' Each selected stat gets its own reset message carrying the computer id and the stat
		''' name. Count is set to 0 locally straight away, so the grid shows the reset without a
		''' reload.
		''' </summary>
		Private Sub ResetScriptStatAction(ByVal Param As Object)
            For Each stat In ScriptStatSelection
                Dim message As IInternalCommandMessage = New ResetScriptStatMessage(ObjectId, stat.Name)
                MessagingService.Publish(message)
                stat.Count = 0
            Next
        End Sub

        ''' <summary>
        ''' The parameter shadows the field of the same name, so Me.Page is needed to store it. Each
        ''' flag is a comparison with the new page, which leaves exactly one True. No data is
        ''' reloaded here.
        ''' </summary>
        Private Sub ChangePage(ByVal Page As ScriptsPage)
			Me.Page = Page
			IsAllScriptsSelected = Page = ScriptsPage.AllScripts
			IsFailedScriptsSelected = Page = ScriptsPage.FailedScripts
			IsScriptStatsSelected = Page = ScriptsPage.Stats
			IsScriptStatesSelected = Page = ScriptsPage.States
            IsRunningScriptsSelected = Page = ScriptsPage.RunningScripts
        End Sub

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

		''' <summary>
		''' Drops only the cache for the current page before reloading. Setting the list source to
		''' Nothing makes SetProperties build a new source and summary. Removing the dictionary
		''' entry sends SetProperties down its ContainsKey branch, which fetches that data again.
		''' </summary>
		Private Async Sub RefreshAction(ByVal sender As Object)
            Select Case Page
                Case ScriptsPage.AllScripts, ScriptsPage.RunningScripts, ScriptsPage.FailedScripts
					_scriptsListSource = Nothing
                Case ScriptsPage.States
                    UtilityMethods.TryRemove(_scriptStates, ObjectId)
                Case ScriptsPage.Stats
                    UtilityMethods.TryRemove(_scriptStats, ObjectId)
            End Select
            Await Load()
        End Sub

		Private Async Sub DeleteQueuedScriptAction(ByVal param As Object)
			' Only an explicit No cancels. Any other result goes on to delete.
			Dim result As Integer = Me.DialogService.ShowDialog(LocalizationService.Instance.GetString("ScriptsTile", "DeleteQueuedScriptConfirmation"), LocalizationService.Instance.GetString("ScriptsTile", "DeleteQueuedScript"), IxbeDor.Services.IDialogService.DialogButtons.YesNo)
			If result = IxbeDor.Services.IDialogService.DialogResult.No Then
				Return
			End If

            ' A delete message is published for each selected script whose state permits removal,
            ' carrying its RelevantIdentifier and state. Other selected scripts are skipped
            ' without notice.
            For Each script As EvvaLin.Data.Access.ViewModels.ScriptStateViewModel In ScriptSelection
                If ScriptStatesPermittingRemoval.Contains(script.ScriptState) Then
                    MessagingService.Publish(New MessagingService.InternalCommands.Script.DeleteQueuedScriptMessage(script.RelevantIdentifier, script.ScriptState))
                End If
            Next

            ' Dropping the list source forces a fresh query on Load, so removed rows and updated
            ' counts appear.
            _scriptsListSource = Nothing
			Await Load()
		End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' The access time is stamped before loading, so it is updated even when the load below
            ' fails.
            DataAccessDate = DateTime.Now
            Try
                Dim unitOfWork = GetUnitOfWork()

                ' Rebuilt when there is no source, when the source belongs to another computer, or
                ' when new data is forced. For example, after the tile switches from computer 5 to
                ' 7, ComputerId 5 <> 7 and a new source is built for 7.
                If _scriptsListSource Is Nothing OrElse _scriptsListSource.ComputerId <> ObjectId OrElse getNewData Then
                    _scriptsListSource = New ComputerScriptsListSource(unitOfWork, ObjectId)
                    _asyncListSource = New EvvaLinListSource(_scriptsListSource)
                    ' The summary counts come from the criteria information for the computer
                    ' criteria. DirectCast throws if another type is returned, and the Catch below
                    ' logs that.
                    _scriptsSummaryInfo =
                        DirectCast(_scriptsListSource.GetCriteriaInformation(_scriptsListSource.ComputerCriteria), ScriptsSummaryInformation)
                End If

                ' Missing entries are added. Existing ones are replaced only when getNewData is
                ' True; otherwise the cached collection is kept. The states block below follows
                ' the same rule.
                If Not _scriptStats.ContainsKey(ObjectId) Then
                    _scriptStats.Add(ObjectId, Await GetScriptStats())
                ElseIf getNewData Then
                    _scriptStats(ObjectId) = Await GetScriptStats()
                End If

                If Not _scriptStates.ContainsKey(ObjectId) Then
                    _scriptStates.Add(ObjectId, Await GetScriptStates())
                ElseIf getNewData Then
                    _scriptStates(ObjectId) = Await GetScriptStates()
                End If

            Catch ex As Exception
                ' Any failure in loading is logged rather than rethrown, so the tile keeps
                ' whatever data it already had.
                UtilityMethods.LogException("ScriptsMaximizedTile.SetProperties", ex)
            Finally
                ' Runs on success and failure, so the bound properties always re-read their
                ' current values.
                NotifyViewPropertiesChanged()
            End Try
        End Function

        Private Async Function GetScriptStats() As Task(Of ObservableCollection(Of ScriptStatViewModel))
            Dim result As New ObservableCollection(Of ScriptStatViewModel)
            ' Reads every stat name and count stored for the current computer.
            Dim query As String = $"SELECT `Name`, `Count` FROM `scriptstats` WHERE `ComputerID` = {ObjectId}"
            Using data = Await AsyncHelpers.GetDataSetAsync(query)

                ' Only the first table is read. DirectCast requires Count to come back as a boxed
                ' Integer. Any other type or DBNull throws, and SetProperties catches and logs it.
                For Each row As DataRow In data.Tables(0).Rows
                    result.Add(New ScriptStatViewModel With {
                       .Count = DirectCast(row("Count"), Integer),
                       .Name = row("Name").ToString
                    })
                Next
            End Using
            Return result
        End Function

        Private Async Function GetScriptStates() As Task(Of ObservableCollection(Of ScriptStateViewModel))
            Dim result As New ObservableCollection(Of ScriptStateViewModel)
            ' The LEFT JOIN with the IS NOT NULL test keeps only state rows whose ScriptID matches
            ' an lt_scripts row, which supplies the script name. Rows are sorted by script name in
            ' descending order.
            Dim query As String = $"SELECT `lt_scripts`.`ScriptName`, `scriptstate`.`Variable`, `scriptstate`.`Value` FROM `scriptstate` LEFT JOIN `lt_scripts` USING(`ScriptID`) WHERE `ComputerID` = {ObjectId} AND (`lt_scripts`.`ScriptID` IS NOT NULL) ORDER BY `ScriptName` DESC"
            Using data = Await AsyncHelpers.GetDataSetAsync(query)

                For Each row As DataRow In data.Tables(0).Rows
                    ' Each column is converted with ToString, so the view model holds text for the
                    ' name, value and variable.
                    result.Add(New ScriptStateViewModel() With {
                       .Name = (row("ScriptName").ToString),
                       .Value = (row("Value").ToString),
                       .Variable = (row("Variable").ToString)
                    })
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Pages of the tile. The first three share the scripts list and differ only in filter;
        ''' Stats and States each use their own cache.
        ''' </summary>
        Public Enum ScriptsPage
            AllScripts
            RunningScripts
            FailedScripts
            Stats
            States
        End Enum

    End Class
End Namespace
