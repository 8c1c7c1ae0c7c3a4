' Stand-in for DevExpress.XtraGrid.GridControl (DevExpress WinForms grid): a UserControl that
' shows its MainView (on a DataGridView) bound to its DataSource (a list, DataTable, BindingSource
' or IListSource), and, for master-detail grids, the opened master row's child lists in tabs below,
' one per level node, each shown by the node's LevelTemplate view.
' Written from the callers in MireVia; only what they use.

Imports System.Collections.ObjectModel
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
    End Class

    Public Class GridLevelNodeCollection
        Inherits Collection(Of GridLevelNode)

        Public Sub AddRange(nodes() As GridLevelNode)
            For Each n In nodes
                Add(n)
            Next
        End Sub
    End Class

    Public Class GridLevelTree
        Public ReadOnly Property Nodes As New GridLevelNodeCollection()
    End Class

    Public Class ViewRepositoryCollection
        Inherits Collection(Of BaseView)

        Public Sub AddRange(views() As BaseView)
            For Each v In views
                Add(v)
            Next
        End Sub
    End Class

    <DefaultBindingProperty("DataSource")>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        ''' <summary>The handle of "no row".</summary>
        Friend Const InvalidRowHandle As Integer = Integer.MinValue + 1

        Private _dataSource As Object
        Private _mainView As BaseView
        Private ReadOnly _split As SplitContainer
        Private ReadOnly _detailTabs As TabControl
        Private ReadOnly _lookAndFeel As New UserLookAndFeel()
        Private _initializing As Boolean

        Public Sub New()
            _split = New SplitContainer() With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .Panel2Collapsed = True}
            _detailTabs = New TabControl() With {.Dock = DockStyle.Fill}
            _split.Panel2.Controls.Add(_detailTabs)
            Controls.Add(_split)
            Size = New Size(400, 200)
            AddHandler DataBindings.CollectionChanged, AddressOf DataBindings_CollectionChanged
        End Sub

        ''' <summary>
        ''' A binding of DataSource to a property of an object that raises PropertyChanged reads the
        ''' property again when it changes (Mono's Binding does not listen to PropertyChanged).
        ''' </summary>
        Private Sub DataBindings_CollectionChanged(sender As Object, e As CollectionChangeEventArgs)
            Dim b = TryCast(e.Element, Binding)
            If e.Action <> CollectionChangeAction.Add OrElse b Is Nothing OrElse b.PropertyName <> "DataSource" Then Return
            Dim source = TryCast(b.DataSource, INotifyPropertyChanged)
            If source Is Nothing Then Return
            AddHandler source.PropertyChanged,
                Sub(s, pe)
                    If Not String.IsNullOrEmpty(pe.PropertyName) AndAlso pe.PropertyName <> b.BindingMemberInfo.BindingField Then Return
                    If IsDisposed OrElse b.Control IsNot Me Then Return
                    If InvokeRequired Then
                        BeginInvoke(New MethodInvoker(AddressOf b.ReadValue))
                    Else
                        b.ReadValue()
                    End If
                End Sub
        End Sub

        Public ReadOnly Property LevelTree As New GridLevelTree()
        Public ReadOnly Property ViewCollection As New ViewRepositoryCollection()
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Event DataSourceChanged As EventHandler

        ''' <summary>The rows the main view shows.</summary>
        <Bindable(True), AttributeProvider(GetType(IListSource)), DefaultValue(CType(Nothing, String))>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                If Not _initializing AndAlso _mainView IsNot Nothing Then _mainView.SetDataSource(value)
                RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The view shown at the top level.</summary>
        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                If _mainView Is value Then Return
                _split.Panel1.Controls.Clear()
                _mainView = value
                If value IsNot Nothing Then
                    value.GridControl = Me
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    _split.Panel1.Controls.Add(value.Display)
                    If Not _initializing Then value.SetDataSource(_dataSource)
                End If
            End Set
        End Property

        ''' <summary>Reads the data source again.</summary>
        Public Sub RefreshDataSource()
            If _mainView IsNot Nothing Then _mainView.SetDataSource(_dataSource)
        End Sub

        ''' <summary>Shows the child lists of the opened master row (Nothing closes them).</summary>
        Friend Sub ShowDetails(details As List(Of KeyValuePair(Of GridLevelNode, Object)))
            _detailTabs.TabPages.Clear()
            If details Is Nothing OrElse details.Count = 0 Then
                _split.Panel2Collapsed = True
                Return
            End If
            For Each d In details
                Dim view = d.Key.LevelTemplate
                If view Is Nothing Then Continue For
                view.GridControl = Me
                Dim page As New TabPage(d.Key.RelationName)
                page.Controls.Add(view.Display)
                _detailTabs.TabPages.Add(page)
                view.SetDataSource(d.Value)
            Next
            _split.Panel2Collapsed = _detailTabs.TabPages.Count = 0
            If Not _split.Panel2Collapsed Then _split.SplitterDistance = Math.Max(40, _split.Height \ 2)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            If _mainView Is Nothing Then MainView = New Views.Grid.GridView(Me)
            _mainView.SetDataSource(_dataSource)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If _mainView Is Nothing Then
                MainView = New Views.Grid.GridView(Me)
            End If
        End Sub
    End Class

End Namespace
