' Stand-in for DevExpress.XtraNavBar (DevExpress WinForms navigation bar): a control that draws its
' groups as headers, one below the other, with the item links of each expanded group under its
' header (explorer-bar style). A click on a header opens or closes the group (GroupExpanded on
' opening), a click on a link raises LinkClicked; the header or link under the mouse is the
' hot-tracked one; links can be dragged to another place (NavDragOver / NavDragDrop).
' Paint styles and skins are kept as settings only. Written from the callers in MireVia.

Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar.ViewInfo

Namespace DevExpress.XtraNavBar

    Public Enum NavBarGroupStyle
        [Default]
        LargeIconsText
        SmallIconsText
        LargeIconsList
        SmallIconsList
        ControlContainer
    End Enum

    Public Enum SkinExplorerBarViewScrollStyle
        [Default]
        ScrollBar
        Buttons
    End Enum

    Public Enum NavBarViewKind
        [Default]
        ExplorerBar
        SideBar
        NavigationPane
    End Enum

    ''' <summary>What groups and items share: caption, name, image, tag.</summary>
    Public MustInherit Class NavElement
        Inherits Component

        Private _caption As String = ""
        Private _smallImage As Image
        Private _visible As Boolean = True

        Friend Property NavBar As NavBarControl

        Protected Sub Changed()
            If NavBar IsNot Nothing Then NavBar.UpdateLayout()
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "") : Changed()
            End Set
        End Property

        Public Property Name As String = ""
        Public Property Tag As Object

        Public Property SmallImage As Image
            Get
                Return _smallImage
            End Get
            Set(value As Image)
                _smallImage = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Changed()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Public Class NavBarItem
        Inherits NavElement

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
    End Class

    ''' <summary>An item's place in a group.</summary>
    Public Class NavBarItemLink
        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As NavBarItem
        Public Property Group As NavBarGroup

        Public ReadOnly Property ItemName As String
            Get
                Return Item.Name
            End Get
        End Property

    End Class

    Public Class NavLinkCollection
        Inherits Collection(Of NavBarItemLink)

        Private ReadOnly _group As NavBarGroup

        Friend Sub New(group As NavBarGroup)
            _group = group
        End Sub

        ''' <summary>Adds a link to the item (the item joins the bar's Items).</summary>
        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim link As New NavBarItemLink(item)
            MyBase.Add(link)
            Return link
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItemLink)
            item.Group = _group
            MyBase.InsertItem(index, item)
            If _group.NavBar IsNot Nothing Then
                _group.NavBar.Items.AddIfMissing(item.Item)
                _group.NavBar.UpdateLayout()
            End If
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If _group.NavBar IsNot Nothing Then _group.NavBar.UpdateLayout()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If _group.NavBar IsNot Nothing Then _group.NavBar.UpdateLayout()
        End Sub
    End Class

    Public Class NavBarGroup
        Inherits NavElement

        Private _expanded As Boolean
        Private _groupStyle As NavBarGroupStyle

        Public Sub New()
            ItemLinks = New NavLinkCollection(Me)
        End Sub

        Public Sub New(caption As String)
            Me.New()
            Me.Caption = caption
        End Sub

        Public ReadOnly Property ItemLinks As NavLinkCollection

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If _expanded = value Then Return
                _expanded = value
                Changed()
            End Set
        End Property

        Public Property GroupStyle As NavBarGroupStyle
            Get
                Return _groupStyle
            End Get
            Set(value As NavBarGroupStyle)
                _groupStyle = value : Changed()
            End Set
        End Property
    End Class

    Public Class NavGroupCollection
        Inherits Collection(Of NavBarGroup)

        Private ReadOnly _owner As NavBarControl

        Friend Sub New(owner As NavBarControl)
            _owner = owner
        End Sub

        ''' <summary>The group with this name (Nothing when there is none).</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As NavBarGroup
            Get
                Return Items.FirstOrDefault(Function(g) g.Name = name)
            End Get
        End Property

        ''' <summary>Moves the group at one place to another.</summary>
        Public Sub Move(fromIndex As Integer, toIndex As Integer)
            Dim g = Items(fromIndex)
            Items.RemoveAt(fromIndex)
            Items.Insert(toIndex, g)
            _owner.UpdateLayout()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As NavBarGroup)
            item.NavBar = _owner
            MyBase.InsertItem(index, item)
            For Each link In item.ItemLinks
                _owner.Items.AddIfMissing(link.Item)
            Next
            _owner.UpdateLayout()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim g = Items(index)
            MyBase.RemoveItem(index)
            If _owner.ActiveGroup Is g Then _owner.ActiveGroup = Nothing
            g.NavBar = Nothing
            _owner.UpdateLayout()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g In Items
                g.NavBar = Nothing
            Next
            MyBase.ClearItems()
            _owner.ActiveGroup = Nothing
            _owner.UpdateLayout()
        End Sub
    End Class

    Public Class NavItemCollection
        Inherits Collection(Of NavBarItem)

        Private ReadOnly _owner As NavBarControl

        Friend Sub New(owner As NavBarControl)
            _owner = owner
        End Sub

        Friend Sub AddIfMissing(item As NavBarItem)
            If Not Contains(item) Then Add(item)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItem)
            item.NavBar = _owner
            MyBase.InsertItem(index, item)
        End Sub

        ''' <summary>Removing an item removes its links from every group.</summary>
        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Items(index)
            MyBase.RemoveItem(index)
            For Each g In _owner.Groups
                For i = g.ItemLinks.Count - 1 To 0 Step -1
                    If g.ItemLinks(i).Item Is item Then g.ItemLinks.RemoveAt(i)
                Next
            Next
            item.NavBar = Nothing
            _owner.UpdateLayout()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g In _owner.Groups
                g.ItemLinks.Clear()
            Next
            MyBase.ClearItems()
            _owner.UpdateLayout()
        End Sub
    End Class

    Public Class NavBarGroupEventArgs
        Inherits EventArgs

        Public Sub New(group As NavBarGroup)
            Me.Group = group
        End Sub

        Public ReadOnly Property Group As NavBarGroup
    End Class

    Public Delegate Sub NavBarGroupEventHandler(sender As Object, e As NavBarGroupEventArgs)

    Public Class NavBarLinkEventArgs
        Inherits EventArgs

        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub

        Public ReadOnly Property Link As NavBarItemLink
    End Class

    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    Public Class NavBarAppearances
        Public ReadOnly Property Background As New AppearanceObject()
        Public ReadOnly Property ItemActive As New AppearanceObject()
        Public ReadOnly Property ItemHotTracked As New AppearanceObject()
    End Class

    Public Class OptionsNavPane
        Public Property ExpandedWidth As Integer = 180
        Public Property ShowExpandButton As Boolean = True
    End Class

    ''' <summary>The navigation bar.</summary>
    <DefaultEvent("LinkClicked")>
    Public Class NavBarControl
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 26
        Private Const SmallItemHeight As Integer = 22
        Private Const LargeItemHeight As Integer = 26

        Private ReadOnly _groups As NavGroupCollection
        Private ReadOnly _items As NavItemCollection
        Private ReadOnly _lookAndFeel As New UserLookAndFeel()
        Private ReadOnly _hits As New List(Of Tuple(Of Rectangle, Object))
        Private _activeGroup As NavBarGroup
        Private _hotGroup As NavBarGroup
        Private _hotLink As NavBarItemLink
        Private _selectedLink As NavBarItemLink
        Private _dragStart As Point
        Private _dragLink As NavBarItemLink
        Private _updating As Integer

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            _groups = New NavGroupCollection(Me)
            _items = New NavItemCollection(Me)
            AutoScroll = True
            AllowDrop = True
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Groups As NavGroupCollection
            Get
                Return _groups
            End Get
        End Property

        Public ReadOnly Property Items As NavItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Appearance As New NavBarAppearances()
        Public ReadOnly Property OptionsNavPane As New OptionsNavPane()

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Property AllowSelectedLink As Boolean
        Public Property StoreDefaultPaintStyleName As Boolean
        Public Property SkinExplorerBarViewScrollStyle As SkinExplorerBarViewScrollStyle
        Public Property PaintStyleKind As NavBarViewKind = NavBarViewKind.Default
        Public Property PaintStyleName As String = ""

        ''' <summary>The names of the paint styles that PaintStyleName may take.</summary>
        Public ReadOnly Property AvailableNavBarViews As List(Of String)
            Get
                Return [Enum].GetNames(GetType(NavBarViewKind)).ToList()
            End Get
        End Property

        Public Property ActiveGroup As NavBarGroup
            Get
                Return _activeGroup
            End Get
            Set(value As NavBarGroup)
                _activeGroup = value
                If value IsNot Nothing AndAlso Not value.Expanded Then value.Expanded = True
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property HotTrackedGroup As NavBarGroup
            Get
                Return _hotGroup
            End Get
        End Property

        Public ReadOnly Property HotTrackedLink As NavBarItemLink
            Get
                Return _hotLink
            End Get
        End Property

        Public Event LinkClicked As NavBarLinkEventHandler
        Public Event GroupExpanded As NavBarGroupEventHandler
        Public Event NavDragOver As NavBarDragDropEventHandler
        Public Event NavDragDrop As NavBarDragDropEventHandler

        Private Sub BeginUpdate()
            _updating += 1
        End Sub

        Private Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            UpdateLayout()
        End Sub

        Friend Sub UpdateLayout()
            If _updating > 0 Then Return
            Dim h = 0
            For Each g In _groups
                If Not g.Visible Then Continue For
                h += HeaderHeight
                If g.Expanded Then h += g.ItemLinks.Where(Function(l) l.Item.Visible).Count() * ItemHeight(g) + 6
            Next
            AutoScrollMinSize = New Size(0, h)
            Invalidate()
        End Sub

        Private Shared Function ItemHeight(g As NavBarGroup) As Integer
            Return If(g.GroupStyle = NavBarGroupStyle.LargeIconsText OrElse g.GroupStyle = NavBarGroupStyle.LargeIconsList, LargeItemHeight, SmallItemHeight)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim gr = e.Graphics
            Dim bg = Appearance.Background
            Dim client = ClientRectangle
            If bg.Options.UseBackColor AndAlso Not bg.BackColor.IsEmpty AndAlso client.Width > 0 AndAlso client.Height > 0 Then
                Using b As New LinearGradientBrush(client, bg.BackColor, If(bg.BackColor2.IsEmpty, bg.BackColor, bg.BackColor2), bg.GradientMode)
                    gr.FillRectangle(b, client)
                End Using
            Else
                gr.Clear(BackColor)
            End If
            _hits.Clear()
            Dim y = AutoScrollPosition.Y
            Dim w = client.Width
            For Each g In _groups
                If Not g.Visible Then Continue For
                Dim header As New Rectangle(0, y, w, HeaderHeight)
                Using b As New LinearGradientBrush(header, SystemColors.ControlLightLight, If(g Is _hotGroup AndAlso _hotLink Is Nothing, SystemColors.ControlDark, SystemColors.ControlLight), LinearGradientMode.Vertical)
                    gr.FillRectangle(b, header)
                End Using
                gr.DrawRectangle(SystemPens.ControlDark, header.X, header.Y, header.Width - 1, header.Height - 1)
                Dim tx = 6
                If g.SmallImage IsNot Nothing Then
                    gr.DrawImage(g.SmallImage, New Rectangle(4, y + (HeaderHeight - 16) \ 2, 16, 16))
                    tx = 24
                End If
                Using bold As New Font(Font, FontStyle.Bold)
                    TextRenderer.DrawText(gr, g.Caption, bold, New Rectangle(tx, y, w - tx - 18, HeaderHeight), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                End Using
                TextRenderer.DrawText(gr, If(g.Expanded, "-", "+"), Font, New Rectangle(w - 18, y, 14, HeaderHeight), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                _hits.Add(Tuple.Create(New Rectangle(header.X, header.Y - AutoScrollPosition.Y, header.Width, header.Height), CObj(g)))
                y += HeaderHeight
                If g.Expanded Then
                    y += 3
                    Dim ih = ItemHeight(g)
                    For Each link In g.ItemLinks
                        If Not link.Item.Visible Then Continue For
                        Dim r As New Rectangle(2, y, w - 4, ih)
                        Dim look As AppearanceObject = Nothing
                        If link Is _hotLink Then look = Appearance.ItemHotTracked
                        If AllowSelectedLink AndAlso link Is _selectedLink Then look = Appearance.ItemActive
                        If look IsNot Nothing Then
                            If look.Options.UseBackColor AndAlso Not look.BackColor.IsEmpty Then
                                Using b As New LinearGradientBrush(r, look.BackColor, If(look.BackColor2.IsEmpty, look.BackColor, look.BackColor2), LinearGradientMode.Vertical)
                                    gr.FillRectangle(b, r)
                                End Using
                            Else
                                gr.FillRectangle(SystemBrushes.Highlight, r)
                            End If
                        End If
                        Dim ix = 10
                        If link.Item.SmallImage IsNot Nothing Then
                            gr.DrawImage(link.Item.SmallImage, New Rectangle(8, y + (ih - 16) \ 2, 16, 16))
                            ix = 28
                        End If
                        Dim color = SystemColors.HotTrack
                        Dim f = If(link Is _hotLink, New Font(Font, FontStyle.Underline), Font)
                        TextRenderer.DrawText(gr, link.Item.Caption, f, New Rectangle(ix, y, w - ix - 4, ih), color, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                        If f IsNot Font Then f.Dispose()
                        _hits.Add(Tuple.Create(New Rectangle(r.X, r.Y - AutoScrollPosition.Y, r.Width, r.Height), CObj(link)))
                        y += ih
                    Next
                    y += 3
                End If
            Next
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>The group header or item link at a point of the control (Nothing for none).</summary>
        Private Function CalcHitInfo(pt As Point) As Object
            Dim p As New Point(pt.X, pt.Y - AutoScrollPosition.Y)
            For Each h In _hits
                If h.Item1.Contains(p) Then Return h.Item2
            Next
            Return Nothing
        End Function

        Private Sub SetHot(hit As Object)
            Dim link = TryCast(hit, NavBarItemLink)
            Dim group = If(link IsNot Nothing, link.Group, TryCast(hit, NavBarGroup))
            If link Is _hotLink AndAlso group Is _hotGroup Then Return
            _hotLink = link
            _hotGroup = group
            Cursor = If(link IsNot Nothing OrElse group IsNot Nothing, Cursors.Hand, Cursors.Default)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _dragLink IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso (Math.Abs(e.X - _dragStart.X) > SystemInformation.DragSize.Width OrElse Math.Abs(e.Y - _dragStart.Y) > SystemInformation.DragSize.Height) Then
                Dim link = _dragLink
                _dragLink = Nothing
                DoDragDrop(link, DragDropEffects.Move Or DragDropEffects.Copy)
                Return
            End If
            SetHot(CalcHitInfo(e.Location))
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If ContextMenuStrip Is Nothing OrElse Not ContextMenuStrip.Visible Then SetHot(Nothing)
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            SetHot(CalcHitInfo(e.Location))
            If e.Button = MouseButtons.Left Then
                _dragStart = e.Location
                _dragLink = _hotLink
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragLink = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim hit = CalcHitInfo(e.Location)
            If TypeOf hit Is NavBarItemLink Then
                Dim link = DirectCast(hit, NavBarItemLink)
                If AllowSelectedLink Then
                    _selectedLink = link
                    Invalidate()
                End If
                RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(link))
            ElseIf TypeOf hit Is NavBarGroup Then
                Dim g = DirectCast(hit, NavBarGroup)
                g.Expanded = Not g.Expanded
                If g.Expanded Then
                    _activeGroup = g
                    RaiseEvent GroupExpanded(Me, New NavBarGroupEventArgs(g))
                End If
            End If
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            If Not e.Data.GetDataPresent(GetType(NavBarItemLink)) Then Return
            Dim args As New NavBarDragDropEventArgs(e)
            args.Effect = DragDropEffects.Move
            RaiseEvent NavDragOver(Me, args)
            e.Effect = args.Effect
        End Sub

        ''' <summary>A dropped link moves before the link it is dropped on, or to the end of a group.</summary>
        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim link = TryCast(e.Data.GetData(GetType(NavBarItemLink)), NavBarItemLink)
            If link Is Nothing Then Return
            Dim pt = PointToClient(New Point(e.X, e.Y))
            Dim target = CalcHitInfo(pt)
            Dim args As New NavBarDragDropEventArgs(e)
            args.Effect = e.Effect
            Dim targetGroup As NavBarGroup = Nothing
            Dim index = -1
            If TypeOf target Is NavBarItemLink Then
                targetGroup = DirectCast(target, NavBarItemLink).Group
                index = targetGroup.ItemLinks.IndexOf(DirectCast(target, NavBarItemLink))
            ElseIf TypeOf target Is NavBarGroup Then
                targetGroup = DirectCast(target, NavBarGroup)
            End If
            If targetGroup Is Nothing OrElse target Is link Then Return
            If args.Effect = DragDropEffects.Move AndAlso link.Group IsNot Nothing Then
                Dim oldIndex = link.Group.ItemLinks.IndexOf(link)
                If link.Group Is targetGroup AndAlso oldIndex < index Then index -= 1
                link.Group.ItemLinks.Remove(link)
            End If
            Dim newLink As New NavBarItemLink(link.Item)
            If index < 0 OrElse index > targetGroup.ItemLinks.Count Then
                targetGroup.ItemLinks.Add(newLink)
            Else
                targetGroup.ItemLinks.Insert(index, newLink)
            End If
            RaiseEvent NavDragDrop(Me, args)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(165, 300)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraNavBar.ViewInfo

    ''' <summary>A drag over or drop on the bar.</summary>
    Public Class NavBarDragDropEventArgs
        Inherits DragEventArgs

        Public Sub New(e As DragEventArgs)
            MyBase.New(e.Data, e.KeyState, e.X, e.Y, e.AllowedEffect, e.Effect)
        End Sub
    End Class

    Public Delegate Sub NavBarDragDropEventHandler(sender As Object, e As NavBarDragDropEventArgs)

End Namespace
