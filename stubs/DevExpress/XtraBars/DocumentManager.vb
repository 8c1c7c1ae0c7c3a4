' Stand-in for DevExpress.XtraBars.Docking2010 (DevExpress WinForms document manager): with a
' TabbedView it shows the MDI children of its MdiParent as tabs on a strip above them; choosing a
' tab activates (and maximizes) that child, closing a child removes its tab.
' Written from the callers in MireVia; only what they use.

Imports System.Collections.ObjectModel

Namespace DevExpress.XtraBars.Docking2010.Views

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Manager As DocumentManager

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views.Tabbed

    Public Class TabbedView
        Inherits BaseView

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010

    Public Class ViewCollection
        Inherits Collection(Of Views.BaseView)

        Public Sub AddRange(views() As Views.BaseView)
            For Each v In views
                Add(v)
            Next
        End Sub
    End Class

    Public Class DocumentManager
        Inherits Component
        Implements ISupportInitialize

        Private _mdiParent As Form
        Private _view As Views.BaseView
        Private _strip As TabControl
        Private _syncing As Boolean

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property ViewCollection As New ViewCollection()

        Public Property View As Views.BaseView
            Get
                Return _view
            End Get
            Set(value As Views.BaseView)
                _view = value
                If value IsNot Nothing Then value.Manager = Me
                Attach()
            End Set
        End Property

        ''' <summary>The MDI container whose children become documents.</summary>
        Public Property MdiParent As Form
            Get
                Return _mdiParent
            End Get
            Set(value As Form)
                If _mdiParent IsNot Nothing Then RemoveHandler _mdiParent.MdiChildActivate, AddressOf Parent_MdiChildActivate
                _mdiParent = value
                If value IsNot Nothing Then AddHandler value.MdiChildActivate, AddressOf Parent_MdiChildActivate
                Attach()
            End Set
        End Property

        Private Function Tabbed() As Boolean
            Return TypeOf _view Is Views.Tabbed.TabbedView
        End Function

        Private Sub Attach()
            If _mdiParent Is Nothing OrElse Not Tabbed() OrElse _strip IsNot Nothing Then Return
            _strip = New TabControl() With {.Dock = DockStyle.Top, .Height = 24, .Visible = False}
            AddHandler _strip.SelectedIndexChanged, AddressOf Strip_SelectedIndexChanged
            _mdiParent.Controls.Add(_strip)
        End Sub

        ''' <summary>Keeps one tab per MDI child and selects the active one.</summary>
        Private Sub Parent_MdiChildActivate(sender As Object, e As EventArgs)
            If _strip Is Nothing OrElse _syncing Then Return
            _syncing = True
            Try
                Dim children = _mdiParent.MdiChildren.Where(Function(c) Not c.IsDisposed AndAlso c.Visible).ToList()
                For i = _strip.TabPages.Count - 1 To 0 Step -1
                    If Not children.Contains(TryCast(_strip.TabPages(i).Tag, Form)) Then _strip.TabPages.RemoveAt(i)
                Next
                For Each child In children
                    Dim page = _strip.TabPages.Cast(Of TabPage)().FirstOrDefault(Function(p) p.Tag Is child)
                    If page Is Nothing Then
                        page = New TabPage(child.Text) With {.Tag = child}
                        _strip.TabPages.Add(page)
                        AddHandler child.TextChanged, Sub(s, a) page.Text = child.Text
                        AddHandler child.FormClosed, Sub(s, a) Parent_MdiChildActivate(Nothing, EventArgs.Empty)
                    End If
                    If child Is _mdiParent.ActiveMdiChild Then
                        _strip.SelectedTab = page
                        If child.WindowState <> FormWindowState.Maximized Then child.WindowState = FormWindowState.Maximized
                    End If
                Next
                _strip.Visible = _strip.TabPages.Count > 0
            Finally
                _syncing = False
            End Try
        End Sub

        Private Sub Strip_SelectedIndexChanged(sender As Object, e As EventArgs)
            If _syncing OrElse _strip.SelectedTab Is Nothing Then Return
            Dim child = TryCast(_strip.SelectedTab.Tag, Form)
            If child IsNot Nothing AndAlso Not child.IsDisposed Then child.Activate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Attach()
        End Sub
    End Class

End Namespace
