Imports System.ComponentModel
Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces

Namespace Controls.SearchableTree.Classes
    ''' <summary>
    ''' The view model of a searchable tree: the root items, the selection, a search that hides
    ''' the items not matching it (keeping the ancestors of matches), and, when editable, new
    ''' items (CreateKeyedItem) and renames (RenameCallback) that subclasses store.
    ''' </summary>
    Public Class SearchableTreeViewModel
        Inherits ViewModelBase
        Implements ISearchableTreeViewModel

        Private ReadOnly _items As New BindableCollection(Of ISearchableTreeItem)
        Private _selectedItem As ISearchableTreeItem
        Private _isLoading As Boolean
        Private _searchText As String
        Private ReadOnly _refreshCommand As IPermissionCommand
        Private ReadOnly _searchCommand As IPermissionCommand
        Private ReadOnly _newItemCommand As IPermissionCommand
        Private ReadOnly _renameCommand As IPermissionCommand

        Public Sub New(items As IEnumerable(Of ISearchableTreeItem), isEditable As Boolean, Optional maxDepth As Integer = Integer.MaxValue,
                       Optional treeSelectionMode As TreeSelectionMode = TreeSelectionMode.Single, Optional isSearchable As Boolean = True)
            Me.IsEditable = isEditable
            Me.MaxDepth = maxDepth
            Me.TreeSelectionMode = treeSelectionMode
            Me.IsSearchable = isSearchable
            _refreshCommand = New RelayCommand(Sub(p) ApplySearch())
            _searchCommand = New RelayCommand(Sub(p) ApplySearch())
            _newItemCommand = New RelayCommand(Async Sub(p) Await AddNewItemAsync(TryCast(p, ISearchableTreeItem)),
                                               Function(p) Me.IsEditable AndAlso TypeOf p Is ISearchableTreeItem AndAlso Depth(DirectCast(p, ISearchableTreeItem)) < Me.MaxDepth)
            _renameCommand = New RelayCommand(Async Sub(p) Await RenameAsync(TryCast(p, Tuple(Of ISearchableTreeItem, String))),
                                              Function(p) Me.IsEditable)
            If items IsNot Nothing Then _items.AddRange(items, True)
            AddHandler _items.CollectionChanged, AddressOf Items_CollectionChanged
        End Sub

        Public Sub New()
            Me.New(Nothing, False)
        End Sub

        Public Sub New(items As IEnumerable(Of ISearchableTreeItem), isEditable As Boolean, treeSelectionMode As TreeSelectionMode,
                       treeDisplayMode As TreeDisplayMode, isSearchable As Boolean)
            Me.New(items, isEditable, Integer.MaxValue, treeSelectionMode, isSearchable)
            Me.TreeDisplayMode = treeDisplayMode
        End Sub

        Public ReadOnly Property IsEditable As Boolean
        ''' <summary>
        ''' The deepest level new items can be created at (the roots are level 1).
        ''' </summary>
        Public ReadOnly Property MaxDepth As Integer
        Public ReadOnly Property IsSearchable As Boolean
        Public Property TreeSelectionMode As TreeSelectionMode
        Public Property TreeDisplayMode As TreeDisplayMode
        ''' <summary>
        ''' The search runs when Enter is pressed instead of on every key.
        ''' </summary>
        Public Property SearchOnEnterKey As Boolean

        Public ReadOnly Property Items As IBindableCollection(Of ISearchableTreeItem) Implements ISearchableTreeViewModel.Items
            Get
                Return _items
            End Get
        End Property

        Public Property SelectedItem As ISearchableTreeItem Implements ISearchableTreeViewModel.SelectedItem
            Get
                Return _selectedItem
            End Get
            Set(value As ISearchableTreeItem)
                Dim previous = _selectedItem
                If SetProperty(_selectedItem, value, "SelectedItem") Then
                    If TreeSelectionMode <> TreeSelectionMode.Multiple AndAlso TreeSelectionMode <> TreeSelectionMode.MultiSelectDefault AndAlso
                       previous IsNot Nothing Then previous.IsSelected = False
                    If value IsNot Nothing Then value.IsSelected = True
                    NotifyPropertyChanged("SelectedItems")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Every selected item of the tree, in tree order.
        ''' </summary>
        Public ReadOnly Property SelectedItems As IEnumerable(Of ISearchableTreeItem) Implements ISearchableTreeViewModel.SelectedItems
            Get
                Return AllItems().Where(Function(i) i.IsSelected).ToList()
            End Get
        End Property

        Public ReadOnly Property CheckedItems As IList(Of ISearchableTreeItem) Implements ISearchableTreeViewModel.CheckedItems
            Get
                If TreeSelectionMode <> TreeSelectionMode.Multiple AndAlso TreeSelectionMode <> TreeSelectionMode.MultiSelectDefault Then
                    Return If(_selectedItem Is Nothing, New List(Of ISearchableTreeItem), New List(Of ISearchableTreeItem) From {_selectedItem})
                End If
                Return SelectedItems.ToList()
            End Get
        End Property

        Public Property IsLoading As Boolean Implements ISearchableTreeViewModel.IsLoading
            Get
                Return _isLoading
            End Get
            Set(value As Boolean)
                SetProperty(_isLoading, value, "IsLoading")
            End Set
        End Property

        Public Property SearchText As String
            Get
                Return _searchText
            End Get
            Set(value As String)
                If SetProperty(_searchText, value, "SearchText") AndAlso Not SearchOnEnterKey Then ApplySearch()
            End Set
        End Property

        Public Overridable ReadOnly Property RefreshCommand As IPermissionCommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Public ReadOnly Property SearchCommand As IPermissionCommand
            Get
                Return _searchCommand
            End Get
        End Property

        ''' <summary>
        ''' Adds a placeholder child (NewItemPlaceholderName) under the parameter item and, once it
        ''' is named, lets CreateKeyedItem store it.
        ''' </summary>
        Public ReadOnly Property NewItemCommand As IPermissionCommand
            Get
                Return _newItemCommand
            End Get
        End Property

        ''' <summary>
        ''' Renames an item: the parameter is the item with its new header.
        ''' </summary>
        Public ReadOnly Property RenameCommand As IPermissionCommand
            Get
                Return _renameCommand
            End Get
        End Property

        Public Overridable ReadOnly Property NewItemPlaceholderName As String
            Get
                Return "New Item"
            End Get
        End Property

        ''' <summary>
        ''' The context menu of an item.
        ''' </summary>
        Public Overridable Function ItemMenuGenerator(item As ISearchableTreeItem) As IEnumerable(Of IContextMenuItem)
            Return Enumerable.Empty(Of IContextMenuItem)()
        End Function

        ''' <summary>
        ''' Stores a new item (the placeholder, named) and returns the item that replaces it, or
        ''' Nothing to drop it.
        ''' </summary>
        Public Overridable Function CreateKeyedItem(param As Object) As Task(Of ISearchableTreeItem)
            Return Task.FromResult(Of ISearchableTreeItem)(Nothing)
        End Function

        ''' <summary>
        ''' Stores the new header of a renamed item.
        ''' </summary>
        Public Overridable Function RenameCallback(item As ISearchableTreeItem) As Task
            Return Task.FromResult(0)
        End Function

        Private Async Function AddNewItemAsync(parent As ISearchableTreeItem) As Task
            If parent Is Nothing Then Return
            Dim placeholder As New SearchableTreeItem(NewItemPlaceholderName, 0, True, True)
            placeholder.ParentKey = parent.Key
            Dim created = Await CreateKeyedItem(placeholder)
            If created Is Nothing Then Return
            parent.Children.Add(created, False)
            parent.IsExpanded = True
            SelectedItem = created
        End Function

        Private Async Function RenameAsync(change As Tuple(Of ISearchableTreeItem, String)) As Task
            If change Is Nothing OrElse change.Item1 Is Nothing OrElse String.IsNullOrWhiteSpace(change.Item2) Then Return
            Dim item = change.Item1
            Dim oldHeader = item.Header
            item.Rename(change.Item2.Trim())
            Try
                Await RenameCallback(item)
            Catch
                item.Rename(oldHeader)
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Shows the items whose header (or key) contains the search text, with their ancestors
        ''' expanded; an empty search shows everything.
        ''' </summary>
        Private Sub ApplySearch()
            Dim text = If(_searchText, String.Empty).Trim()
            For Each root In _items
                Matches(root, text)
            Next
        End Sub

        Private Shared Function Matches(item As ISearchableTreeItem, text As String) As Boolean
            Dim own = text.Length = 0 OrElse
                      (item.Header IsNot Nothing AndAlso item.Header.IndexOf(text, StringComparison.CurrentCultureIgnoreCase) >= 0) OrElse
                      item.Key.ToString() = text
            Dim anyChild = False
            For Each child In item.Children
                If Matches(child, If(own AndAlso text.Length > 0, String.Empty, text)) Then anyChild = True
            Next
            item.IsVisible = own OrElse anyChild
            If text.Length > 0 AndAlso anyChild Then item.IsExpanded = True
            Return item.IsVisible
        End Function

        Private Shared Function Depth(item As ISearchableTreeItem) As Integer
            Dim level = 1
            Dim current = item.Parent
            While current IsNot Nothing
                level += 1
                current = current.Parent
            End While
            Return level
        End Function

        ''' <summary>
        ''' Every item of the tree, depth first.
        ''' </summary>
        Public Function AllItems() As IEnumerable(Of ISearchableTreeItem)
            Dim result As New List(Of ISearchableTreeItem)
            Dim stack As New Stack(Of ISearchableTreeItem)(_items.Reverse())
            While stack.Count > 0
                Dim item = stack.Pop()
                result.Add(item)
                For Each child In item.Children.Reverse()
                    stack.Push(child)
                Next
            End While
            Return result
        End Function

        ''' <summary>
        ''' After a load the selection is kept when the selected item is gone (the first root is
        ''' selected then); with AutoSelectFirstChildOfDefaultSelection the first child of the
        ''' first root is.
        ''' </summary>
        Private Sub Items_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If _items.Count = 0 Then
                SelectedItem = Nothing
                Return
            End If
            If _selectedItem IsNot Nothing AndAlso AllItems().Contains(_selectedItem) Then Return
            Dim first = _items(0)
            If TreeSelectionMode = TreeSelectionMode.AutoSelectFirstChildOfDefaultSelection AndAlso first.Children.Count > 0 Then
                first.IsExpanded = True
                SelectedItem = first.Children(0)
            ElseIf first.IsSelectable Then
                SelectedItem = first
            End If
        End Sub
    End Class
End Namespace
