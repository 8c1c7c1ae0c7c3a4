Imports System.ComponentModel
Imports IxbeDor.Classes
Imports IxbeDor.Controls.GridControl.Interfaces
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.ViewFinder.Interfaces

Namespace Controls.TabControl.Interfaces
    ''' <summary>
    ''' Tabs of content; the content of the selected tab is shown through the ViewFinder.
    ''' </summary>
    Public Interface ITabControlViewModel
        Inherits INotifyPropertyChanged
        ReadOnly Property Children As IBindableCollection(Of Classes.TabItem)
        Property SelectedItem As Classes.TabItem
    End Interface
End Namespace

Namespace Controls.TabControl.Classes
    ''' <summary>
    ''' A tab: its header and the view model it shows.
    ''' </summary>
    Public Class TabItem
        Inherits ViewModelBase

        Public Sub New(header As String, content As Object)
            Me.New(header, content, True, True)
        End Sub

        ''' <summary>
        ''' A tab that may start hidden or disabled (its header shown greyed).
        ''' </summary>
        Public Sub New(header As String, content As Object, isVisible As Boolean, isEnabled As Boolean)
            Me.Header = header
            Me.Content = content
            _isVisible = isVisible
            _isEnabled = isEnabled
        End Sub

        Public ReadOnly Property Header As String
        Public ReadOnly Property Content As Object

        Public Property IsVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                SetProperty(_isVisible, value, "IsVisible")
            End Set
        End Property
        Private _isVisible As Boolean

        Public Property IsEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_isEnabled, value, "IsEnabled")
            End Set
        End Property
        Private _isEnabled As Boolean
    End Class

    ''' <summary>
    ''' A tab showing a grid that follows the tree selection; the grid is active (loads) while
    ''' its tab is selected.
    ''' </summary>
    Public Class GridControlTabItem
        Inherits TabItem

        Public Sub New(header As String, content As IVolatileGridControlViewModel)
            MyBase.New(header, content)
        End Sub

        Public ReadOnly Property Grid As IVolatileGridControlViewModel
            Get
                Return DirectCast(Content, IVolatileGridControlViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The tabs beside a tree: every tab's content that follows the selection is told the item
    ''' selected; the first tab added is selected.
    ''' </summary>
    Public Class TabControlViewModel
        Inherits ViewModelBase
        Implements Interfaces.ITabControlViewModel, IUpdateReceiver

        Private ReadOnly _children As New BindableCollection(Of TabItem)
        Private _selectedItem As TabItem
        Private ReadOnly _viewFinder As IViewFinder(Of Type)

        Public Sub New(children As IEnumerable(Of TabItem), viewFinder As IViewFinder(Of Type))
            _viewFinder = If(viewFinder, New Services.ViewFinder.Classes.StandardViewFinderFactory().Create())
            AddHandler _children.CollectionChanged, AddressOf Children_CollectionChanged
            If children IsNot Nothing Then _children.AddRange(children, False)
        End Sub

        Public ReadOnly Property Children As IBindableCollection(Of TabItem) Implements Interfaces.ITabControlViewModel.Children
            Get
                Return _children
            End Get
        End Property

        Public Property SelectedItem As TabItem Implements Interfaces.ITabControlViewModel.SelectedItem
            Get
                Return _selectedItem
            End Get
            Set(value As TabItem)
                Dim previous = _selectedItem
                If SetProperty(_selectedItem, value, "SelectedItem") Then
                    SetActive(previous, False)
                    SetActive(value, True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The views of the tab contents (and of ExtraHeaderContent), by view model type.
        ''' </summary>
        Public ReadOnly Property ViewFinder As IViewFinder(Of Type)
            Get
                Return _viewFinder
            End Get
        End Property

        ''' <summary>
        ''' Content shown beside the tab headers (help, ...).
        ''' </summary>
        Protected Overridable ReadOnly Property ExtraHeaderContent As INotifyPropertyChanged
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property HeaderContent As INotifyPropertyChanged
            Get
                Return ExtraHeaderContent
            End Get
        End Property

        Public Sub Update(target As ISearchableTreeItem) Implements IUpdateReceiver.Update
            For Each page In _children
                Dim receiver = TryCast(page.Content, IUpdateReceiver)
                If receiver IsNot Nothing Then receiver.Update(target)
            Next
        End Sub

        Private Sub Children_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
            If _selectedItem Is Nothing OrElse Not _children.Contains(_selectedItem) Then
                SelectedItem = _children.FirstOrDefault()
            End If
        End Sub

        Private Shared Sub SetActive(item As TabItem, active As Boolean)
            Dim grid = TryCast(item?.Content, IVolatileGridControlViewModel)
            If grid IsNot Nothing Then grid.IsActive = active
        End Sub
    End Class
End Namespace
