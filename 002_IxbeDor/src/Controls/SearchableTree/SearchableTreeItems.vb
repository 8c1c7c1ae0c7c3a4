Imports System.ComponentModel
Imports EvvaLin.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace Controls.SearchableTree.Enums
    ''' <summary>
    ''' How items of a searchable tree can be selected.
    ''' </summary>
    Public Enum TreeSelectionMode
        [Single]
        Multiple
        MultiSelectDefault
        ''' <summary>Items with children can be selected too.</summary>
        SelectableContainers
        ''' <summary>After a load the first child of the default (root) item is selected.</summary>
        AutoSelectFirstChildOfDefaultSelection
        ''' <summary>Another name for Single.</summary>
        SingleSelect = [Single]
    End Enum

    Public Enum TreeDisplayMode
        [Default]
        Flat
    End Enum
End Namespace

Namespace Controls.SearchableTree.Interfaces
    ''' <summary>
    ''' A node of a searchable tree: a keyed, named item with children, placed under the item whose
    ''' Key is its ParentKey. IsVisible is cleared by the tree's search filter.
    ''' </summary>
    Public Interface ISearchableTreeItem
        Inherits IKeyedItem, INamedItem, IListItem, IParent(Of ISearchableTreeItem), INotifyPropertyChanged

        Property ParentKey As Integer
        Property Parent As ISearchableTreeItem
        Property Tag As Object
        Property IsExpanded As Boolean
        Property IsVisible As Boolean
        Property ShowKey As Boolean
        Property CommandParameter As Object
        ReadOnly Property IsEnabled As Boolean
        ReadOnly Property IsEditable As Boolean
        ReadOnly Property IsSelectable As Boolean
        ReadOnly Property Command As IPermissionCommand
        ReadOnly Property DoubleClickCommand As IPermissionCommand
        ''' <summary>
        ''' Gives the item a new header (a rename in the tree).
        ''' </summary>
        Sub Rename(header As String)
    End Interface

    ''' <summary>
    ''' A tree node standing for a managed object of the given kind.
    ''' </summary>
    Public Interface IManagedSearchableTreeItem
        Inherits ISearchableTreeItem
        ReadOnly Property Type As ManagedType
    End Interface

    ''' <summary>
    ''' The view model of a searchable tree as the presenters and selectors see it.
    ''' </summary>
    Public Interface ISearchableTreeViewModel
        Inherits INotifyPropertyChanged
        ReadOnly Property Items As IBindableCollection(Of ISearchableTreeItem)
        Property SelectedItem As ISearchableTreeItem
        ReadOnly Property SelectedItems As IEnumerable(Of ISearchableTreeItem)
        ''' <summary>
        ''' The items ticked in a multiple-selection tree.
        ''' </summary>
        ReadOnly Property CheckedItems As IList(Of ISearchableTreeItem)
        Property IsLoading As Boolean
    End Interface

    ''' <summary>
    ''' Content that follows the selection of a tree (the grids beside it): it is told the item
    ''' selected.
    ''' </summary>
    Public Interface IUpdateReceiver
        Sub Update(target As ISearchableTreeItem)
    End Interface
End Namespace

Namespace Controls.SearchableTree.Classes
    ''' <summary>
    ''' A node of a searchable tree. Children added to it get it as their Parent and its Key as
    ''' their ParentKey.
    ''' </summary>
    Public Class SearchableTreeItem
        Inherits ViewModelBase
        Implements Interfaces.ISearchableTreeItem

        Private _header As String
        Private ReadOnly _key As Integer
        Private _parentKey As Integer
        Private _parent As Interfaces.ISearchableTreeItem
        Private _tag As Object
        Private _isSelected As Boolean
        Private _isExpanded As Boolean
        Private _isVisible As Boolean = True
        Private _showKey As Boolean
        Private _commandParameter As Object
        Private ReadOnly _isEnabled As Boolean
        Private ReadOnly _isEditable As Boolean
        Private ReadOnly _isSelectable As Boolean
        Private ReadOnly _command As IPermissionCommand
        Private ReadOnly _doubleClickCommand As IPermissionCommand
        Private ReadOnly _children As BindableCollection(Of Interfaces.ISearchableTreeItem)

        Public Sub New(header As String, Optional key As Integer = 0, Optional isEnabled As Boolean = True, Optional isEditable As Boolean = False,
                       Optional command As IPermissionCommand = Nothing, Optional doubleClickCommand As IPermissionCommand = Nothing,
                       Optional showKey As Boolean = False, Optional isSelectable As Boolean = True)
            _header = header
            _key = key
            _isEnabled = isEnabled
            _isEditable = isEditable
            _command = command
            _doubleClickCommand = doubleClickCommand
            _showKey = showKey
            _isSelectable = isSelectable
            _children = New BindableCollection(Of Interfaces.ISearchableTreeItem)(AddressOf AdoptChild)
        End Sub

        ''' <summary>
        ''' Every node added under this one, also silently or in a batch, gets it as Parent and its
        ''' Key as ParentKey.
        ''' </summary>
        Private Sub AdoptChild(child As Interfaces.ISearchableTreeItem)
            If child Is Nothing Then Return
            child.Parent = Me
            child.ParentKey = _key
        End Sub

        Public Overridable ReadOnly Property Header As String Implements INamedItem.Header
            Get
                Return _header
            End Get
        End Property

        Public Sub Rename(header As String) Implements Interfaces.ISearchableTreeItem.Rename
            _header = header
            NotifyPropertyChanged("Header")
        End Sub

        Public ReadOnly Property Key As Integer Implements IKeyedItem.Key
            Get
                Return _key
            End Get
        End Property

        Public Property ParentKey As Integer Implements Interfaces.ISearchableTreeItem.ParentKey
            Get
                Return _parentKey
            End Get
            Set(value As Integer)
                SetProperty(_parentKey, value, "ParentKey")
            End Set
        End Property

        Public Property Parent As Interfaces.ISearchableTreeItem Implements Interfaces.ISearchableTreeItem.Parent
            Get
                Return _parent
            End Get
            Set(value As Interfaces.ISearchableTreeItem)
                SetProperty(_parent, value, "Parent")
            End Set
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of Interfaces.ISearchableTreeItem) Implements IParent(Of Interfaces.ISearchableTreeItem).Children
            Get
                Return _children
            End Get
        End Property

        Public Overridable Property Tag As Object Implements Interfaces.ISearchableTreeItem.Tag
            Get
                Return _tag
            End Get
            Set(value As Object)
                SetProperty(_tag, value, "Tag")
            End Set
        End Property

        Public Property IsSelected As Boolean Implements IListItem.IsSelected
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                If value AndAlso Not IsSelectable Then Return
                SetProperty(_isSelected, value, "IsSelected")
            End Set
        End Property

        Public Property IsExpanded As Boolean Implements Interfaces.ISearchableTreeItem.IsExpanded
            Get
                Return _isExpanded
            End Get
            Set(value As Boolean)
                SetProperty(_isExpanded, value, "IsExpanded")
            End Set
        End Property

        Public Property IsVisible As Boolean Implements Interfaces.ISearchableTreeItem.IsVisible
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isVisible, value, "IsVisible")
            End Set
        End Property

        Public Overridable Property ShowKey As Boolean Implements Interfaces.ISearchableTreeItem.ShowKey
            Get
                Return _showKey
            End Get
            Set(value As Boolean)
                SetProperty(_showKey, value, "ShowKey")
            End Set
        End Property

        ''' <summary>
        ''' What the item's commands get; the item itself unless set.
        ''' </summary>
        Public Property CommandParameter As Object Implements Interfaces.ISearchableTreeItem.CommandParameter
            Get
                Return If(_commandParameter, Me)
            End Get
            Set(value As Object)
                SetProperty(_commandParameter, value, "CommandParameter")
            End Set
        End Property

        Public ReadOnly Property IsEnabled As Boolean Implements Interfaces.ISearchableTreeItem.IsEnabled
            Get
                Return _isEnabled
            End Get
        End Property

        Public ReadOnly Property IsEditable As Boolean Implements Interfaces.ISearchableTreeItem.IsEditable
            Get
                Return _isEditable
            End Get
        End Property

        Public ReadOnly Property IsSelectable As Boolean Implements Interfaces.ISearchableTreeItem.IsSelectable
            Get
                Return _isSelectable AndAlso _isEnabled
            End Get
        End Property

        Public ReadOnly Property Command As IPermissionCommand Implements Interfaces.ISearchableTreeItem.Command
            Get
                Return _command
            End Get
        End Property

        Public ReadOnly Property DoubleClickCommand As IPermissionCommand Implements Interfaces.ISearchableTreeItem.DoubleClickCommand
            Get
                Return _doubleClickCommand
            End Get
        End Property

        ''' <summary>
        ''' The header as the tree shows it: with the key in brackets when ShowKey.
        ''' </summary>
        Public ReadOnly Property DisplayText As String
            Get
                Return If(ShowKey, String.Format("{0} [{1}]", Header, Key), Header)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>
    ''' A tree node for a managed object (client, location, group, search ...). It shows the icon
    ''' its kind has, or the one a subclass picks through IconProviderGuid and IconValue.
    ''' </summary>
    Public Class ManagedTreeItem
        Inherits SearchableTreeItem
        Implements Interfaces.IManagedSearchableTreeItem

        ''' <summary>
        ''' The icon provider of the browser trees' own icons.
        ''' </summary>
        Public Shared ReadOnly TreeIconGuid As Guid = New Guid("6C1F3A52-5E0B-4C64-9B7E-2D8F0A9C4E11")

        Private ReadOnly _type As ManagedType

        Public Sub New(header As String, key As Integer, type As ManagedType, Optional isEnabled As Boolean = True, Optional isEditable As Boolean = False,
                       Optional command As IPermissionCommand = Nothing, Optional doubleClickCommand As IPermissionCommand = Nothing,
                       Optional showKey As Boolean = False, Optional isSelectable As Boolean = True)
            MyBase.New(header, key, isEnabled, isEditable, command, doubleClickCommand, showKey, isSelectable)
            _type = type
        End Sub

        Public ReadOnly Property Type As ManagedType Implements Interfaces.IManagedSearchableTreeItem.Type
            Get
                Return _type
            End Get
        End Property

        Protected Overridable ReadOnly Property HasIcon As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overridable ReadOnly Property IconProviderGuid As Guid
            Get
                Return TreeIconGuid
            End Get
        End Property

        Protected Overridable ReadOnly Property IconValue As Integer
            Get
                Return CInt(_type)
            End Get
        End Property

        ''' <summary>
        ''' The icon the tree draws for the item, or Nothing when it has none.
        ''' </summary>
        Public ReadOnly Property Icon As IconItem
            Get
                If Not HasIcon Then Return Nothing
                Return New IconItem(IconProviderGuid, IconValue)
            End Get
        End Property
    End Class
End Namespace
