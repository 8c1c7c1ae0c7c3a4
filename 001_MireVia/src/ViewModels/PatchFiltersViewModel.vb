' Backs a filter panel: it loads the filter items and the filters that belong to the current user
' or carry UserID 0, and keeps the selected filter in step with storage. Selecting a filter loads
' its categories, shows or hides the edit buttons, starts a background save of which filter is
' selected and raises FilterChanged. The two flags `_loading` and `_filterLoading` hold back those
' side effects while the constructor or a category load is running. Commands add, rename, save and
' delete filters through modal dialogs wrapped in the overlay actions. Another command collapses
' or expands the panel and stores that state in a per-user setting named "filterState", or
' "approvalFilterState" when the view model is built for the approvals page.
Imports System.Windows
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports IxbeDor.Services

Namespace ViewModels

    Public Class PatchFiltersViewModel
        Inherits IxbeDor.ViewModelBase

#Region "Private Properties"
        ''' <summary>
        ''' Each GetUnitOfWork call asks this factory for a fresh unit of work. The panel toggle and
        ''' the background save use their own units, while `_unitOfWork` is created once in the
        ''' constructor and reused for loading, saving and deleting filters.
        ''' </summary>
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _patchFilterItems As List(Of PatchFilterItem)
        Private _unitOfWork As IUnitOfWork
        ''' <summary>
        ''' True only while the SelectedFilter setter loads the filter's categories, so option
        ''' selection changes fired during that load do not reach FilterChanged.
        ''' </summary>
        Private _filterLoading As Boolean
        ''' <summary>
        ''' True from the start of the constructor until LoadFilters returns, so the initial
        ''' selection neither saves nor raises FilterChanged.
        ''' </summary>
        Private _loading As Boolean
        ''' <summary>
        ''' Save requests that arrive while the worker is busy set `_saveFilterPending`. The
        ''' completed handler then runs the worker once more, so several requests made during one
        ''' run collapse into a single rerun.
        ''' </summary>
        Private _saveFilterWork As System.ComponentModel.BackgroundWorker
        Private _saveFilterPending As Boolean
        ''' <summary>
        ''' Chooses the setting name ("approvalFilterState" or "filterState") and the compact layout
        ''' values used by the constructor.
        ''' </summary>
        Private _isForApprovalsPage As Boolean
#End Region

#Region "Event Declaration"
        ''' <summary>
        ''' Raised with SelectedFilter as it stands after the change, which can be Nothing if the
        ''' setter was given Nothing.
        ''' </summary>
        Public Event FilterChanged(currentFilter As PatchUserFilterViewModel)

        ''' <summary>
        ''' Attached in LoadFilters to every option's FilterOptionSelectionChanged event, so ticking
        ''' an option is reported as a filter change unless categories are still loading.
        ''' </summary>
        Public Sub FilterChangedWithoutAFilter()

            If _filterLoading = False Then
                RaiseEvent FilterChanged(SelectedFilter)
            End If
        End Sub
#End Region

#Region "Properties"
        Private _optionsVisibility As Visibility = Visibility.Visible
        Public Property OptionsVisibility As Visibility
            Get
                Return _optionsVisibility
            End Get
            Set(value As Visibility)
                ' OptionsVisibilityBoolean is the inverse flag: it is True only for Collapsed, and
                ' Hidden counts as visible here.
                If value = Visibility.Collapsed Then
                    OptionsVisibilityBoolean = True
                Else
                    OptionsVisibilityBoolean = False
                End If
                SetProperty(_optionsVisibility, value)
            End Set
        End Property

        Private _optionsVisibilityBoolean As Boolean
        Public Property OptionsVisibilityBoolean As Boolean
            Get
                Return _optionsVisibilityBoolean
            End Get
            Set(value As Boolean)
                SetProperty(_optionsVisibilityBoolean, value)
            End Set
        End Property

        Private _hideButtonVisibility As Visibility = Visibility.Visible
        Public Property HideButtonVisibility As Visibility
            Get
                Return _hideButtonVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_hideButtonVisibility, value)
            End Set
        End Property

        Private _showButtonVisibility As Visibility = Visibility.Collapsed
        Public Property ShowButtonVisibility As Visibility
            Get
                Return _showButtonVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_showButtonVisibility, value)
            End Set
        End Property

        Private _editFilterButtonsVisibilty As Visibility
        Public Property EditFilterButtonsVisibilty As Visibility
            Get
                Return _editFilterButtonsVisibilty
            End Get
            Set(value As Visibility)
                SetProperty(_editFilterButtonsVisibilty, value)
            End Set
        End Property

        Private _patchFilterListItems As List(Of PatchFilterCategoryViewModel)
        Public Property PatchFilterListItems As List(Of PatchFilterCategoryViewModel)
            Get
                Return _patchFilterListItems
            End Get
            Set(value As List(Of PatchFilterCategoryViewModel))
                SetProperty(_patchFilterListItems, value)
            End Set
        End Property

        Private _filters As ObjectModel.ObservableCollection(Of PatchUserFilterViewModel)
        Public Property Filters As ObjectModel.ObservableCollection(Of PatchUserFilterViewModel)
            Get
                Return _filters
            End Get
            Set(value As ObjectModel.ObservableCollection(Of PatchUserFilterViewModel))
                SetProperty(_filters, value)
            End Set
        End Property

        Private _selectedFilter As PatchUserFilterViewModel
        Public Property SelectedFilter As PatchUserFilterViewModel
            Get
                Return _selectedFilter
            End Get
            Set(value As PatchUserFilterViewModel)
                ' SetProperty's result is ignored, so everything below runs on every assignment,
                ' including one that repeats the current value.
                SetProperty(_selectedFilter, value)

                If value IsNot Nothing Then
                    ' The flag brackets LoadFilterCategories, since loading categories can change
                    ' option selections and each change would otherwise raise FilterChanged.
                    _filterLoading = True
                    value.LoadFilterCategories()
                    PatchFilterListItems = value.FilterCategories
                    _filterLoading = False

                    ' ID 1 is treated as a fixed filter that cannot be edited; SaveFiltersAction
                    ' likewise refuses it with "No filter selected.".
                    If value.ID = 1 Then
                        EditFilterButtonsVisibilty = Visibility.Collapsed
                    Else
                        EditFilterButtonsVisibilty = Visibility.Visible
                    End If
                End If

                ' Skipped during construction; otherwise the choice is saved in the background and
                ' listeners are told.
                If _loading = False Then
                    StartSaveFilterSelected()

                    RaiseEvent FilterChanged(SelectedFilter)
                End If
            End Set
        End Property

        Private _filterOptions As List(Of PatchFilterItemViewModel)
        Public Property FilterOptions As List(Of PatchFilterItemViewModel)
            Get
                Return _filterOptions
            End Get
            Set(value As List(Of PatchFilterItemViewModel))
                SetProperty(_filterOptions, value)
            End Set
        End Property

        Private _filterSelectedIndex As Integer
        ''' <summary>
        ''' Bound selection index; ReloadFilterComboBox toggles it to force the display to refresh.
        ''' </summary>
        Public Property FilterSelectedIndex As Integer
            Get
                Return _filterSelectedIndex
            End Get
            Set(value As Integer)
                SetProperty(_filterSelectedIndex, value)
            End Set
        End Property

        ''' <summary>
        ''' Default layout heights; the approvals page overrides them to 30, 0 and 600 in the
        ''' constructor.
        ''' </summary>
        Private _topGridCollapsed As Integer = 98
        Public Property TopGridCollapsed As Integer
            Get
                Return _topGridCollapsed
            End Get
            Set(value As Integer)
                SetProperty(_topGridCollapsed, value)
            End Set
        End Property

        Private _filterGridCollapsed As Integer = 44
        Public Property FilterGridCollapsed As Integer
            Get
                Return _filterGridCollapsed
            End Get
            Set(value As Integer)
                SetProperty(_filterGridCollapsed, value)
            End Set
        End Property

        Private _filterGridMaxHeight As Integer = 464
        Public Property FilterGridMaxHeight As Integer
            Get
                Return _filterGridMaxHeight
            End Get
            Set(value As Integer)
                SetProperty(_filterGridMaxHeight, value)
            End Set
        End Property

        ''' <summary>
        ''' Field initializers run in declaration order, so this starts at 464, the value of
        ''' `_filterGridMaxHeight` at that point.
        ''' </summary>
        Private _filterGridHeight As Integer = _filterGridMaxHeight
        Public Property FilterGridHeight As Integer
            Get
                Return _filterGridHeight
            End Get
            Set(value As Integer)
                SetProperty(_filterGridHeight, value)
            End Set
        End Property

        ''' <summary>
        ''' Invoked around every modal dialog without a null check, so both actions must be set
        ''' before any add, edit, save or delete command runs.
        ''' </summary>
        Public Property ShowOverlayAction As Action
        Public Property HideOverlayAction As Action
        Public Property DialogService As IDialogService = New IxbeDor.Services.DialogService()
        Private _hideButtonCommand As RelayCommand = New RelayCommand(AddressOf HideButtonAction)

#End Region

#Region "Contructor"
        ''' <summary>
        ''' Order matters: `_loading` is set first and cleared only after LoadFilters, so the first
        ''' selection is silent. The stored panel state is applied before filters load. The factory
        ''' is only read even though it is passed ByRef.
        ''' </summary>
        Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, Optional IsForApprovalsPage As Boolean = False)
            _loading = True
            _isForApprovalsPage = IsForApprovalsPage
            _unitOfWorkFactory = UnitOfWorkFactory
            _unitOfWork = GetUnitOfWork()
            _saveFilterWork = New System.ComponentModel.BackgroundWorker()
            AddHandler _saveFilterWork.DoWork, AddressOf SaveFilterSelected
            AddHandler _saveFilterWork.RunWorkerCompleted, AddressOf SaveFilterSelectedCompleted

            If IsForApprovalsPage = True Then
                OptionsVisibility = Visibility.Collapsed
                ' Compact approvals layout: collapsing the panel sets its height to 0, and
                ' expanding it sets 600 instead of 464.
                TopGridCollapsed = 30
                FilterGridCollapsed = 0
                FilterGridMaxHeight = 600
                FilterGridHeight = FilterGridMaxHeight

                'Get the State of the Filter here
                Dim temp = GetUnitOfWork.PatchManagerSettings.GetAll.Where(Function(pms) pms.Name = "approvalFilterState" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault
                ' A missing setting is created as "show" and the panel keeps its expanded
                ' defaults. Creating it also lets HideButtonAction find the row later.
                If temp Is Nothing Then
                    MireVia.PatchManagerResources.PatchManagerEnums.CreateUserSetting("approvalFilterState", g_Permissions.User.UserID, "show", _unitOfWorkFactory)
                Else
                    ' Only the exact value "hide" collapses the panel; any other stored value
                    ' leaves it expanded.
                    If temp.Value = "hide" Then
                        'Filter is hidden
                        HideButtonVisibility = Visibility.Collapsed
                        ShowButtonVisibility = Visibility.Visible
                        FilterGridHeight = FilterGridCollapsed
                    End If
                End If
            Else

                'Get the State of the Filter here
                Dim temp = GetUnitOfWork.PatchManagerSettings.GetAll.Where(Function(pms) pms.Name = "filterState" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault
                If temp Is Nothing Then
                    MireVia.PatchManagerResources.PatchManagerEnums.CreateUserSetting("filterState", g_Permissions.User.UserID, "show", _unitOfWorkFactory)
                Else
                    If temp.Value = "hide" Then
                        'Filter is hidden
                        HideButtonVisibility = Visibility.Collapsed
                        ShowButtonVisibility = Visibility.Visible
                        FilterGridHeight = FilterGridCollapsed
                    End If
                End If
            End If

            ' Runs while `_loading` is still True, so setting SelectedFilter inside LoadFilters
            ' skips the save and the event.
            LoadFilters()
            _loading = False

        End Sub
#End Region

#Region "Commands"

#Region "Hide Button"
        Public ReadOnly Property HideButtonCommand As System.Windows.Input.ICommand
            Get
                Return _hideButtonCommand
            End Get
        End Property

        ''' <summary>
        ''' Toggles the panel based on HideButtonVisibility and writes the new state through its own
        ''' unit of work. It expects the setting row to exist, which the constructor ensures.
        ''' Example on the normal page: while expanded, the height goes from 464 to 44 and the value
        ''' becomes "hide"; the next call restores 464 and "show".
        ''' </summary>
        Private Sub HideButtonAction(prop As Object)
            Dim temp As PatchManagerSetting
            Dim tempUnitOfWork = GetUnitOfWork()

            'First Get the PatchManagerSetting Record
            If _isForApprovalsPage = True Then
                temp = tempUnitOfWork.PatchManagerSettings.GetAll.Where(Function(pms) pms.Name = "approvalFilterState" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault
            Else
                temp = tempUnitOfWork.PatchManagerSettings.GetAll.Where(Function(pms) pms.Name = "filterState" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault
            End If

            'Set the Visiblity of the Toolbar
            If HideButtonVisibility = Visibility.Visible Then
                'Filter is currently visible and we need to hide it now
                HideButtonVisibility = Visibility.Collapsed
                ShowButtonVisibility = Visibility.Visible
                FilterGridHeight = FilterGridCollapsed
                temp.Value = "hide"
            Else
                'Filter is currently hidden and we need to see it now
                HideButtonVisibility = Visibility.Visible
                ShowButtonVisibility = Visibility.Collapsed
                FilterGridHeight = FilterGridMaxHeight
                temp.Value = "show"
            End If

            'Save the Setting
            tempUnitOfWork.PatchManagerSettings.Update(temp)
            tempUnitOfWork.CommitChanges()

        End Sub
#End Region

#Region "Add A Filter"
        Public ReadOnly Property AddFilterCommand As System.Windows.Input.ICommand
            Get
                Return _addFilterCommand
            End Get
        End Property
        Private _addFilterCommand As RelayCommand = New RelayCommand(AddressOf AddFilterAction)

        ''' <summary>
        ''' An empty or whitespace dialog result means the dialog was cancelled. Otherwise the new
        ''' filter shares the common FilterOptions list and is added and selected, which starts a
        ''' background save and raises FilterChanged. Its row and items are stored only when
        ''' SaveFiltersAction runs, which inserts any filter whose ID is not above 1.
        ''' </summary>
        Private Sub AddFilterAction(prop As Object)
            Dim fvm As New FilterNameModalViewModel("New Filter")
            Dim fm As New FilterNameModal(fvm)

            'Launch the modal
            _showOverlayAction.Invoke()
            fm.ShowDialog()
            _hideOverlayAction.Invoke()

            If Not String.IsNullOrWhiteSpace(fvm.DialogResult) Then

                'Create a new patch user filter view model
                Dim newPatchUserFilterViewModel As New PatchUserFilterViewModel(_unitOfWorkFactory, FilterOptions, _isForApprovalsPage)
                newPatchUserFilterViewModel.Name = fvm.DialogResult

                'Add the new PatchUserFilterViewModel to the collection
                Filters.Add(newPatchUserFilterViewModel)

                'Set the SelectedFilter
                SelectedFilter = newPatchUserFilterViewModel
            End If


        End Sub
#End Region

#Region "Edit Filter"
        Public ReadOnly Property EditFilterCommand As System.Windows.Input.ICommand
            Get
                Return _editFilterCommand
            End Get
        End Property
        Private _editFilterCommand As RelayCommand = New RelayCommand(AddressOf EditFilterAction)

        ''' <summary>
        ''' Renames the selected filter in memory only. The name reaches storage on the next
        ''' SaveFiltersAction, or on the next background save, which also writes FilterName.
        ''' </summary>
        Private Sub EditFilterAction(prop As Object)
            Dim fvm As New FilterNameModalViewModel("Edit Filter")
            Dim fm As New FilterNameModal(fvm)

            'Launch the modal
            _showOverlayAction.Invoke()
            fm.ShowDialog()
            _hideOverlayAction.Invoke()

            'Check to see if user cancelled
            If Not String.IsNullOrWhiteSpace(fvm.DialogResult) Then
                SelectedFilter.Name = fvm.DialogResult
                ' The rename alone would not refresh the combo box text, so its selection index is
                ' reset.
                ReloadFilterComboBox()
            End If

        End Sub
#End Region

#Region "Save Filter Selection"
        Public ReadOnly Property SaveFiltersCommand As System.Windows.Input.ICommand
            Get
                Return _saveFiltersCommand
            End Get
        End Property
        Private _saveFiltersCommand As RelayCommand = New RelayCommand(AddressOf SaveFiltersAction)

        ''' <summary>
        ''' Filter ID 1 is rejected. An ID above 1 updates the stored name; any other ID inserts a
        ''' new row for the current user. The items are then synced against the options' IsSelected
        ''' flags.
        ''' </summary>
        Private Sub SaveFiltersAction(prop As Object)
            If SelectedFilter.ID = 1 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("No filter selected.")
                _hideOverlayAction.Invoke()

                Exit Sub
            End If

            Dim pf As PatchFilter
            Dim pfis As IEnumerable(Of PatchFilterItem)
            If SelectedFilter.ID > 1 Then
                ' Loads the item links currently stored for this filter as a list, giving the
                ' baseline for the add/remove pass below.
                pfis = _unitOfWork.PatchFilters.GetAll.Where(Function(p) p.ID = SelectedFilter.ID).Take(1).Select(Function(p) New With {.Name = p.FilterName, .PatchFilterItems = p.PatchFilterItems}).ToList.Select(Function(p) p.PatchFilterItems.ToList).FirstOrDefault
                pf = _unitOfWork.PatchFilters.GetAll.Where(Function(p) p.ID = SelectedFilter.ID).FirstOrDefault
                pf.FilterName = SelectedFilter.Name
                _unitOfWork.PatchFilters.Update(pf)
            Else
                pf = New PatchFilter
                pfis = New List(Of PatchFilterItem)
                pf.FilterName = SelectedFilter.Name
                pf.UserID = g_Permissions.User.UserID
                _unitOfWork.PatchFilters.Add(pf)

                ' Committed at once so the new row exists before items are linked to it by
                ' AddPatchFilterItemById.
                _unitOfWork.CommitChanges()
            End If

            ' Only differences are written. Example: with stored items {3,5} and options 3 and 7
            ' ticked, 7 is added, 5 is removed and 3 is left alone.
            For Each pfi In SelectedFilter.FilterOptions
                If pfi.IsSelected = True Then
                    If pfis.Any(Function(fi) fi.ID = pfi.ID) = False Then
                        _unitOfWork.PatchFilters.AddPatchFilterItemById(pf, pfi.ID)
                    End If
                Else
                    If pfis.Any(Function(fi) fi.ID = pfi.ID) = True Then
                        _unitOfWork.PatchFilters.RemovePatchFilterItemById(pf, pfi.ID)
                    End If
                End If
            Next

            _unitOfWork.CommitChanges()
            ' Copying the stored ID back makes later saves take the update path instead of
            ' inserting again.
            SelectedFilter.ID = pf.ID

            ' Marks the saved filter as the selected one in storage.
            StartSaveFilterSelected()
        End Sub
#End Region

#Region "Delete Filter"
        Public ReadOnly Property DeleteFilterCommand As System.Windows.Input.ICommand
            Get
                Return _deleteFilterCommand
            End Get
        End Property
        Private _deleteFilterCommand As RelayCommand = New RelayCommand(AddressOf DeleteFilterAction)

        ''' <summary>
        ''' After a Yes, the item links are removed one by one before the filter row is deleted, and
        ''' all of it is committed together. A filter with no stored row is only dropped from the
        ''' collection.
        ''' </summary>
        Private Sub DeleteFilterAction(prop As Object)
            _showOverlayAction.Invoke()
            Dim dr As IDialogService.DialogResult = DialogService.ShowDialog("Are you sure you want to delete filter '" & SelectedFilter.Name & "'", "Delete Filter", IDialogService.DialogButtons.YesNo)
            _hideOverlayAction.Invoke()

            If dr = IDialogService.DialogResult.Yes Then
                'Get Selected Filter
                Dim filter As PatchUserFilterViewModel = SelectedFilter

                Dim pfis As IEnumerable(Of PatchFilterItem)
                Dim pf = _unitOfWork.PatchFilters.GetAll.Where(Function(p) p.ID = SelectedFilter.ID).FirstOrDefault
                If pf IsNot Nothing Then
                    pfis = _unitOfWork.PatchFilters.GetAll.Where(Function(p) p.ID = SelectedFilter.ID).Take(1).Select(Function(p) New With {.Name = p.FilterName, .PatchFilterItems = p.PatchFilterItems}).ToList.Select(Function(p) p.PatchFilterItems.ToList).FirstOrDefault
                    For Each pfi In pfis
                        _unitOfWork.PatchFilters.RemovePatchFilterItemById(pf, pfi.ID)
                    Next
                    If pf IsNot Nothing Then
                        _unitOfWork.PatchFilters.Delete(pf)
                    End If
                    _unitOfWork.CommitChanges()
                End If
                ' The first filter is selected before the deleted one is removed, so the selection
                ' never points at a missing item. This selection also saves and raises
                ' FilterChanged.
                SelectedFilter = Filters(0)
                Filters.Remove(filter)
            End If
        End Sub
#End Region

#End Region

#Region "Private Methods"

        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork
        End Function

        ''' <summary>
        ''' Setting -1 and then the old index produces two real changes, so the bound selector
        ''' re-reads the item and shows its new name.
        ''' </summary>
        Private Sub ReloadFilterComboBox()
            Dim i = FilterSelectedIndex
            FilterSelectedIndex = -1
            FilterSelectedIndex = i
        End Sub

        ''' <summary>
        ''' BackgroundWorker.RunWorkerAsync throws if the worker is already busy, so a request made
        ''' during a run is recorded as pending instead.
        ''' </summary>
        Private Sub StartSaveFilterSelected()
            If _saveFilterWork.IsBusy Then
                _saveFilterPending = True
            Else
                _saveFilterWork.RunWorkerAsync()
            End If
        End Sub

        ''' <summary>
        ''' Runs the single deferred save, if any. A request that arrives during that rerun is again
        ''' deferred to its completion.
        ''' </summary>
        Private Sub SaveFilterSelectedCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
            If _saveFilterPending Then
                _saveFilterPending = False
                _saveFilterWork.RunWorkerAsync()
            End If
        End Sub

        ''' <summary>
        ''' This runs on the BackgroundWorker thread and uses its own unit of work. It marks the
        ''' chosen filter as the only selected one among this user's own rows and writes its current
        ''' name too, so a rename is also stored here. Shared filters with UserID 0 are never
        ''' touched.
        ''' </summary>
        Private Sub SaveFilterSelected(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
            Dim workUnitOfWork = GetUnitOfWork()

            'Save Which Filter is selected
            If SelectedFilter IsNot Nothing Then

                ' Each of the user's rows is rewritten on every save, so at most the matching row
                ' ends up with IsSelected True.
                For Each pf In workUnitOfWork.PatchFilters.GetAll.Where(Function(p) p.UserID = g_Permissions.User.UserID)
                    If pf.ID = SelectedFilter.ID Then
                        pf.IsSelected = True
                        pf.FilterName = SelectedFilter.Name
                    Else
                        pf.IsSelected = False
                    End If
                    workUnitOfWork.PatchFilters.Update(pf)
                Next

                workUnitOfWork.CommitChanges()
            End If

        End Sub

        ''' <summary>
        ''' Builds one list of option view models and hands that same list to every filter, so all
        ''' filters share the option instances. It then loads the user's filters plus those with
        ''' UserID 0.
        ''' </summary>
        Private Sub LoadFilters()

            'Load the PatchFilterItems
            FilterOptions = New List(Of PatchFilterItemViewModel)

            logBackGroundEvent("PatchFiltersViewModel.LoadFIlters Getting Patch Filter Items")
            _patchFilterItems = _unitOfWork.PatchFilterItems.GetAll.ToList
            logBackGroundEvent("PatchFiltersViewModel.LoadFIlters Done Getting Patch Filter Items")

            For Each pfi In _patchFilterItems

                'Create new PatchFilterItemViewModel
                Dim newPatchFilterItemViewModel As New PatchFilterItemViewModel
                newPatchFilterItemViewModel.ID = pfi.ID
                newPatchFilterItemViewModel.Name = pfi.Name
                newPatchFilterItemViewModel.CategoryID = pfi.Category
                newPatchFilterItemViewModel.Value = pfi.Value
                ' Ties each option's selection change to FilterChanged; see
                ' FilterChangedWithoutAFilter.
                AddHandler newPatchFilterItemViewModel.FilterOptionSelectionChanged, AddressOf FilterChangedWithoutAFilter

                'Add it to the filter options list
                FilterOptions.Add(newPatchFilterItemViewModel)

            Next

            'Instantiate Filters
            Filters = New ObjectModel.ObservableCollection(Of PatchUserFilterViewModel)


            'Call PatchFilters
            logBackGroundEvent("PatchFiltersViewModel.LoadFilters Getting All Filters")
            Dim filterslist As IEnumerable(Of PatchFilter) = GetUnitOfWork.PatchFilters.GetAll.Where(Function(pf) pf.UserID = g_Permissions.User.UserID Or pf.UserID = 0)
            logBackGroundEvent("PatchFiltersViewModel.LoadFilters Getting All Filters Completed")

            'foreach PatchFilters
            For Each pf In filterslist

                'Create a new Filter
                Dim newPatchUserFilterViewModel As New PatchUserFilterViewModel(_unitOfWorkFactory, FilterOptions, _isForApprovalsPage)
                newPatchUserFilterViewModel.ID = pf.ID
                newPatchUserFilterViewModel.Name = pf.FilterName

                'Add it to the list
                Filters.Add(newPatchUserFilterViewModel)

                ' If several rows are flagged IsSelected, the last one in query order wins,
                ' because each match replaces the previous selection.
                If pf.IsSelected = True Then
                    SelectedFilter = newPatchUserFilterViewModel
                    ' Keeps the combo box index in line with the restored selection.
                    FilterSelectedIndex = Filters.IndexOf(newPatchUserFilterViewModel)
                End If
            Next

            ' Falls back to the first filter when none is flagged. With no filters at all,
            ' SelectedFilter stays Nothing.
            If SelectedFilter Is Nothing And Filters.Count > 0 Then
                SelectedFilter = Filters(0)
            End If
        End Sub

#End Region

    End Class

End Namespace
