' Backs the maximized commands tile for one computer. It loads that computer's remote commands
' into a list source for a grid, keeps per-computer totals of all, failed and running commands,
' and turns the filter buttons into DevExpress criteria. SetProperties builds or reuses the list
' source and fills the count caches keyed by ObjectId. DeleteRemoteCommandAction calls
' SetProperties again with getNewData after publishing delete messages. The Selection collection
' drives the details pane, command removal and script creation, while the All, Failed and Running
' actions set the three Is...Selected flags together.
Imports System.Windows
Imports System.Windows.Input
Imports IxbeDor
Imports IxbeDor.Services
Imports DevExpress.Data.Filtering
Imports EvvaLinCommon
Imports EvvaLinCommon.AttributeHelpers
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.ComputerScreen.Attributes
Imports EvvaLin.Interfaces.Localization
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Public Class CommandsMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

        ''' <summary>
        ''' Shared placeholder that RemoteCommandDetails returns when nothing is selected, so the
        ''' details pane always has an object to bind to; being Shared, one instance serves every
        ''' tile.
        ''' </summary>
        Private Shared _defaultDetails As New CommandViewModel With {
            .Output = "(No command selected)",
            .Parameters = "(No command selected)"
        }

        Public Sub New(ByVal generalComputerInfo As GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Private _focusedRow As RemoteCommandViewModel
        Public Property FocusedRow As RemoteCommandViewModel
            Get
                Return _focusedRow
            End Get
            Set(value As RemoteCommandViewModel)
                _focusedRow = value
                NotifyPropertyChanged(_focusedRow)
            End Set
        End Property

        Private _filterCriteria As CriteriaOperator
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return _filterCriteria
            End Get

            Set(value As CriteriaOperator)
                _filterCriteria = value
                NotifyPropertyChanged(_filterCriteria)
            End Set
        End Property

        ''' <summary>
        ''' All-commands starts as the active choice, matching FilterCriteria's starting value of
        ''' Nothing; AllCommandsAction, FilterFailedAction and FilterRunningAction each leave
        ''' exactly one of the three flags True.
        ''' </summary>
        Private _isAllCommandsSelected As Boolean = True
        Public Property IsAllCommandsSelected As Boolean
            Get
                Return _isAllCommandsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isAllCommandsSelected, value)
            End Set
        End Property

        Private _isFailedCommandsSelected As Boolean
        Public Property IsFailedCommandsSelected As Boolean
            Get
                Return _isFailedCommandsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isFailedCommandsSelected, value)
            End Set
        End Property

        Private _isRunningCommandsSelected As Boolean
        Public Property IsRunningCommandsSelected As Boolean
            Get
                Return _isRunningCommandsSelected
            End Get
            Set(value As Boolean)
                SetProperty(_isRunningCommandsSelected, value)
            End Set
        End Property

        Private ReadOnly _selection As New ObjectModel.ObservableCollection(Of CommandViewModel)
        Public ReadOnly Property Selection As ObjectModel.ObservableCollection(Of CommandViewModel)
            Get
                Return _selection
            End Get
        End Property

        ''' <summary>
        ''' Only the first selected command is shown; with several rows selected, the others do not
        ''' appear here.
        ''' </summary>
        Public ReadOnly Property RemoteCommandDetails As CommandViewModel
            Get
                If Selection Is Nothing OrElse Selection.Count = 0 Then Return _defaultDetails
                Return Selection.First()
            End Get
        End Property

        Public ReadOnly Property CanRemoveCommand As Boolean
            Get
                ' Uses the same StatusId = 0 test as DeleteRemoteCommandAction, so this is True
                ' exactly when a delete would send at least one message.
                Return Selection.Any(Function(c) c.StatusId = 0)
            End Get
        End Property

        Private _commandsVisibility As Visibility = Visibility.Visible
        Public Property CommandsVisibility As Visibility
            Get
                Return _commandsVisibility
            End Get
            Set(value As Visibility)
                _commandsVisibility = value
                NotifyPropertyChanged(_commandsVisibility)
            End Set
        End Property

        Private ReadOnly Property LocalizationService As ILocalizationService = Localization.LocalizationService.Instance

        ''' <summary>
        ''' _asyncListSource wraps _commandsListSource, and the two are created together in
        ''' SetProperties and cleared together in the RemoteCommands setter.
        ''' </summary>
        Private _asyncListSource As EvvaLinListSource
        Private _commandsListSource As ComputerCommandsListSource

        <DataboundViewProperty>
        Public Property RemoteCommands As EvvaLinListSource
            Get
                Return _asyncListSource
            End Get
            Private Set(value As EvvaLinListSource)
                ' Only Nothing has any effect: it cleans up the current list source and drops both
                ' references. Any other value is ignored, which is why SetProperties assigns the
                ' backing fields directly; Dispose relies on this path to release the source.
                If value Is Nothing Then
                    _asyncListSource?.Cleanup()
                    _asyncListSource = Nothing
                    _commandsListSource = Nothing
                End If
            End Set
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property AllCommandsCount As Integer
            Get
                ' Counts are read from the per-computer cache; for an ObjectId not loaded yet the
                ' getter returns Nothing, which as an Integer is 0. The two count properties below
                ' follow the same pattern.
                If _allCommandsCounts.ContainsKey(ObjectId) Then
                    Return _allCommandsCounts(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property RunningRemoteCommandsCount As Integer
            Get
                If _runningRemoteCommandsCounts.ContainsKey(ObjectId) Then
                    Return _runningRemoteCommandsCounts(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property FailedRemoteCommandsCount As Integer
            Get
                If _failedRemoteCommandsCounts.ContainsKey(ObjectId) Then
                    Return _failedRemoteCommandsCounts(ObjectId)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Keyed by ObjectId so each computer keeps its own counts while the user switches between
        ''' them; SetProperties overwrites an existing entry only when getNewData is True.
        ''' </summary>
        <DataTileBackingField>
        Private ReadOnly _allCommandsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        <DataTileBackingField>
        Private ReadOnly _runningRemoteCommandsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        <DataTileBackingField>
        Private ReadOnly _failedRemoteCommandsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        Private ReadOnly _filterByRemoteCommandStateCommand As ICommand = New RelayCommand(AddressOf FilterByRemoteCommandStatusAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property FilterByRemoteCommandStateCommand As ICommand
            Get
                Return _filterByRemoteCommandStateCommand
            End Get
        End Property

        Private Sub FilterByRemoteCommandStatusAction(ByVal param As Object)
            ' VB's = treats a Nothing string as equal to String.Empty, so a Nothing parameter also
            ' clears the filter, while a non-String parameter throws InvalidCastException. Unlike
            ' the All, Failed and Running actions, this one leaves the Is...Selected flags
            ' unchanged.
            If DirectCast(param, String) = String.Empty OrElse DirectCast(param, String) = "all" Then
                FilterCriteria = Nothing
                Return
            End If

            ' Any other text must equal the Status column value exactly for a row to stay visible.
            FilterCriteria = New BinaryOperator("Status", DirectCast(param, String))
        End Sub

        Private ReadOnly _deleteRemoteCommandCommand As ICommand = New RelayCommand(AddressOf DeleteRemoteCommandAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property DeleteRemoteCommandCommand As ICommand
            Get
                Return _deleteRemoteCommandCommand
            End Get
        End Property

        Private Async Sub DeleteRemoteCommandAction(ByVal Param As Object)
            ' Anything other than a Yes answer returns before any delete message is published.
            Dim dialogResult = DialogService.ShowDialog(Localization.LocalizationService.Instance.GetString("CommandsTile", "CommandRemoveMessage", True), Localization.LocalizationService.Instance.GetString("CommandsTile", "CommandRemoveTitle", True))
            If dialogResult <> IDialogService.DialogResult.Yes Then
                Return
            End If

            Dim removeCommand As IInternalCommandMessage
            ' Only selected commands with StatusId 0 get a DeleteMessage; the rest are skipped
            ' without notice, yet the whole selection is cleared afterwards. Removal goes through
            ' the messaging service rather than the unit of work.
            For Each command As CommandViewModel In Selection.Where(Function(c) c.StatusId = 0)
                removeCommand = New MessagingService.InternalCommands.RemoteCommand.DeleteMessage(command.CommandId)
                MessagingService.Publish(Of IInternalCommandMessage)(removeCommand)
            Next

            Selection.Clear()

            ' getNewData True forces a new list source and overwrites this computer's cached
            ' counts, so the grid and totals are rebuilt after the deletes.
            Await SetProperties(True)
        End Sub

        Private ReadOnly _commandSelectionChangedCommand As ICommand = New RelayCommand(AddressOf CommandSelectionChangedAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property CommandSelectionChangedCommand As ICommand
            Get
                Return _commandSelectionChangedCommand
            End Get
        End Property
        Private Sub CommandSelectionChangedAction(ByVal Param As Object)
            ' Adding or removing items in Selection raises no change for RemoteCommandDetails, so
            ' the view is told to re-read both properties.
            NotifyPropertyChanged("RemoteCommandDetails")
            NotifyPropertyChanged("Selection")
        End Sub

        Private ReadOnly _createScriptCommand As ICommand = New RelayCommand(AddressOf CreateScriptAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property CreateScriptCommand As ICommand
            Get
                Return _createScriptCommand
            End Get
        End Property
        Private Sub CreateScriptAction(ByVal Param As Object)
            ' The queue is created on first use only; later calls append their steps to whatever
            ' SavedScript already holds.
            If SavedScript Is Nothing Then SavedScript = New Queue

            ' Sorting a copy leaves Selection's own order untouched. The sort is ascending by
            ' DateUpdated, so the command updated earliest becomes the first script step.
            Dim temp As New List(Of CommandViewModel)(Selection)
            temp.Sort(Function(x, y) x.DateUpdated.CompareTo(y.DateUpdated))

            For Each c As CommandViewModel In temp
                SavedScript.Enqueue(New LTScriptStep(c.RemoteCommandId, c.Parameters))
            Next c

            objFrmMain.OpenWindow_Script(Nothing, Nothing, SaveScript())
        End Sub

        Private ReadOnly _allCommandsCommand As ICommand = New RelayCommand(AddressOf AllCommandsAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property AllCommandsCommand As ICommand
            Get
                Return _allCommandsCommand
            End Get
        End Property

        Private Sub AllCommandsAction(sender As Object)
            FilterCriteria = Nothing

            IsRunningCommandsSelected = False
            IsFailedCommandsSelected = False
            IsAllCommandsSelected = True
        End Sub

        Private ReadOnly _filterFailedCommand As ICommand = New RelayCommand(AddressOf FilterFailedAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property FilterFailedCommand As ICommand
            Get
                Return _filterFailedCommand
            End Get
        End Property

        Private Sub FilterFailedAction(param As Object)
            ' Failed matches FAILED or TIMEDOUT. Each BinaryOperator compares the Status column
            ' with the value GetDisplayTextAttribute returns for that status, not with the enum
            ' value itself.
            FilterCriteria = New BinaryOperator("Status", GetDisplayTextAttribute(RemoteCommandStatus.FAILED)) Or
                              New BinaryOperator("Status", GetDisplayTextAttribute(RemoteCommandStatus.TIMEDOUT))

            IsRunningCommandsSelected = False
            IsFailedCommandsSelected = True
            IsAllCommandsSelected = False
        End Sub

        Private ReadOnly _filterRunningCommand As ICommand = New RelayCommand(AddressOf FilterRunningAction, Nothing, Nothing, False, Nothing)
        Public ReadOnly Property FilterRunningCommand As ICommand
            Get
                Return _filterRunningCommand
            End Get
        End Property

        Private Sub FilterRunningAction(Param As Object)
            ' Running matches any of three statuses joined with Or: EXECUTING, PENDING and SENT.
            FilterCriteria = New BinaryOperator("Status", GetDisplayTextAttribute(RemoteCommandStatus.EXECUTING)) Or
                             New BinaryOperator("Status", GetDisplayTextAttribute(RemoteCommandStatus.PENDING)) Or
                             New BinaryOperator("Status", GetDisplayTextAttribute(RemoteCommandStatus.SENT))

            IsRunningCommandsSelected = True
            IsFailedCommandsSelected = False
            IsAllCommandsSelected = False
        End Sub

        Private ReadOnly _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)

        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Private Async Sub RefreshAction(param As Object)
            ' Refresh goes through the base Load with both arguments True instead of calling
            ' SetProperties directly.
            Await Load(True, True)
        End Sub

        Public Sub SelectRemoteCommand(ByVal param As Object)
            ' Narrows the grid to the single row whose CommandId equals param, which must be a
            ' boxed Integer; the Is...Selected flags keep their current values.
            FilterCriteria = New BinaryOperator("CommandId", DirectCast(param, Integer), BinaryOperatorType.Equal)
        End Sub

        Protected Overrides Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before any work, so the time is updated even when loading fails.
            DataAccessDate = Date.Now

            Try
                Dim unitOfWork = GetUnitOfWork()
                Dim allCommandsSummaryInfo As CommandsSummaryInformation = Nothing

                ' A new list source is built in three cases: none exists yet, the existing one
                ' belongs to another computer, or getNewData is True. Only then is the summary
                ' queried; on reuse an empty CommandsSummaryInformation is used, and its counts
                ' reach the cache only where an entry is still missing.
                If _commandsListSource Is Nothing OrElse _commandsListSource.ComputerId <> ObjectId OrElse getNewData Then
                    ' The old source is cleaned up before it is replaced, so switching computers
                    ' does not leave the previous one active.
                    _asyncListSource?.Cleanup()
                    _commandsListSource = New ComputerCommandsListSource(unitOfWork, ObjectId)
                    _asyncListSource = New EvvaLinListSource(_commandsListSource)

                    allCommandsSummaryInfo = _commandsListSource.GetCriteriaInformation(_commandsListSource.ComputerCriteria)
                Else
                    allCommandsSummaryInfo = New CommandsSummaryInformation()
                End If


                ' Example: the first load of computer 5 adds all three of its counts. Switching to
                ' 9 and back to 5 with getNewData False builds a new source and queries the
                ' summary again, but the entries for 5 are kept, so the numbers change only on a
                ' getNewData load.
                If Not _allCommandsCounts.ContainsKey(ObjectId) Then
                    _allCommandsCounts.Add(ObjectId, allCommandsSummaryInfo.RowCount)
                ElseIf getNewData Then
                    _allCommandsCounts(ObjectId) = allCommandsSummaryInfo.RowCount
                End If

                If Not _failedRemoteCommandsCounts.ContainsKey(ObjectId) Then
                    _failedRemoteCommandsCounts.Add(ObjectId, allCommandsSummaryInfo.FailedCount)
                ElseIf getNewData Then
                    _failedRemoteCommandsCounts(ObjectId) = allCommandsSummaryInfo.FailedCount
                End If

                If Not _runningRemoteCommandsCounts.ContainsKey(ObjectId) Then
                    _runningRemoteCommandsCounts.Add(ObjectId, allCommandsSummaryInfo.RunningCount)
                ElseIf getNewData Then
                    _runningRemoteCommandsCounts(ObjectId) = allCommandsSummaryInfo.RunningCount
                End If

            Catch ex As Exception
                ' Exceptions are logged and not rethrown; the Finally block still notifies the
                ' view, so bindings re-read whatever state was reached.
                UtilityMethods.LogException("CommandsMaximizedTile.SetProperties", ex, False)
            Finally
                NotifyViewPropertiesChanged()
            End Try

            ' All work above runs synchronously, so the task returned is already complete.
            Return Task.FromResult(True)
        End Function

        Private _disposedValue As Boolean

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The base class is disposed first; _disposedValue makes any later call skip this
            ' class's cleanup.
            MyBase.Dispose(disposing)

            If Not _disposedValue Then
                If disposing Then
                    ' Assigning Nothing runs the RemoteCommands setter, which cleans up the list
                    ' source and clears both references.
                    RemoteCommands = Nothing
                End If

                _disposedValue = True
            End If
        End Sub
    End Class
End Namespace
