Imports System.ComponentModel
Imports System.Windows.Input
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace Controls.CategoryExplorer.Interfaces
    ''' <summary>
    ''' Something of the category explorer (the side navigation), known by its Guid.
    ''' </summary>
    Public Interface ICategoryExplorerObject
        Inherits INamedItem, INotifyPropertyChanged
        ReadOnly Property Guid As Guid
        Property AdditionalData As Object
    End Interface

    ''' <summary>
    ''' An entry of the explorer: it runs its command when clicked, has a context menu and
    ''' nested entries, and can be a favourite.
    ''' </summary>
    Public Interface ICategoryItem
        Inherits ICategoryExplorerObject
        ReadOnly Property Command As ICommand
        ReadOnly Property ToolTip As String
        ReadOnly Property Children As IBindableCollection(Of ICategoryItem)
        ReadOnly Property MenuItems As IBindableCollection(Of IContextMenuItem)
        Property IsFavorite As Boolean
        ''' <summary>
        ''' A copy with the same header, key, command, data, menu entries and children (copied
        ''' too), for showing the entry a second time (under Favorites).
        ''' </summary>
        Function Clone() As ICategoryItem
    End Interface

    ''' <summary>
    ''' A top-level category of the explorer, with its icon; its command presents its content.
    ''' </summary>
    Public Interface ICategory
        Inherits ICategoryExplorerObject
        ReadOnly Property Command As ICommand
        ReadOnly Property Children As IBindableCollection(Of ICategoryExplorerObject)
        ReadOnly Property IconProviderGuid As Guid
        ReadOnly Property IconValue As Integer
        Property IsExpanded As Boolean
    End Interface
End Namespace

Namespace Controls.CategoryExplorer.Classes
    Public Class CategoryItem
        Inherits ViewModelBase
        Implements Interfaces.ICategoryItem

        Private _isFavorite As Boolean
        Private _additionalData As Object
        Private ReadOnly _children As New BindableCollection(Of Interfaces.ICategoryItem)
        Private ReadOnly _menuItems As New BindableCollection(Of IContextMenuItem)

        Public Sub New(header As String, guid As Guid, Optional command As ICommand = Nothing, Optional toolTip As String = Nothing)
            Me.Header = header
            Me.Guid = guid
            Me.Command = command
            Me.ToolTip = toolTip
        End Sub

        Public ReadOnly Property Header As String Implements INamedItem.Header
        Public ReadOnly Property Guid As Guid Implements Interfaces.ICategoryExplorerObject.Guid
        Public ReadOnly Property Command As ICommand Implements Interfaces.ICategoryItem.Command
        Public ReadOnly Property ToolTip As String Implements Interfaces.ICategoryItem.ToolTip

        Public Property AdditionalData As Object Implements Interfaces.ICategoryExplorerObject.AdditionalData
            Get
                Return _additionalData
            End Get
            Set(value As Object)
                SetProperty(_additionalData, value, "AdditionalData")
            End Set
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of Interfaces.ICategoryItem) Implements Interfaces.ICategoryItem.Children
            Get
                Return _children
            End Get
        End Property

        Public ReadOnly Property MenuItems As IBindableCollection(Of IContextMenuItem) Implements Interfaces.ICategoryItem.MenuItems
            Get
                Return _menuItems
            End Get
        End Property

        Public Property IsFavorite As Boolean Implements Interfaces.ICategoryItem.IsFavorite
            Get
                Return _isFavorite
            End Get
            Set(value As Boolean)
                SetProperty(_isFavorite, value, "IsFavorite")
            End Set
        End Property

        Public Function Clone() As Interfaces.ICategoryItem Implements Interfaces.ICategoryItem.Clone
            Dim copy As New CategoryItem(Header, Guid, Command, ToolTip) With {.AdditionalData = AdditionalData, .IsFavorite = IsFavorite}
            copy.MenuItems.AddRange(_menuItems, True)
            copy.Children.AddRange(_children.Select(Function(c) c.Clone()), True)
            Return copy
        End Function

        Public Overrides Function ToString() As String
            Return Header
        End Function
    End Class

    Public Class Category
        Inherits ViewModelBase
        Implements Interfaces.ICategory

        Private _additionalData As Object
        Private _isExpanded As Boolean
        Private ReadOnly _children As New BindableCollection(Of Interfaces.ICategoryExplorerObject)

        Public Sub New(header As String, guid As Guid, command As ICommand, iconProviderGuid As Guid, iconValue As Integer,
                       Optional children As IEnumerable(Of Interfaces.ICategoryItem) = Nothing, Optional isExpanded As Boolean = False)
            Me.Header = header
            Me.Guid = guid
            Me.Command = command
            Me.IconProviderGuid = iconProviderGuid
            Me.IconValue = iconValue
            _isExpanded = isExpanded
            If children IsNot Nothing Then _children.AddRange(children, True)
        End Sub

        Public ReadOnly Property Header As String Implements INamedItem.Header
        Public ReadOnly Property Guid As Guid Implements Interfaces.ICategoryExplorerObject.Guid
        Public ReadOnly Property Command As ICommand Implements Interfaces.ICategory.Command
        Public ReadOnly Property IconProviderGuid As Guid Implements Interfaces.ICategory.IconProviderGuid
        Public ReadOnly Property IconValue As Integer Implements Interfaces.ICategory.IconValue

        Public Property AdditionalData As Object Implements Interfaces.ICategoryExplorerObject.AdditionalData
            Get
                Return _additionalData
            End Get
            Set(value As Object)
                SetProperty(_additionalData, value, "AdditionalData")
            End Set
        End Property

        Public Property IsExpanded As Boolean Implements Interfaces.ICategory.IsExpanded
            Get
                Return _isExpanded
            End Get
            Set(value As Boolean)
                SetProperty(_isExpanded, value, "IsExpanded")
            End Set
        End Property

        Public ReadOnly Property Children As IBindableCollection(Of Interfaces.ICategoryExplorerObject) Implements Interfaces.ICategory.Children
            Get
                Return _children
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An entry of an explorer item's context menu; the item is its parameter.
    ''' </summary>
    Public Class CategoryExplorerMenuItem
        Inherits ContextMenuItem

        Public Sub New(command As ICommand, header As String, item As Interfaces.ICategoryExplorerObject)
            MyBase.New(header, command, item)
        End Sub
    End Class
End Namespace
