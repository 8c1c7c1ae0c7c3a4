Imports System.ComponentModel
Imports System.Windows.Input
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.ViewFinder.Interfaces

Namespace Controls
    ''' <summary>
    ''' A view model whose grid asks it for the row context menu when the menu opens: Preamble
    ''' first (to read the selection), then the entries.
    ''' </summary>
    Public Interface IGridControlMenuProvider
        Sub Preamble()
        Function GetContextMenuItems() As IEnumerable(Of IContextMenuItem)
    End Interface
End Namespace

Namespace Controls.EmptyResultSetIndicator.Interfaces
    ''' <summary>
    ''' What a grid shows when it has no rows.
    ''' </summary>
    Public Interface IEmptyResultSpecs
        ReadOnly Property EmptyResultDisplayMessage As String
        ReadOnly Property ShowEmptyResultImage As Boolean
    End Interface
End Namespace

Namespace Controls.GridControl.Enums
    ''' <summary>
    ''' The entries of a grid's column header menu.
    ''' </summary>
    <Flags>
    Public Enum ColumnMenuItem
        None = 0
        SortAscending = 1
        SortDescending = 2
        ShowRefresh = 4
        HideMenu = 8
        [Default] = SortAscending Or SortDescending
    End Enum

    Public Enum ColumnContentAlignment
        Left
        Center
        Right
    End Enum
End Namespace

Namespace Controls.GridControl.Interfaces
    ''' <summary>
    ''' A grid of rows as its view binds it.
    ''' </summary>
    Public Interface IGridControlViewModel
        Inherits INotifyPropertyChanged, EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs
        ReadOnly Property Guid As Guid
        ReadOnly Property Columns As IEnumerable(Of Classes.GridColumn)
        ReadOnly Property ColumnMenuItems As Enums.ColumnMenuItem
        ReadOnly Property AllowMultiSelect As Boolean
        ReadOnly Property RefreshCommand As ICommand
        ReadOnly Property RowDoubleClickCommand As IPermissionCommand
        ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
        ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
        ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
        Property IsLoading As Boolean
        Property IsLoaded As Boolean
        Property TotalItemCount As Integer
        Property FilteredItemCount As Integer
    End Interface

    ''' <summary>
    ''' A grid whose rows follow the item selected in a tree (Target).
    ''' </summary>
    Public Interface IVolatileGridControlViewModel
        Inherits IGridControlViewModel, IUpdateReceiver
        ReadOnly Property Target As IManagedSearchableTreeItem
        Property IsActive As Boolean
    End Interface
End Namespace

Namespace Controls.GridControl.Classes
    ''' <summary>
    ''' A column of a grid: the row property it shows (PropertyName, a path), its header and order,
    ''' and whether it shows by default.
    ''' </summary>
    Public Class GridColumn
        Public Property Header As String
        Public Property PropertyName As String
        Public Property IsDefault As Boolean
        Public Property Order As Integer
        Public Property ContentAlignment As Enums.ColumnContentAlignment = Enums.ColumnContentAlignment.Left
        ''' <summary>
        ''' The cell is drawn by the view the grid's CellViewFinder has for PropertyName.
        ''' </summary>
        Public Property CustomContent As Boolean
        Public Property AllowSorting As Boolean = True
        Public Property AllowSearch As Boolean = True
        ''' <summary>
        ''' The value is masked in the cell.
        ''' </summary>
        Public Property IsSecret As Boolean
    End Class

    ''' <summary>
    ''' A view model with its own window service (for its prompts).
    ''' </summary>
    Public Interface IWindowServiceProvider
        ReadOnly Property WindowService As Services.WindowService.Interfaces.IWindowService
    End Interface

    ''' <summary>
    ''' A grid of T. Refresh (RefreshCommand) loads GetItems into Items; Selection holds the
    ''' selected rows, which the header buttons get as their parameter. Subclasses give the
    ''' columns, menus and commands.
    ''' </summary>
    Public MustInherit Class GridControlViewModel(Of T)
        Inherits ViewModelBase
        Implements Interfaces.IGridControlViewModel, IDisposable

        Private ReadOnly _guid As Guid
        Private ReadOnly _columns As IEnumerable(Of GridColumn)
        Private ReadOnly _columnMenuItems As Enums.ColumnMenuItem
        Private ReadOnly _allowMultiSelect As Boolean
        Private ReadOnly _items As New BindableCollection(Of T)
        Private ReadOnly _selection As New BindableCollection(Of T)
        Private ReadOnly _headerItems As New BindableCollection(Of IComboButtonViewModel)
        Private ReadOnly _refreshCommand As ICommand
        Private _isLoading As Boolean
        Private _isLoaded As Boolean
        Private _totalItemCount As Integer
        Private _filteredItemCount As Integer
        Private _disposed As Boolean

        Protected Sub New(guid As Guid, Optional columns As IEnumerable(Of GridColumn) = Nothing,
                          Optional columnMenuItems As Enums.ColumnMenuItem = Enums.ColumnMenuItem.Default,
                          Optional allowMultiSelect As Boolean = True,
                          Optional cellViewFinderFactory As IViewFinderFactory(Of String) = Nothing,
                          Optional isSearchCollapsable As Boolean = True,
                          Optional infiniteScrolling As Boolean = False)
            _guid = guid
            _columns = columns
            _columnMenuItems = columnMenuItems
            _allowMultiSelect = allowMultiSelect
            Me.IsSearchCollapsable = isSearchCollapsable
            Me.InfiniteScrolling = infiniteScrolling
            CellViewFinder = If(cellViewFinderFactory, New Services.ViewFinder.Classes.NamedViewFinderFactory()).Create()
            _refreshCommand = New RelayCommand(Async Sub(p) Await LoadAsync())
            AddHandler _selection.CollectionChanged, AddressOf Selection_CollectionChanged
        End Sub

        Public ReadOnly Property Guid As Guid Implements Interfaces.IGridControlViewModel.Guid
            Get
                Return _guid
            End Get
        End Property

        Public ReadOnly Property IsSearchCollapsable As Boolean
        Public ReadOnly Property InfiniteScrolling As Boolean

        Public ReadOnly Property AllowMultiSelect As Boolean Implements Interfaces.IGridControlViewModel.AllowMultiSelect
            Get
                Return _allowMultiSelect
            End Get
        End Property

        Public Overridable ReadOnly Property Columns As IEnumerable(Of GridColumn) Implements Interfaces.IGridControlViewModel.Columns
            Get
                Return If(_columns, Enumerable.Empty(Of GridColumn)())
            End Get
        End Property

        Public Overridable ReadOnly Property ColumnMenuItems As Enums.ColumnMenuItem Implements Interfaces.IGridControlViewModel.ColumnMenuItems
            Get
                Return _columnMenuItems
            End Get
        End Property

        Public Overridable ReadOnly Property Items As IBindableCollection(Of T)
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Selection As IBindableCollection(Of T)
            Get
                Return _selection
            End Get
        End Property

        Public Overridable ReadOnly Property RefreshCommand As ICommand Implements Interfaces.IGridControlViewModel.RefreshCommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Public Overridable ReadOnly Property RowDoubleClickCommand As IPermissionCommand Implements Interfaces.IGridControlViewModel.RowDoubleClickCommand
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding) Implements Interfaces.IGridControlViewModel.KeyBindings
            Get
                Return Enumerable.Empty(Of KeyBinding)()
            End Get
        End Property

        Public Overridable ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel) Implements Interfaces.IGridControlViewModel.HeaderItems
            Get
                Return _headerItems
            End Get
        End Property

        Public Overridable ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem) Implements Interfaces.IGridControlViewModel.RowMenuItems
            Get
                Return Enumerable.Empty(Of IContextMenuItem)()
            End Get
        End Property

        Public Overridable ReadOnly Property EmptyResultDisplayMessage As String Implements EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs.EmptyResultDisplayMessage
            Get
                Return "There are no items to display"
            End Get
        End Property

        Public Overridable ReadOnly Property ShowEmptyResultImage As Boolean Implements EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs.ShowEmptyResultImage
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' The view of a row's details (below the grid), by the row.
        ''' </summary>
        Public Property DetailsViewFinder As IViewFinder(Of Type)

        ''' <summary>
        ''' The views of the custom cells, by column PropertyName.
        ''' </summary>
        Public Property CellViewFinder As IViewFinder(Of String)

        Public Property IsLoading As Boolean Implements Interfaces.IGridControlViewModel.IsLoading
            Get
                Return _isLoading
            End Get
            Set(value As Boolean)
                SetProperty(_isLoading, value, "IsLoading")
            End Set
        End Property

        Public Property IsLoaded As Boolean Implements Interfaces.IGridControlViewModel.IsLoaded
            Get
                Return _isLoaded
            End Get
            Set(value As Boolean)
                SetProperty(_isLoaded, value, "IsLoaded")
            End Set
        End Property

        Public Property TotalItemCount As Integer Implements Interfaces.IGridControlViewModel.TotalItemCount
            Get
                Return _totalItemCount
            End Get
            Set(value As Integer)
                SetProperty(_totalItemCount, value, "TotalItemCount")
            End Set
        End Property

        Public Property FilteredItemCount As Integer Implements Interfaces.IGridControlViewModel.FilteredItemCount
            Get
                Return _filteredItemCount
            End Get
            Set(value As Integer)
                SetProperty(_filteredItemCount, value, "FilteredItemCount")
            End Set
        End Property

        ''' <summary>
        ''' The rows to show.
        ''' </summary>
        Public Overridable Function GetItems() As Task(Of IEnumerable(Of T))
            Return Task.FromResult(Enumerable.Empty(Of T)())
        End Function

        ''' <summary>
        ''' Loads GetItems into Items (one Reset) and counts them.
        ''' </summary>
        Protected Overridable Async Function LoadAsync() As Task
            IsLoading = True
            Try
                Dim rows = Await GetItems()
                Dim list = If(rows Is Nothing, New List(Of T), rows.ToList())
                _selection.Clear()
                Items.ReplaceWith(list)
                TotalItemCount = list.Count
                FilteredItemCount = list.Count
                IsLoaded = True
            Finally
                IsLoading = False
            End Try
        End Function

        ''' <summary>
        ''' Tells the view that the rows show differently now (the ids shown or hidden, ...).
        ''' </summary>
        Protected Sub OnItemDisplayChanged()
            NotifyPropertyChanged("Columns")
            NotifyPropertyChanged("Items")
        End Sub

        ''' <summary>
        ''' The header buttons act on the selection.
        ''' </summary>
        Private Sub Selection_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            For Each item In HeaderItems
                item.CommandParameter = _selection
            Next
            NotifyPropertyChanged("Selection")
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
            If _disposed Then Return
            If disposing Then
                RemoveHandler _selection.CollectionChanged, AddressOf Selection_CollectionChanged
                _selection.Clear()
                _items.Clear()
            End If
            _disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
    End Class

    ''' <summary>
    ''' A grid whose rows belong to the tree item selected beside it (Target): a new target
    ''' reloads the rows while the grid is active (shown), or when it becomes active.
    ''' </summary>
    Public MustInherit Class VolatileGridControlViewModel(Of T)
        Inherits GridControlViewModel(Of T)
        Implements Interfaces.IVolatileGridControlViewModel

        Private _target As IManagedSearchableTreeItem
        Private _isActive As Boolean
        Private _isStale As Boolean

        Protected Sub New(guid As Guid, Optional columns As IEnumerable(Of GridColumn) = Nothing,
                          Optional columnMenuItems As Enums.ColumnMenuItem = Enums.ColumnMenuItem.Default,
                          Optional allowMultiSelect As Boolean = True,
                          Optional isSearchCollapsable As Boolean = True,
                          Optional infiniteScrolling As Boolean = False)
            MyBase.New(guid, columns, columnMenuItems, allowMultiSelect, Nothing, isSearchCollapsable, infiniteScrolling)
        End Sub

        Public ReadOnly Property Target As IManagedSearchableTreeItem Implements Interfaces.IVolatileGridControlViewModel.Target
            Get
                Return _target
            End Get
        End Property

        Public Property IsActive As Boolean Implements Interfaces.IVolatileGridControlViewModel.IsActive
            Get
                Return _isActive
            End Get
            Set(value As Boolean)
                If SetProperty(_isActive, value, "IsActive") AndAlso value AndAlso _isStale Then Reload()
            End Set
        End Property

        ''' <summary>
        ''' The number of rows the target has.
        ''' </summary>
        Public Overridable Function GetCount() As Task(Of Integer)
            Return Task.FromResult(Items.Count)
        End Function

        Public Sub Update(target As ISearchableTreeItem) Implements IUpdateReceiver.Update
            _target = TryCast(target, IManagedSearchableTreeItem)
            NotifyPropertyChanged("Target")
            _isStale = True
            If _isActive Then Reload()
        End Sub

        Private Sub Reload()
            _isStale = False
            If _target Is Nothing Then Return
            Dim refresh = RefreshCommand
            If refresh IsNot Nothing AndAlso refresh.CanExecute(Nothing) Then refresh.Execute(Nothing)
        End Sub

        Protected Overrides Async Function LoadAsync() As Task
            Await MyBase.LoadAsync()
            TotalItemCount = Await GetCount()
        End Function
    End Class
End Namespace
