' Edits which computers belong to a patching group in a modal dialog. Membership comes either from
' hand-picked entries in the computer stub list or from an auto-join search whose result rows
' supply the members. The constructor loads the group's current members and its stored auto-join
' search ID, then opens one of the two population panels. The move and mode commands edit the
' in-memory member list. Saving diffs that list against the subgroups and subgroupwchildren rows,
' runs batched parameterized DELETE and INSERT IGNORE statements, updates the master group's
' auto-join fields and starts a background refresh. A loading flag held during construction stops
' setters from marking the dialog as changed, so the cancel prompt reflects only later edits.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.PatchManagerModels

Imports DataViewModels = EvvaLin.Data.Access.ViewModels
Imports Models = EvvaLin.Data.Access.Models
Imports System.Windows

Namespace ViewModels
Public Class MembershipModalViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' Kept so GetUnitOfWork can create further units of work after construction, as
    ''' RefreshAutoJoins does on every call.
    ''' </summary>
    Private _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory
    ''' <summary>
    ''' Created once in the constructor and reused for member queries, computer stubs and the master
    ''' group updates committed in SaveAction.
    ''' </summary>
    Private _unitofWork As EvvaLin.Data.Access.Interfaces.IUnitOfWork
    Private _computerQueryables As IQueryable(Of EvvaLin.Data.Access.Models.Computer)

    Private _editMode As Boolean
    ''' <summary>
    ''' Holds -1 for a new group. SaveAction then writes nothing: it only sets DialogResult and
    ''' closes.
    ''' </summary>
    Private _groupID As Integer
    ''' <summary>
    ''' Baseline for the Name setter's rename check. The constructor assigns it before assigning
    ''' Name, so loading the name never counts as a rename.
    ''' </summary>
    Private _originalName As String
    ''' <summary>
    ''' Auto-join search ID read from the master group. ShowAutoPopulation reselects it only when it
    ''' is greater than zero, and a new group starts at 0.
    ''' </summary>
    Private _originalAutoJoin As Integer
    ''' <summary>
    ''' IDs taken out of the member list by MoveLeftAction and not added back by MoveRightAction.
    ''' SaveAction hands a copy to PatchApprovalResetByComputers.
    ''' </summary>
    Private _RemovedComputersCollection As New List(Of Integer)


    ''' <summary>
    ''' True only while the constructor runs. Setters that would otherwise set changes check it
    ''' first.
    ''' </summary>
    Private loading As Boolean
    ''' <summary>
    ''' Set by setters after loading. When it is set, CancelAction asks for confirmation before
    ''' closing.
    ''' </summary>
    Private changes As Boolean

    ''' <summary>
    ''' Opens the connections for SaveAction's raw SQL statements. The background task in SaveAction
    ''' builds its own factory instead of using this one.
    ''' </summary>
    Private _evvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory()
    Private ReadOnly Property EvvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory
        Get
            Return _evvaLinConnectionFactory
        End Get
    End Property

    ''' <summary>
    ''' Set to False by CancelAction and True by SaveAction before CloseAction runs, so the view can
    ''' read the outcome once the window closes.
    ''' </summary>
    Private _dialogResult As Boolean
    Public Property DialogResult As Boolean
        Get
            Return _dialogResult
        End Get
        Set(value As Boolean)
            _dialogResult = value
        End Set
    End Property

    ''' <summary>
    ''' The Manual setter assigns 1 and the Auto setter assigns 0. Any assignment after loading
    ''' marks the dialog as changed.
    ''' </summary>
    Private _populationType As Integer = 1
    Public Property PopulationType As Integer
        Get
            Return _populationType
        End Get
        Set(value As Integer)
            If Not loading Then
                changes = True
            End If
            _populationType = value
        End Set
    End Property

    ''' <summary>
    ''' Flipped on every assignment of True to Manual or Auto, including the constructor's own
    ''' assignment. It therefore starts True and ends False after loading. Example: an edited manual
    ''' group loads to False; choosing auto flips it to True; switching back to manual flips it to
    ''' False again, so SaveAction writes no audit entry.
    ''' </summary>
    Private _populationChanged As Boolean = True
    Public ReadOnly Property PopulationChanged As Boolean
        Get
            Return _populationChanged
        End Get
    End Property

    ''' <summary>
    ''' Set whenever Name differs from _originalName, including during loading, and never reset
    ''' afterwards.
    ''' </summary>
    Private _nameChanged As Boolean = False
    Public ReadOnly Property NameChanged As Boolean
        Get
            Return _nameChanged
        End Get
    End Property

    Private _manual As Boolean = True
    Public Property Manual As Boolean
        Get
            Return _manual
        End Get
        Set
            SetProperty(_manual, Value)
            ' Only a True assignment changes PopulationType and toggles _populationChanged. A
            ' False assignment just stores the value.
            If Value Then
                Me.PopulationType = 1
                _populationChanged = Not _populationChanged

            End If
        End Set
    End Property

    Private _auto As Boolean
    Public Property Auto() As Boolean
        Get
            Return _auto
        End Get
        Set
            SetProperty(_auto, Value)
            If Value Then
                Me.PopulationType = 0
                _populationChanged = Not _populationChanged
            End If
        End Set
    End Property

    Private _name As String = "New Group"
    Public Property Name As String
        Get
            Return _name
        End Get
        Set
            SetProperty(_name, Value)
            ' Compares against the name captured at load, so typing a name back to its original
            ' value does not clear a flag that is already set.
            If _originalName <> value Then
                If Not loading Then
                    changes = True
                End If
                _nameChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Supplied by the view. It must be set before CancelCommand or SaveCommand runs, since both
    ''' handlers end by invoking it.
    ''' </summary>
    Private _closeAction As Action
    Public Property CloseAction As Action
        Get
            Return _closeAction
        End Get
        Set(ByVal value As Action)
            _closeAction = value
        End Set
    End Property

    Private _autoJoinCollection As ObservableCollection(Of AutoJoinItem)
    Public Property AutoJoinCollection() As ObservableCollection(Of AutoJoinItem)
        Get
            Return _autoJoinCollection
        End Get
        Set
            SetProperty(_autoJoinCollection, Value)
        End Set
    End Property

    Private _selectedAutoJoin As AutoJoinItem
    Public Property SelectedAutoJoin() As AutoJoinItem
        Get
            Return _selectedAutoJoin
        End Get
        Set
            SetProperty(_selectedAutoJoin, Value)
            ' Selecting a search replaces the member list with that search's computers, discarding
            ' hand-picked members. Assigning Nothing leaves the list unchanged.
            If Value IsNot Nothing Then
                GatherComputers()
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentComputersIDs As IEnumerable(Of Integer)
        Get
            ' Deferred projection, so each enumeration reflects the member list as it is at that
            ' moment.
            Return CurrentComputersCollection.Select(Function(c) c.DeviceID)
        End Get
    End Property


    Private _currentComputersCollection As ObservableCollection(Of ComputerItem)
    Public Property CurrentComputersCollection() As ObservableCollection(Of ComputerItem)
        Get
            Return _currentComputersCollection
        End Get
        Set(value As ObservableCollection(Of ComputerItem))
            ' The grid flag follows whether the incoming list has members and is set before
            ' SetProperty. GatherComputers forces it back to True afterwards.
            If Value IsNot Nothing AndAlso value.Count > 0 Then
                Me.AutoMemberGridVisibility = True
            Else
                Me.AutoMemberGridVisibility = False
            End If
            SetProperty(_currentComputersCollection, Value)
        End Set
    End Property


    Private _selectedCurrentComputersCollection As ObservableCollection(Of ComputerItem)
    Public Property SelectedCurrentComputersCollection() As ObservableCollection(Of ComputerItem)
        Get
            Return _selectedCurrentComputersCollection
        End Get
        Set
            ' Any replacement of this selection collection after loading counts as a change, and
            ' MoveLeftAction replaces it on every call.
            If Not loading Then
                changes = True
            End If
            SetProperty(_selectedCurrentComputersCollection, Value)
        End Set
    End Property


    Private _addComputersCollection As ObservableCollection(Of DataViewModels.ComputerViewModel)
    Public Property AddComputersCollection() As ObservableCollection(Of DataViewModels.ComputerViewModel)
        Get
            Return _addComputersCollection
        End Get
        Set(ByVal value As ObservableCollection(Of DataViewModels.ComputerViewModel))
            SetProperty(_addComputersCollection, Value)
        End Set
    End Property

    Private _selectedComputersToAddCollection As ObservableCollection(Of DataViewModels.ComputerViewModel)
    Public Property SelectedComputersToAddCollection() As ObservableCollection(Of DataViewModels.ComputerViewModel)
        Get
            Return _selectedComputersToAddCollection
        End Get
        Set
            ' Replacing the add-list selection after loading marks the dialog changed, just like
            ' the member-list selection.
            If Not loading Then
                changes = True
            End If
            SetProperty(_selectedComputersToAddCollection, Value)
        End Set
    End Property

    Private _autoVisibility As Visibility
    Public Property AutoVisibility() As Visibility
        Get
            Return _autoVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_autoVisibility, Value)
        End Set
    End Property

    Private _manualVisibility As Visibility
    Public Property ManualVisibility() As Visibility
        Get
            Return _manualVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_manualVisibility, Value)
        End Set
    End Property

    ''' <summary>
    ''' Made visible while a confirmation dialog is open and hidden again on each exit path of those
    ''' handlers.
    ''' </summary>
    Private _overlayVisibility As Visibility = Visibility.Hidden
    Public Property OverlayVisibility() As Visibility
        Get
            Return _overlayVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_overlayVisibility, value)
        End Set
    End Property

    Private _autoMemberGridVisibility As Boolean = True
    Public Property AutoMemberGridVisibility As Boolean
        Get
            Return _autoMemberGridVisibility
        End Get
        Set(value As Boolean)
            SetProperty(_autoMemberGridVisibility, value)
        End Set
    End Property

    ''' <summary>
    ''' Settable, so another IDialogService implementation can replace the default before any
    ''' command runs.
    ''' </summary>
    Public Property DialogService As IDialogService = New IxbeDor.Services.DialogService()

    ''' <summary>
    ''' For an existing group, loads the group's members, name and stored auto-join, then opens in
    ''' auto mode when membership is 0 and in manual mode otherwise. With no group, it prepares a
    ''' new group with ID -1, the name "New Group", no members and auto mode.
    ''' </summary>
    Public Sub New(ByRef UnitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, Optional editMode As Boolean = False, Optional group As GroupListItem = Nothing)

        loading = True
        changes = False
        _unitOfWorkFactory = UnitOfWorkFactory
        _unitofWork = GetUnitOfWork()
        _computerQueryables = _unitofWork.Computers.GetAll()
        ' Created while loading is still True, so these assignments do not mark the dialog as
        ' changed.
        Me.SelectedComputersToAddCollection = New ObservableCollection(Of DataViewModels.ComputerViewModel)
        Me.SelectedCurrentComputersCollection = New ObservableCollection(Of ComputerItem)

        _editMode = editMode
        If (group IsNot Nothing) Then
            _groupID = group.groupID
            _originalName = group.Names.Name
            name = group.Names.Name

            ' Members are computers whose GroupsWithChildren include this group, so computers that
            ' belong through child groups are listed too, not only direct subgroup rows.
            CurrentComputersCollection = New ObservableCollection(Of ComputerItem)(From c In _unitofWork.Computers.GetAll Where c.GroupsWithChildren.Any(Function(g) g.GroupID = _groupID) Select New ComputerItem With {.DeviceID = c.ComputerID, .DeviceName = c.Name, .ClientName = c.Client.Name, .LocationName = c.Location.Name})
            ' FirstOrDefault yields 0 when no master group row matches, which ShowAutoPopulation
            ' treats as "no stored search".
            _originalAutoJoin = (From c In _unitofWork.MasterGroups.GetAll Where c.GroupID = _groupID Select c.AutoJoinScript).FirstOrDefault

            ' In auto mode, ShowAutoPopulation selects the stored search, and the SelectedAutoJoin
            ' setter then replaces the member list loaded above with that search's results.
            If (group.membership = 0) Then
                auto = True
                ShowAutoPopulation()
            Else
                manual = True
                ShowManualPopulation()
            End If
        Else
            CurrentComputersCollection = New ObservableCollection(Of ComputerItem)()
            _groupID = -1
            _originalName = "New Group"
            _originalAutoJoin = 0
            name = _originalName
            auto = True
            ShowAutoPopulation()
        End If
        loading = False
    End Sub

    'Command Functions
    Private _cancel As New RelayCommand(AddressOf CancelAction)
    Public ReadOnly Property CancelCommand As System.Windows.Input.ICommand
        Get
            Return _cancel
        End Get
    End Property


    Private Sub CancelAction(prop As Object)
        ' Prompts only after edits. Answering No keeps the dialog open; any other answer closes it
        ' without saving.
        If changes Then
            OverlayVisibility = Visibility.Visible
            If DialogService.ShowDialog("Close without saving?", "Close", 2) = IDialogService.DialogResult.No Then
                OverlayVisibility = Visibility.Hidden
                Return
            Else
                OverlayVisibility = Visibility.Hidden
            End If
        End If

        DialogResult = False
        CloseAction.Invoke()
    End Sub

    Private _save As New RelayCommand(AddressOf SaveAction)
    Public ReadOnly Property SaveCommand As System.Windows.Input.ICommand
        Get
            Return _save
        End Get
    End Property


    ''' <summary>
    ''' New groups (ID -1) only set DialogResult and close. Existing groups go through these steps:
    ''' write an audit entry if the population type changed, sync membership rows, update the master
    ''' group, start the background refresh and tell the user what happens next. The steps finish
    ''' with the same close call.
    ''' </summary>
    Private Sub SaveAction(prop As Object)
        DialogResult = True
        ' Writes an audit entry only for edits where the mode toggles left _populationChanged
        ' True.
        If _editMode AndAlso _populationChanged Then
            If manual Then
                g_Audit.AuditAction("Patching Group " & Name & " was changed to Manual Population", 168, _groupID, objdbfrm, "", "", "")
            Else
                g_Audit.AuditAction("Patching Group " & Name & " was changed to AutoJoin Population", 169, _groupID, objdbfrm, "", "", "")
            End If
        End If


        If _groupID <> -1 Then
            ' Both tables are snapshotted through the unit of work before any statement is built.
            ' All diffs below compare the edited list against these snapshots.
            Dim currentSubGrps As List(Of Models.SubGroup) = (From x In _unitofWork.SubGroups.GetAll Where x.GroupID = _groupID).ToList()
            Dim currentSubGrpWChildren As List(Of Models.SubGroupsWithChildren) = (From x In _unitofWork.SubGroupsWithChildren.GetAll Where x.GroupID = _groupID).ToList()

            Dim removeSGQuery As New List(Of String)
            Dim removeSGWCQuery As New List(Of String)
            Dim addSGQuery As New List(Of String)

            ' A non-empty list is diffed row by row. An empty list deletes every row of the group
            ' in both tables, but that branch runs only when the subgroups snapshot has rows.
            If (CurrentComputersCollection IsNot Nothing AndAlso CurrentComputersCollection.Count > 0) Then
                Dim currentComputerIDs As List(Of Integer) = (From x In currentSubGrps Select x.ComputerID).ToList
                Dim newComputerIDs As List(Of Integer) = (From x In CurrentComputersCollection.AsEnumerable Select x.DeviceID).ToList



                ' Each statement keeps its own parameter list. They share the name @groupid, and
                ' @computerid{n} is numbered from 0 within each one. Example: removing computers 7
                ' and 9 gives @computerid0=7, @computerid1=9 and the tuple list "(@groupid,
                ' @computerid0),(@groupid, @computerid1)".
                Dim sgQuery As New EvvaLin.Interfaces.ParameterizedQuery
                Dim sgwcQuery As New EvvaLin.Interfaces.ParameterizedQuery
                Dim addSubQuery As New EvvaLin.Interfaces.ParameterizedQuery
                Dim Counter As Integer = 0

                sgQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupid", _groupID.ToString))
                ' Direct subgroup rows whose computer is no longer in the edited list are marked
                ' for deletion.
                For Each item As Integer In From t In currentSubGrps Where Not newComputerIDs.Contains(t.ComputerID) Select t.ComputerID

                    sgQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(String.Format("@computerid{0}", Counter), item.ToString))
                    removeSGQuery.Add(String.Format("(@groupid, @computerid{0})", Counter))
                    Counter += 1
                Next

                Counter = 0
                sgwcQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupid", _groupID.ToString))
                ' This diff is taken against subgroupwchildren itself, so a computer that was only
                ' an inherited member is removed from that table as well when it is dropped from
                ' the list.
                For Each item As Integer In From t In currentSubGrpWChildren Where Not newComputerIDs.Contains(t.ComputerID) Select t.ComputerID

                    sgwcQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(String.Format("@computerid{0}", Counter), item.ToString))
                    removeSGWCQuery.Add(String.Format("(@groupid, @computerid{0})", Counter))
                    Counter += 1
                Next

                Counter = 0
                addSubQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupid", _groupID.ToString))
                ' Additions are measured against subgroups and subgroupwchildren, so computers
                ' inherited through child groups are not made direct members. They are inserted
                ' into both tables with INSERT IGNORE.
                For Each item As Integer In From t In CurrentComputersCollection Where Not currentComputerIDs.Contains(t.DeviceID) AndAlso Not currentSubGrpWChildren.Any(Function(w) w.ComputerID = t.DeviceID) Select t.DeviceID
                    addSubQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(String.Format("@computerid{0}", Counter), item.ToString))
                    addSGQuery.Add(String.Format("(@groupid, @computerid{0})", Counter))
                    Counter += 1
                Next

                ' A connection is opened only when at least one of the three statements has tuples
                ' to send.
                If removeSGQuery.Count > 0 OrElse removeSGWCQuery.Count > 0 OrElse addSGQuery.Count > 0 Then
                    Using con = _evvaLinConnectionFactory.CreateConnection(objConfig)

                        If removeSGQuery.Count > 0 Then
                            ' Row-value IN matches each (GroupID, ComputerID) pair in a single
                            ' statement instead of one delete per computer.
                            sgQuery.Query = String.Format("DELETE FROM subgroups WHERE (GroupID, ComputerID) in ({0});", String.Join(",", removeSGQuery))
                            con.ExecuteNonQuery(sgQuery)
                        End If

                        If removeSGWCQuery.Count > 0 Then
                            sgwcQuery.Query = String.Format("DELETE FROM subgroupwchildren WHERE (GroupID, ComputerID) in ({0});", String.Join(",", removeSGWCQuery))
                            con.ExecuteNonQuery(sgwcQuery)
                        End If

                        If addSGQuery.Count > 0 Then

                            addSubQuery.Query = String.Format("INSERT IGNORE INTO subgroups (GroupID, ComputerID) VALUES {0};", String.Join(",", addSGQuery))
                            con.ExecuteNonQuery(addSubQuery)
                            ' Reuses the same parameter set and tuple list, so both tables receive
                            ' identical pairs. Pairs that already exist are skipped by IGNORE.
                            addSubQuery.Query = String.Format("INSERT IGNORE INTO subgroupwchildren (GroupID, ComputerID) VALUES {0};", String.Join(",", addSGQuery))
                            con.ExecuteNonQuery(addSubQuery)
                        End If

                    End Using

                End If
            ElseIf currentSubGrps.Count > 0 Then
                Dim deleteQuery As New EvvaLin.Interfaces.ParameterizedQuery
                Using con = _evvaLinConnectionFactory.CreateConnection(objConfig)
                    deleteQuery.Query = "DELETE FROM `subgroups` WHERE `GroupID`=@groupid;"
                    deleteQuery.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupid", _groupID.ToString))
                    con.ExecuteNonQuery(deleteQuery)
                    deleteQuery.Query = "DELETE FROM `subgroupwchildren` WHERE `GroupID`=@groupid"
                    con.ExecuteNonQuery(deleteQuery)
                End Using
            End If

            ' Manual mode clears AutoJoinScript and LimitToParent. Auto mode with a selected
            ' search stores the search ID and sets LimitToParent to 1. Auto mode with no selection
            ' leaves the master group untouched.
            If Manual Then
                Dim masterGroup = (From x In _unitofWork.MasterGroups.GetAll Where x.GroupID = _groupID).FirstOrDefault()
                masterGroup.LimitToParent = 0
                masterGroup.AutoJoinScript = 0
                _unitofWork.MasterGroups.Update(masterGroup)
                _unitofWork.CommitChanges(False)
            ElseIf SelectedAutoJoin IsNot Nothing Then
                Dim masterGroup = (From x In _unitofWork.MasterGroups.GetAll Where x.GroupID = _groupID).FirstOrDefault()
                masterGroup.AutoJoinScript = SelectedAutoJoin.ID
                masterGroup.LimitToParent = 1
                _unitofWork.MasterGroups.Update(masterGroup)
                _unitofWork.CommitChanges(False)
            End If

            ' Copied into locals before Task.Run, so the background work reads a snapshot rather
            ' than fields that may change after the dialog closes.
            Dim removedComps As List(Of Integer) = New List(Of Integer)(_RemovedComputersCollection)
            Dim groupPollID = _groupID
            ' Fire-and-forget: the task is not awaited. The TimeoutException thrown when
            ' GroupRefresh returns 0 is shown to the user by a continuation on the UI thread.
            ' The patch resets and refresh still run before the check.
            Task.Run(Sub()
                         ' A new connection factory is used on the background thread instead of
                         ' the view model's field.
                         Dim conFactory As New MireVia.EvvaLinConnection.EvvaLinConnectionFactory
                         Dim autojoin = GroupRefresh(conFactory, Nothing)
                         PatchApprovalResetByComputers(removedComps, conFactory, Nothing)
                         PatchApprovalResetByGroup(groupPollID, conFactory, Nothing)
                         PatchRefresh(conFactory, Nothing)

                         If autojoin = 0 Then
                             Throw New TimeoutException("Group Auto join Command was not gathered by the automation server. The automation Server may need to be restarted.")
                         End If

                     End Sub).ContinueWith(Sub(t) DialogService.ShowDialog(t.Exception.GetBaseException().Message, "Error", 0), System.Threading.CancellationToken.None, TaskContinuationOptions.OnlyOnFaulted, TaskScheduler.FromCurrentSynchronizationContext())

            ' Asks about group evaluation only when membership rows actually changed. A Yes sends
            ' the RebuildSubgroups agent command.
            If removeSGQuery.Count > 0 OrElse removeSGWCQuery.Count > 0 OrElse addSGQuery.Count > 0 Then
                ' The Yes/No answer decides whether the subgroup rebuild command is sent to the
                ' agent now.
                Dim message As String = "Applying patch policy settings. Please wait 60 seconds for the command to execute." & Environment.NewLine & Environment.NewLine & "Group assignment will also need to be evaluated, which can take a few minutes." & Environment.NewLine & "Would you like to evaluate groups now?"
                Dim result As Integer = DialogService.ShowDialog(message, "Group Settings Changed", 2)
                If result = IDialogService.DialogResult.Yes Then
                    SendDBAgentCommand(DBAgentCommands.RebuildSubgroups, New String() {})
                End If
            Else
                DialogService.ShowDialog("Applying patch policy settings. Please wait 60 seconds for the command to execute.", "Sent Command", 0)
            End If
        End If

        ' Reached on every save path, including new groups, which skip all database work.
        _closeAction.Invoke()

    End Sub

    Private _newSearch As New RelayCommand(AddressOf NewSearchAction)
    Public ReadOnly Property NewSearchCommand As System.Windows.Input.ICommand
        Get
            Return _newSearch
        End Get
    End Property

    Private Sub NewSearchAction(prop As Object)
        ' A modal WinForms search editor. Only an OK result reloads the searches.
        Dim searchForm As New AutoJoinSearchForm
        If searchForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            RefreshAutoJoins()
            ' Selects the search with the highest ID. Through the SelectedAutoJoin setter, this
            ' also replaces the member list with that search's computers.
            SelectedAutoJoin = (From x In AutoJoinCollection Order By x.ID Descending Select x).FirstOrDefault
        End If
    End Sub

    Private _moveRight As New RelayCommand(AddressOf MoveRightAction)
    Public ReadOnly Property MoveRightCommand As System.Windows.Input.ICommand
        Get
            Return _moveRight
        End Get
    End Property


    Private Sub MoveRightAction(prop As Object)
        ' Iterates over a ToList snapshot of the selection. A computer already in the member list
        ' (matched by DeviceID) is not added twice, but it is still removed from the removal list.
        ' Example: moving computer 12 back after removing it leaves _RemovedComputersCollection
        ' without 12.
        For Each compVM In SelectedComputersToAddCollection.ToList

            If Not CurrentComputersCollection.Any(Function(c) c.DeviceID = compVM.ComputerID) Then
                CurrentComputersCollection.Add(New ComputerItem With {.DeviceID = compVM.ComputerID, .DeviceName = compVM.Name, .ClientName = compVM.Client, .LocationName = compVM.Location})
            End If

            If _RemovedComputersCollection.Contains(compVM.ComputerID) Then
                _RemovedComputersCollection.Remove(compVM.ComputerID)
            End If
        Next
    End Sub

    Private _moveLeft As New RelayCommand(AddressOf MoveLeftAction)
    Public ReadOnly Property MoveLeftCommand As System.Windows.Input.ICommand
        Get
            Return _moveLeft
        End Get
    End Property

    Private Sub MoveLeftAction(prop As Object)
        ' ToList snapshots the selection, because removing items from the member list can change
        ' the bound selection during the loop.
        For Each CompItem In SelectedCurrentComputersCollection.ToList
            CurrentComputersCollection.Remove(CompItem)
            If Not _RemovedComputersCollection.Contains(CompItem.DeviceID) Then
                _RemovedComputersCollection.Add(CompItem.DeviceID)
            End If
        Next
        ' A fresh empty selection is assigned, which also goes through the setter and marks the
        ' dialog as changed.
        SelectedCurrentComputersCollection = New ObservableCollection(Of ComputerItem)
    End Sub


    Private _manualSelected As New RelayCommand(AddressOf ManualSelectedAction)
    Public ReadOnly Property ManualSelectedCommand As System.Windows.Input.ICommand
        Get
            Return _manualSelected
        End Get
    End Property

    Private Sub ManualSelectedAction(prop As Object)
        OverlayVisibility = Visibility.Visible
        ' Asks only when there are members to keep. After the answer, the add list is loaded with
        ' every computer stub.
        If Not CurrentComputersCollection Is Nothing AndAlso CurrentComputersCollection.Count > 0 Then
            Dim result As Integer = DialogService.ShowDialog("Would you like to keep Autojoined devices?", "Membership change", 2)
            ' Only No clears the list. Any other answer keeps the auto-joined devices as
            ' manual members.
            If result = IDialogService.DialogResult.No Then
                CurrentComputersCollection.Clear()
            End If
        End If
        OverlayVisibility = Visibility.Hidden
        ShowManualPopulation()
    End Sub

    Private _autoSelected As New RelayCommand(AddressOf AutoSelectedAction)
    Public ReadOnly Property AutoSelectedCommand As System.Windows.Input.ICommand
        Get
            Return _autoSelected
        End Get
    End Property

    ''' <summary>
    ''' Yes shows the auto panel. When a stored search exists, that panel reselects it and rebuilds
    ''' the member list from its results. Any other answer sets Manual back to True, which also
    ''' toggles _populationChanged.
    ''' </summary>
    Private Sub AutoSelectedAction(prop As Object)
        OverlayVisibility = Visibility.Visible
        Dim result As Integer = DialogService.ShowDialog("Changing membership type will remove the current members of the group. Continue?", "Warning", 2)

        If result = IDialogService.DialogResult.Yes Then
            ShowAutoPopulation()
        Else
            Manual = True
        End If
        OverlayVisibility = Visibility.Hidden
    End Sub


    Public Sub StoreColumnAction(sender As Object, e As Input.MouseButtonEventArgs)

    End Sub

    Private _refreshDataCommand As New RelayCommand(AddressOf RefreshDataAction)
    Public ReadOnly Property RefreshDataCommand As Input.ICommand
        Get
            Return _refreshDataCommand
        End Get
    End Property

    ''' <summary>
    ''' Reloads both the candidate list and the auto-join searches. The candidate list reloads only
    ''' if it was loaded at least once.
    ''' </summary>
    Private Sub RefreshDataAction(obj As Object)
        RefreshManualPopulation()
        RefreshAutoJoins()
    End Sub



    ''' <summary>
    ''' Loads every computer stub as a candidate, including computers already in the member list.
    ''' MoveRightAction skips those duplicates.
    ''' </summary>
    Public Sub ShowManualPopulation()

        AutoVisibility = Visibility.Collapsed
        ManualVisibility = Visibility.Visible
        AddComputersCollection = New ObservableCollection(Of DataViewModels.ComputerViewModel)((From x In _unitofWork.ComputerStubs.GetAll()).ToList)
    End Sub

    Private Sub RefreshManualPopulation()
        ' Does nothing until ShowManualPopulation has run once and created the list.
        If Not AddComputersCollection Is Nothing Then
            AddComputersCollection.Clear()
            ShowManualPopulation()
        End If

    End Sub

    Public Sub ShowAutoPopulation()

        AutoVisibility = Visibility.Visible
        ManualVisibility = Visibility.Collapsed
        ' The searches are loaded only on first use. Later calls reuse the collection until
        ' RefreshAutoJoins replaces it.
        If AutoJoinCollection Is Nothing Then
            RefreshAutoJoins()
        End If
        ' Reselects the stored search, which triggers GatherComputers through the SelectedAutoJoin
        ' setter. An ID with no matching entry yields Nothing, and the member list is left
        ' unchanged.
        If _originalAutoJoin > 0 Then
            SelectedAutoJoin = (From x In AutoJoinCollection Where x.ID = _originalAutoJoin).FirstOrDefault
        End If

    End Sub

    Public Sub RefreshAutoJoins()
        ' Reads search checks with QueryType 4 through a new unit of work, ordered by name.
        Dim items = GetUnitOfWork.SensorChecks.GetAll().Where(Function(x) x.QueryType = 4).OrderBy(Function(x) x.Name).ToList()
        ' Builds a new collection, so SelectedAutoJoin may still refer to an item from the
        ' previous collection until it is assigned again.
        AutoJoinCollection = New ObservableCollection(Of AutoJoinItem)
        For Each item In items
            Dim addItem = New AutoJoinItem
            addItem.Name = item.Name
            addItem.ID = item.SensID
            addItem.SQL = item.SQL
            AutoJoinCollection.Add(addItem)
        Next
    End Sub

    Public Sub GatherComputers()
        AutoMemberGridVisibility = False
        ' Members are computers with a search result row for the selected search's ID. The setter
        ' sets the grid flag from the result count, and the next line forces it to True.
        CurrentComputersCollection = New ObservableCollection(Of ComputerItem)(From c In _unitofWork.Computers.GetAll Where c.SearchResults.Any(Function(s) s.SearchId = SelectedAutoJoin.ID) Select New ComputerItem With {.DeviceID = c.ComputerID, .DeviceName = c.Name, .ClientName = c.Client.Name, .LocationName = c.Location.Name})
        AutoMemberGridVisibility = True
    End Sub

    Private Function GetUnitOfWork() As EvvaLin.Data.Access.Interfaces.IUnitOfWork
        ' Each call creates a separate unit of work from the stored factory. The constructor keeps
        ' the first one in _unitofWork.
        Return _unitOfWorkFactory.CreateUnitOfWork
    End Function

End Class
End Namespace
