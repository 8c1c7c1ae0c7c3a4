' Builds a view model for one saved patch filter: it marks which filter options the stored filter
' includes, groups those options into display categories, and turns the current selections into
' lists of values to filter by. The constructor takes the shared option list, LoadFilterCategories
' reads the stored filter's items and flags each option's IsSelected, and
' GetCurrentSelectedFilters then reads those flags back through FilterCategories. ID should be set
' before LoadFilterCategories runs. LoadFilterCategories must run before
' GetCurrentSelectedFilters, because FilterCategories is only assigned there.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor

Namespace ViewModels
    Public Class PatchUserFilterViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' Used to open a new unit of work for each query rather than holding one open.
        ''' </summary>
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Decides which enum categories LoadFilterCategories hides: approvals pages drop
        ''' ManagementValues and PatchStage, while other pages drop CVSS and Severity.
        ''' </summary>
        Private _isForApprovalsPage As Boolean

        Private _id As Integer
        Public Property ID As Integer
            Get
                Return _id
            End Get
            Set(value As Integer)
                SetProperty(_id, value, "ID")
            End Set
        End Property

        Private _name As String
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetProperty(_name, value, "Name")
            End Set
        End Property

        Private _filterOptions As List(Of PatchFilterItemViewModel)
        Public Property FilterOptions As List(Of PatchFilterItemViewModel)
            Get
                Return _filterOptions
            End Get
            Set(value As List(Of PatchFilterItemViewModel))
                SetProperty(_filterOptions, value, "FilterOptions")
            End Set
        End Property

        Private _filterCategories As List(Of PatchFilterCategoryViewModel)
        Public Property FilterCategories As List(Of PatchFilterCategoryViewModel)
            Get
                Return _filterCategories
            End Get
            Set(value As List(Of PatchFilterCategoryViewModel))
                SetProperty(_filterCategories, value, "FilterCategories")
            End Set
        End Property

        ''' <summary>
        ''' The option list is kept by reference, so the IsSelected changes made later are visible
        ''' to whoever passed it in.
        ''' </summary>
        Public Sub New(unitOfWorkFactory As IUnitOfWorkFactory, filterOptions As List(Of PatchFilterItemViewModel), IsForApprovalsPage As Boolean)
            _unitOfWorkFactory = unitOfWorkFactory
            _isForApprovalsPage = IsForApprovalsPage

            Me.FilterOptions = filterOptions
        End Sub

        Public Sub LoadFilterCategories()
            Dim start = Date.Now
            LogBackgroundEvent("PatchUserFilterViewModel:LoadFilterCategories Getting PatchFilterItems")
            ' Finds the first stored filter whose ID matches, takes the list into memory, and
            ' extracts its PatchFilterItems list. FirstOrDefault yields Nothing when no filter has
            ' that ID.
            Dim items = (From pf In GetUnitOfWork().PatchFilters.GetAll() Where pf.ID = Me.ID Take 1).Select(Function(pf) New With {pf.FilterName, pf.PatchFilterItems}).ToList().Select(Function(pf) pf.PatchFilterItems.ToList()).FirstOrDefault()
            ' When no filter matches this view model's ID, the items of the filter with ID 1 are
            ' used instead.
            If items Is Nothing Then
                items = (From pf In GetUnitOfWork().PatchFilters.GetAll() Where pf.ID = 1 Take 1).Select(Function(pf) New With {pf.FilterName, pf.PatchFilterItems}).ToList().Select(Function(pf) pf.PatchFilterItems.ToList()).FirstOrDefault()
            End If
            LogBackgroundEvent("PatchUserFilterViewModel:LoadFilterCategories Get PatchFilterItems COmpleted")

            ' An option is selected exactly when its ID appears among the stored items. For
            ' example, stored item IDs {3, 7} select options 3 and 7 and deselect every other
            ' option.
            For Each fo In FilterOptions
                If items.Where(Function(pfi) pfi.ID = fo.ID).Count() > 0 Then
                    fo.IsSelected = True
                Else
                    fo.IsSelected = False
                End If
            Next

            Dim categoriesToSet As New List(Of PatchFilterCategoryViewModel)()
            ' Categories are visited in Enum.GetValues order, which follows the enum's underlying
            ' values, so that also sets the display order of sections.
            For Each categoryID As FilterOptionCategories In [Enum].GetValues(GetType(FilterOptionCategories))
                If _isForApprovalsPage Then
                    If categoryID = FilterOptionCategories.ManagementValues Then
                        Continue For
                    ElseIf categoryID = FilterOptionCategories.PatchStage Then
                        Continue For
                    End If
                ElseIf categoryID = FilterOptionCategories.CVSS OrElse categoryID = FilterOptionCategories.Severity Then
                    Continue For
                End If
                Dim patchFilterCategory As New PatchFilterCategoryViewModel() With {.SectionTitleText = GetDescription(categoryID)}
                patchFilterCategory.CategoryID = categoryID
                ' Only these four categories are sorted alphabetically by Name. The others keep
                ' the order they have in FilterOptions.
                If categoryID = FilterOptionCategories.Category OrElse categoryID = FilterOptionCategories.Manufacturer OrElse categoryID = FilterOptionCategories.Servers OrElse categoryID = FilterOptionCategories.Workstations Then
                    patchFilterCategory.FilterOptions = FilterOptions.Where(Function(fo) fo.CategoryID = categoryID).OrderBy(Function(fo) fo.Name).ToList()
                Else
                    patchFilterCategory.FilterOptions = FilterOptions.Where(Function(fo) fo.CategoryID = categoryID).ToList()
                End If
                categoriesToSet.Add(patchFilterCategory)
            Next
            Me.FilterCategories = categoriesToSet

            ' Subtracting two Date values gives a TimeSpan, which is interpolated into the timing
            ' log entry.
            Dim timeItTook = Date.Now - start
            LogBackgroundEvent($"PatchUserFilterViewModel:LoadFilterCategories time: {timeItTook}")
        End Sub

        ''' <summary>
        ''' Each call returns a fresh unit of work from the factory, so the main lookup and the
        ''' fallback lookup each use their own.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function

        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

        ''' <summary>
        ''' The result is built only from FilterCategories. Options that are not in a displayed
        ''' category have no effect on it.
        ''' </summary>
        Public Function GetCurrentSelectedFilters() As SelectedFilters
            Dim _selectedFilters = New SelectedFilters()
            Dim atleastOneOSNotSelected As Boolean = False
            ' OS categories collect the value of every selected option. If no OS option is left
            ' unselected, the list is emptied, so choosing all OS options means no OS filtering.
            ' For example, 2 of 3 selected gives those 2 values, and 3 of 3 gives an empty list.
            For Each filterCat In FilterCategories.Where(Function(fc) fc.CategoryID = FilterOptionCategories.OperatingSystems OrElse fc.CategoryID = FilterOptionCategories.OperatingSystemsByProduct)
                For Each fo In filterCat.FilterOptions
                    If fo.IsSelected Then
                        _selectedFilters.FilteredOperatingSystems.Add(fo.Value)
                    Else
                        atleastOneOSNotSelected = True
                    End If
                Next
            Next
            If atleastOneOSNotSelected = False Then
                _selectedFilters.FilteredOperatingSystems.Clear()
            End If

            ' Each remaining category filters only when it is partly selected. For example, 2 of 4
            ' options adds those 2 values, while 0 of 4 and 4 of 4 add nothing.
            For Each filterCat In FilterCategories.Where(Function(fc) fc.CategoryID <> FilterOptionCategories.OperatingSystems AndAlso fc.CategoryID <> FilterOptionCategories.OperatingSystemsByProduct)
                Dim AllFOsFromThisCatAreSet As Boolean = True
                Dim AllFOsFromThisCatAreNotSet As Boolean = True

                Dim selectedFOsForThisCategory = New List(Of PatchFilterItemViewModel)()
                For Each fo In filterCat.FilterOptions
                    If fo.IsSelected Then
                        AllFOsFromThisCatAreNotSet = False
                        selectedFOsForThisCategory.Add(fo)
                    Else
                        AllFOsFromThisCatAreSet = False
                    End If
                Next

                If AllFOsFromThisCatAreSet = False AndAlso AllFOsFromThisCatAreNotSet = False Then
                    'if not all the FOs from this category are set then we should perform filter
                    For Each fo In selectedFOsForThisCategory
                        ' Only these five categories produce values. Selections in any other
                        ' category that reaches this point, such as Servers or Workstations, are
                        ' ignored.
                        Select Case fo.CategoryID
                            Case FilterOptionCategories.ManagementValues
                                _selectedFilters.FilteredManagementValues.Add(fo.Value)
                            Case FilterOptionCategories.PatchStage
                                ' Patch stage and approval status values are stored as integers,
                                ' so their values go through Convert.ToInt32.
                                Dim intVal = Convert.ToInt32(fo.Value)
                                _selectedFilters.FilteredPatchignStages.Add(intVal)
                            Case FilterOptionCategories.ApprovalStatuses
                                Dim intVal = Convert.ToInt32(fo.Value)
                                _selectedFilters.FilteredApprovalStatusOptions.Add(intVal)
                            Case FilterOptionCategories.Manufacturer
                                _selectedFilters.FilteredManufacturers.Add(fo.Value)
                            Case FilterOptionCategories.Category
                                _selectedFilters.FilteredCategories.Add(fo.Value)
                        End Select
                    Next
                End If
            Next

            Return _selectedFilters
        End Function

        ''' <summary>
        ''' Holds one list per filterable dimension. Every list starts empty, and an empty list
        ''' means that dimension is not restricted.
        ''' </summary>
        Public Class SelectedFilters
            Public Property FilteredOperatingSystems As List(Of String) = New List(Of String)()
            Public Property FilteredManagementValues As List(Of modEnums.DeviceManagement) = New List(Of modEnums.DeviceManagement)()
            Public Property FilteredPatchignStages As List(Of Integer) = New List(Of Integer)()
            Public Property FilteredApprovalStatusOptions As List(Of Integer) = New List(Of Integer)()
            Public Property FilteredManufacturers As List(Of String) = New List(Of String)()
            Public Property FilteredCategories As List(Of String) = New List(Of String)()
        End Class
    End Class
End Namespace
