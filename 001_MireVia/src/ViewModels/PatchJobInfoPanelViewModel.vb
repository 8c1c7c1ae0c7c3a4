' Builds and shows, for one computer, a list of date entries drawn from three sources: patch jobs,
' running commands (marked with a leading "*") and hotfix history. The three private lists act as
' both caller-supplied input and cache. Both builder methods clear them, refill them, select the
' first entry and hand the lists to ShowPatchJob. In BuildPatchJobCollection the three loading
' tasks run in parallel, but each awaits the previous one before adding entries. The final list
' therefore always holds all patch jobs first, then commands, then history, each group newest
' first.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Input
Imports MireVia.Localization
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.Models

Namespace ViewModels
Public Class PatchJobInfoPanelViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' A new unit of work is created from this factory for each query and for each ShowPatchJob
    ''' call, so none is held between calls.
    ''' </summary>
    Private _unitOfWorkFactory As IUnitOfWorkFactory

    ''' <summary>
    ''' Set only by BuildPatchJobCollection; ChangePatchJobCollection leaves the previous computer's
    ''' ID in place.
    ''' </summary>
    Private _computerID As Integer
    ''' <summary>
    ''' These three lists are cleared and refilled in place by both builder methods, which raises no
    ''' change notice. Only assigning through the property setters notifies bindings.
    ''' </summary>
    Private _patchJobList As New List(Of EvvaLinCommon.PatchJob)
    Private _hotfixHistoryList As New List(Of HotfixHistory)
    Private _runningCommands As New List(Of Command)
    Private _patchJobsVisibility As Visibility
    Private _errorVisibility As Visibility = Visibility.Hidden
    ''' <summary>
    ''' A Boolean despite its name; it is True when the builders find no entry to select.
    ''' </summary>
    Private _patchJobErrorVisibility As Boolean = False
    Private _patchesConcat As String
    Private _patches As New ObservableCollection(Of String)
    Private _patchJobCollection As ObservableCollection(Of String)
    Private _finishedDate As String
    Private _status As String
    Private _errorMessage As String
    Private _results As String
    Private _selectedPatchJobDate As String
    ''' <summary>
    ''' An index into PatchJobCollection; both builders reset it to 0, the first entry.
    ''' </summary>
    Private _selectedPatchJob As Integer
    Private _successStatus As Integer
    Private _loadPatchJob As New RelayCommand(AddressOf LoadPatchJobAction)
    Private _openErrorCode As New RelayCommand(AddressOf OpenErrorCodeAction)
    Private _showPatchJobsModalCommand As New RelayCommand(AddressOf ShowPatchJobsModal)

    Public Sub New(uowf As IUnitOfWorkFactory)
        _unitOfWorkFactory = uowf
    End Sub

    Public ReadOnly Property ComputerID As Integer
        Get
            Return _computerID
        End Get
    End Property


    Public Property PatchJobList As List(Of EvvaLinCommon.PatchJob)
        Get
            Return _patchJobList
        End Get
        Set(value As List(Of EvvaLinCommon.PatchJob))
            SetProperty(_patchJobList, value, NameOf(PatchJobList))
        End Set
    End Property
    Public Property HotfixHistoryList As List(Of HotfixHistory)
        Get
            Return _hotfixHistoryList
        End Get
        Set(value As List(Of HotfixHistory))
            SetProperty(_hotfixHistoryList, value, NameOf(HotfixHistoryList))
        End Set
    End Property

    Public Property RunningCommands As List(Of Command)
        Get
            Return _runningCommands
        End Get
        Set(value As List(Of Command))
            SetProperty(_runningCommands, value, NameOf(RunningCommands))
        End Set
    End Property

    Public Property PatchJobsVisibility As Visibility
        Get
            Return _patchJobsVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_patchJobsVisibility, value, NameOf(PatchJobsVisibility))
        End Set
    End Property

    Public Property ErrorVisibility As Visibility
        Get
            Return _errorVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_errorVisibility, value, NameOf(ErrorVisibility))
        End Set
    End Property

    Public Property PatchJobErrorVisibility As Boolean
        Get
            Return _patchJobErrorVisibility
        End Get
        Set(value As Boolean)
            SetProperty(_patchJobErrorVisibility, value, NameOf(PatchJobErrorVisibility))
        End Set
    End Property

    Public ReadOnly Property PatchesConcat As String
        Get
            ' Recomputed on every read; for example, Patches {"KB1", "KB2"} gives "KB1,KB2", and
            ' Nothing or an empty collection gives an empty string.
            Return If(_patches Is Nothing OrElse _patches.Count = 0, String.Empty, String.Join(",", Patches.ToArray))
        End Get
    End Property

    Public Property Patches As ObservableCollection(Of String)
        Get
            Return _patches
        End Get
        Set(value As ObservableCollection(Of String))
            SetProperty(_patches, value, NameOf(Patches))
            ' PatchesConcat has no field of its own, so its change is raised here. Only replacing
            ' the whole collection triggers it; adding items does not.
            NotifyPropertyChanged(NameOf(PatchesConcat))
        End Set
    End Property

    Public Property PatchJobCollection As ObservableCollection(Of String)
        Get
            Return _patchJobCollection
        End Get
        Set(value As ObservableCollection(Of String))
            SetProperty(_patchJobCollection, value, NameOf(PatchJobCollection))
        End Set
    End Property

    Public Property FinishedDate As String
        Get
            Return _finishedDate
        End Get
        Set(value As String)
            SetProperty(_finishedDate, value, NameOf(FinishedDate))
        End Set
    End Property

    Public Property Status As String
        Get
            Return _status
        End Get
        Set(value As String)
            SetProperty(_status, value, NameOf(Status))
        End Set
    End Property

    Public Property ErrorMessage As String
        Get
            Return _errorMessage
        End Get
        Set(value As String)
            ' In VB a Nothing string also equals "", so clearing the message with either value
            ' hides the error area.
            If value = "" Then
                ErrorVisibility = Visibility.Hidden
            Else
                ErrorVisibility = Visibility.Visible
            End If
            ' The visibility is updated before the message itself changes.
            SetProperty(_errorMessage, value, NameOf(ErrorMessage))
        End Set
    End Property

    Public Property Results As String
        Get
            Return _results
        End Get
        Set(value As String)
            SetProperty(_results, value, NameOf(Results))
        End Set
    End Property


    Public Property SelectedPatchJobDate As String
        Get
            Return _selectedPatchJobDate
        End Get
        Set(value As String)
            SetProperty(_selectedPatchJobDate, value, NameOf(SelectedPatchJobDate))
        End Set
    End Property

    Public Property SelectedPatchJob As Integer
        Get
            Return _selectedPatchJob
        End Get
        Set(value As Integer)
            SetProperty(_selectedPatchJob, value, NameOf(SelectedPatchJob))
        End Set
    End Property


    Public Property SuccessStatus As Integer
        Get
            Return _successStatus
        End Get
        Set(value As Integer)
            SetProperty(_successStatus, value, NameOf(SuccessStatus))
        End Set
    End Property

    Public ReadOnly Property LoadPatchJobCommand As ICommand
        Get
            Return _loadPatchJob
        End Get
    End Property

    Private Sub LoadPatchJobAction(prop As Object)
        ' Shows the current selection again, using the cached lists as they now stand and a fresh
        ' unit of work.
        ShowPatchJob(Me, _patchJobList, _hotfixHistoryList, _runningCommands, _unitOfWorkFactory.CreateUnitOfWork())
    End Sub

    Public ReadOnly Property OpenErrorCommand As ICommand
        Get
            Return _openErrorCode
        End Get
    End Property

    Public Sub OpenErrorCodeAction(param As Object)
        ' Passes the message text as it is now; ShowDialog blocks until the modal closes.
        Dim vm As New ErrorCodesModalViewModel(ErrorMessage)
        Dim win As New ErrorCodesModal(vm)
        win.ShowDialog()
    End Sub

    Public ReadOnly Property ShowPatchJobsModalCommand As ICommand
        Get
            Return _showPatchJobsModalCommand
        End Get
    End Property

    Public Sub ShowPatchJobsModal(prop As Object)
        ' Each patch in Patches is shown as its own row; an empty collection shows no rows.
        Dim patches = If(_patches Is Nothing, New List(Of String), _patches.ToList)
        ' The modal title is looked up from the "Global" localization section under the "Patches"
        ' key.
        Dim VM = New ListBoxTextModalViewModel(patches, LocalizationService.Instance.GetString("Global", "Patches", True))
        Dim win = New ListBoxTextModal(VM)
        win.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads the popup's combobox with the given patch job collection
    ''' </summary>
    Public Sub ChangePatchJobCollection(jobCollection As IEnumerable(Of String), Optional hf As IEnumerable(Of HotfixHistory) = Nothing, Optional rc As List(Of Command) = Nothing, Optional ShowRunningCommands As Boolean = True, Optional pj As List(Of EvvaLinCommon.PatchJob) = Nothing)
        ' Clearing first means entries from the previous computer or call never mix with the new
        ' ones.
        _hotfixHistoryList.Clear()
        _runningCommands.Clear()
        _patchJobList.Clear()
        If Not hf Is Nothing Then _hotfixHistoryList.AddRange(hf)
        If Not rc Is Nothing Then _runningCommands.AddRange(rc)
        If Not pj Is Nothing Then _patchJobList.AddRange(pj)

        ' The caller must pass an ObservableCollection(Of String). For any other type TryCast
        ' returns Nothing, and the Count check below then has no collection to read.
        PatchJobCollection = TryCast(jobCollection, ObservableCollection(Of String))

        ' With one or more entries, the first is selected and shown; with none, only the error
        ' flag is raised.
        If PatchJobCollection.Count > 0 Then
            SelectedPatchJob = 0

            ShowPatchJob(Me, _patchJobList, _hotfixHistoryList, _runningCommands, _unitOfWorkFactory.CreateUnitOfWork())
            PatchJobErrorVisibility = False
        Else
            PatchJobErrorVisibility = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the patch job collection for the GUI
    ''' </summary>
    Public Async Function BuildPatchJobCollection(ComputerID As Integer, Optional hotfixHistoryToUse As List(Of HotfixHistory) = Nothing, Optional commandsToUse As List(Of Command) = Nothing, Optional ShowRunningCommands As Boolean = True, Optional patchJobsToUse As List(Of EvvaLinCommon.PatchJob) = Nothing) As Task

        ' Clearing happens before the inputs are copied. If a caller passes one of these same
        ' lists (for example HotfixHistoryList) as input, it is already empty when copied, and the
        ' data is fetched from the database instead.
        _hotfixHistoryList.Clear()
        _runningCommands.Clear()
        _patchJobList.Clear()

        _computerID = CInt(ComputerID)

        If Not hotfixHistoryToUse Is Nothing Then _hotfixHistoryList.AddRange(hotfixHistoryToUse)
        If Not commandsToUse Is Nothing Then _runningCommands.AddRange(commandsToUse)
        If Not patchJobsToUse Is Nothing Then _patchJobList.AddRange(patchJobsToUse)
        ' A new empty collection replaces the old one at once, so stale dates vanish while loading
        ' runs.
        PatchJobCollection = New ObservableCollection(Of String)

        ' Each source runs on the thread pool. Collection changes are marshalled to the UI thread
        ' through Dispatcher.Invoke.
        Dim getPatchJobs As Task = Task.Run(
            Async Function()
                Dim pList As List(Of EvvaLinCommon.PatchJob)
                ' An empty cache means fetching from modPatch; otherwise the supplied jobs are
                ' used and nothing is queried.
                If _patchJobList Is Nothing OrElse Not _patchJobList.Any() Then
                    pList = Await modPatch.GetAllPatchJobs(ComputerID)
                Else
                    pList = _patchJobList
                    Await Task.Delay(0)
                End If
                Dim listStrings = New List(Of String)
                ' Newest start date first; each StartDate is converted to DateTimeOffset for
                ' display.
                For Each item In pList.OrderByDescending(Function(pj) pj.StartDate)
                    listStrings.Add(CType(item.StartDate, DateTimeOffset).ToString())
                    ' When pList is the cache itself, every item is already contained and nothing
                    ' is added. Fetched jobs are cached so later ShowPatchJob calls can find them.
                    If _patchJobList IsNot Nothing AndAlso Not _patchJobList.Contains(item) Then
                        _patchJobList.Add(item)
                    End If
                Next
                ' Replaces the whole collection on the UI thread. The command and history tasks
                ' add only after this runs, so their entries land in this new collection.
                Application.Current.Dispatcher.Invoke(Sub() PatchJobCollection = New ObservableCollection(Of String)(listStrings))
            End Function
        )

        Dim getCommands As Task = Task.Run(
            Async Function()
                Dim cmdList As List(Of Command)
                ' When ShowRunningCommands is False, no command entries are listed, though any
                ' commands the caller supplied stay in the cache.
                If ShowRunningCommands Then
                    If _runningCommands Is Nothing OrElse Not _runningCommands.Any() Then
                        ' Only commands for this computer whose Status is 2 and RemoteCommandCode
                        ' is 100 are loaded.
                        cmdList = Await (From cmd As Command In _unitOfWorkFactory.CreateUnitOfWork().Commands.GetAll Where cmd.Computer.ComputerID = ComputerID AndAlso cmd.Status = 2 AndAlso cmd.RemoteCommandCode = 100).ToListAsync()
                    Else
                        cmdList = _runningCommands
                        Await Task.Delay(0)
                    End If
                Else
                    cmdList = New List(Of Command)
                    Await Task.Delay(0)
                End If

                ' Waiting here keeps command entries after patch job entries, whichever query
                ' finishes first.
                Await getPatchJobs

                For Each item In cmdList.OrderByDescending(Function(cmd) cmd.DateUpdated)

                    ' The "*" prefix tells command entries apart from plain dates in the same
                    ' list. One Invoke call is made per item.
                    Application.Current.Dispatcher.Invoke(Sub() PatchJobCollection.Add(String.Format("*{0}", item.DateUpdated)))

                    If _runningCommands IsNot Nothing AndAlso Not _runningCommands.Contains(item) Then
                        _runningCommands.Add(item)
                    End If
                Next
            End Function
        )
        ' get the history of patches on this computer out of the database
        Dim getPatchingHistory As Task = Task.Run(
            Async Function()
                Dim patchHistoryList As List(Of EvvaLin.Data.Access.Models.HotfixHistory)
                If _hotfixHistoryList Is Nothing OrElse Not _hotfixHistoryList.Any() Then
                    patchHistoryList = Await (From ph As HotfixHistory In _unitOfWorkFactory.CreateUnitOfWork().PatchingHistory.GetAll Where ph.ComputerId = ComputerID).ToListAsync()
                Else
                    patchHistoryList = _hotfixHistoryList
                    Await Task.Delay(0)
                End If

                ' Whatever SanitizeList returns is the list that gets shown and cached.
                patchHistoryList = SanitizeList(patchHistoryList)

                ' History goes last. For example, 2 jobs, 1 command and 3 history rows give
                ' indices 0-1 for jobs, 2 for the command and 3-5 for history.
                Await getCommands

                For Each item In patchHistoryList.OrderByDescending(Function(pj) pj.QueuedDate)
                    Application.Current.Dispatcher.Invoke(Sub() PatchJobCollection.Add(item.QueuedDate.ToString))
                    If _hotfixHistoryList IsNot Nothing AndAlso Not _hotfixHistoryList.Contains(item) Then
                        _hotfixHistoryList.Add(item)
                    End If
                Next
            End Function
        )


        ' Any exception from the three tasks surfaces here, before selection, so nothing is shown
        ' on failure.
        Await Task.WhenAll(getPatchJobs, getCommands, getPatchingHistory)

        If PatchJobCollection.Count > 0 Then
            SelectedPatchJob = 0
            ' These properties return the same list instances the tasks just filled, now including
            ' any fetched items.
            ShowPatchJob(Me, PatchJobList, HotfixHistoryList, RunningCommands, _unitOfWorkFactory.CreateUnitOfWork())
            PatchJobErrorVisibility = False
            Return
        End If
        ' Reached only when all three sources yielded no entries.
        PatchJobErrorVisibility = True
    End Function
End Class
End Namespace
