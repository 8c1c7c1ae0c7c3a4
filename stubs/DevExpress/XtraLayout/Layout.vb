' Stand-in for DevExpress.XtraLayout (DevExpress WinForms layout control): a panel that places the
' controls of its layout items at the items' designed places (Location/Size inside the root group),
' each with its caption (TextVisible, TextLocation Left or Top). When the panel is larger or smaller
' than designed, the spans between item edges that no fixed-size item covers take up the
' difference; a SplitterItem can be dragged to move the edges at its two sides.
' Written from the callers in MireVia; only what they use.

Imports DevExpress.Utils

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    ''' <summary>An item of a layout: a place in the layout's grid.</summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property CustomizationFormText As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer = 5
        Public Property TextLocation As Locations = Locations.Default
        Public Property AllowHotTrack As Boolean

        Friend Property Owner As LayoutControl

        ''' <summary>True when the item keeps its designed width (it cannot grow or shrink).</summary>
        Friend Overridable Function FixedWidth() As Boolean
            Return MaxSize.Width > 0 AndAlso MaxSize.Width <= Math.Max(MinSize.Width, Size.Width)
        End Function

        Friend Overridable Function FixedHeight() As Boolean
            Return MaxSize.Height > 0 AndAlso MaxSize.Height <= Math.Max(MinSize.Height, Size.Height)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private _control As Control

        ''' <summary>The control the item places.</summary>
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                If Owner IsNot Nothing Then Owner.PerformLayout()
            End Set
        End Property

        ''' <summary>One-line editors, buttons, labels and check boxes keep their height unless the item says otherwise.</summary>
        Friend Overrides Function FixedHeight() As Boolean
            If MyBase.FixedHeight() Then Return True
            If SizeConstraintsType = SizeConstraintsType.Custom Then Return False
            If TypeOf _control Is DevExpress.XtraEditors.MemoEdit Then Return False
            Return TypeOf _control Is DevExpress.XtraEditors.BaseEdit OrElse TypeOf _control Is ButtonBase OrElse TypeOf _control Is Label OrElse TypeOf _control Is ComboBox OrElse (TypeOf _control Is TextBox AndAlso Not DirectCast(_control, TextBox).Multiline)
        End Function
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem

        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    ''' <summary>A bar the user drags to move the items at its two sides.</summary>
    Public Class SplitterItem
        Inherits BaseLayoutItem

        Public Sub New()
            TextVisible = False
        End Sub

        Friend Overrides Function FixedWidth() As Boolean
            Return Size.Width <= Size.Height
        End Function

        Friend Overrides Function FixedHeight() As Boolean
            Return Size.Height < Size.Width
        End Function
    End Class

    Public Class LayoutItemCollection
        Inherits Collections.ObjectModel.Collection(Of BaseLayoutItem)

        Private ReadOnly _group As LayoutControlGroup

        Friend Sub New(group As LayoutControlGroup)
            _group = group
        End Sub

        Public Sub AddRange(items() As BaseLayoutItem)
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            If _group.Owner IsNot Nothing Then _group.Owner.Attach(item)
        End Sub
    End Class

    ''' <summary>A group of items; the root group holds the whole layout.</summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public Sub New()
            Items = New LayoutItemCollection(Me)
        End Sub

        Public ReadOnly Property Items As LayoutItemCollection
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default

        ''' <summary>Every item of the group and of the groups in it.</summary>
        Friend Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
            For Each i In Items
                Yield i
                If TypeOf i Is LayoutControlGroup Then
                    For Each inner In DirectCast(i, LayoutControlGroup).AllItems()
                        Yield inner
                    Next
                End If
            Next
        End Function
    End Class

    ''' <summary>The layout control.</summary>
    Public Class LayoutControl
        Inherits ContainerControl
        Implements ISupportInitialize

        Private Const RootIndent As Integer = 10
        Private _root As LayoutControlGroup
        Private _initializing As Boolean
        Private ReadOnly _captions As New Dictionary(Of BaseLayoutItem, Label)
        Private _dragSplitter As SplitterItem
        Private _dragX As Integer
        Private _dragY As Integer

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            Root = New LayoutControlGroup() With {.Name = "Root", .GroupBordersVisible = False}
        End Sub

        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm()

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                _root = value
                If value IsNot Nothing Then
                    value.Owner = Me
                    For Each i In value.AllItems()
                        Attach(i)
                    Next
                End If
                PerformLayout()
            End Set
        End Property

        Friend Sub Attach(item As BaseLayoutItem)
            item.Owner = Me
            If TypeOf item Is LayoutControlGroup Then
                For Each i In DirectCast(item, LayoutControlGroup).AllItems()
                    Attach(i)
                Next
            End If
            If Not _initializing Then PerformLayout()
        End Sub

        ''' <summary>The new positions of the designed edges along one axis.</summary>
        Private Shared Function MapEdges(spans As List(Of Tuple(Of Integer, Integer, Boolean)), designed As Integer, actual As Integer) As Func(Of Integer, Integer)
            Dim edges = spans.SelectMany(Function(s) {s.Item1, s.Item2}).Concat({0, designed}).Distinct().OrderBy(Function(e) e).ToList()
            Dim segFixed As New List(Of Boolean)
            Dim flexTotal = 0
            For k = 0 To edges.Count - 2
                Dim a = edges(k), b = edges(k + 1)
                Dim isFixed = spans.Any(Function(s) s.Item3 AndAlso s.Item1 <= a AndAlso s.Item2 >= b)
                segFixed.Add(isFixed)
                If Not isFixed Then flexTotal += b - a
            Next
            Dim extra = actual - designed
            Dim newPos As New Dictionary(Of Integer, Integer)
            Dim pos As Double = 0
            newPos(edges(0)) = edges(0)
            For k = 0 To edges.Count - 2
                Dim len = edges(k + 1) - edges(k)
                Dim grow = If(segFixed(k) OrElse flexTotal = 0, 0, extra * len / flexTotal)
                pos += Math.Max(0, len + grow)
                newPos(edges(k + 1)) = CInt(edges(0) + pos)
            Next
            Return Function(e As Integer)
                       Dim v As Integer
                       If newPos.TryGetValue(e, v) Then Return v
                       Return e
                   End Function
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _root Is Nothing OrElse _initializing Then Return
            Dim items = _root.AllItems().Where(Function(i) Not TypeOf i Is LayoutControlGroup).ToList()
            If items.Count = 0 Then Return
            Dim designedW = Math.Max(items.Max(Function(i) i.Location.X + i.Size.Width), 1)
            Dim designedH = Math.Max(items.Max(Function(i) i.Location.Y + i.Size.Height), 1)
            Dim availW = Math.Max(ClientSize.Width - 2 * RootIndent, 1)
            Dim availH = Math.Max(ClientSize.Height - 2 * RootIndent, 1)
            Dim mapX = MapEdges(items.Select(Function(i) Tuple.Create(i.Location.X, i.Location.X + i.Size.Width, i.FixedWidth())).ToList(), designedW, availW)
            Dim mapY = MapEdges(items.Select(Function(i) Tuple.Create(i.Location.Y, i.Location.Y + i.Size.Height, i.FixedHeight())).ToList(), designedH, availH)
            SuspendLayout()
            For Each i In items
                Dim x1 = mapX(i.Location.X) + RootIndent, x2 = mapX(i.Location.X + i.Size.Width) + RootIndent
                Dim y1 = mapY(i.Location.Y) + RootIndent, y2 = mapY(i.Location.Y + i.Size.Height) + RootIndent
                Dim r As New Rectangle(x1, y1, Math.Max(0, x2 - x1), Math.Max(0, y2 - y1))
                PlaceItem(i, r)
            Next
            ResumeLayout(False)
        End Sub

        Private Sub PlaceItem(item As BaseLayoutItem, r As Rectangle)
            Dim ci = TryCast(item, LayoutControlItem)
            If ci Is Nothing OrElse ci.Control Is Nothing Then Return
            Dim c = ci.Control
            If c.Parent IsNot Me Then Controls.Add(c)
            r.Inflate(-2, -2)
            Dim caption As Label = Nothing
            If ci.TextVisible AndAlso Not String.IsNullOrEmpty(ci.Text) Then
                If Not _captions.TryGetValue(ci, caption) Then
                    caption = New Label() With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
                    _captions(ci) = caption
                    Controls.Add(caption)
                End If
                caption.Text = ci.Text
                Dim textW = If(ci.TextSize.Width > 0, ci.TextSize.Width, TextRenderer.MeasureText(ci.Text, Font).Width)
                Dim textH = If(ci.TextSize.Height > 0, ci.TextSize.Height, Font.Height + 2)
                If ci.TextLocation = Locations.Top Then
                    caption.Bounds = New Rectangle(r.X, r.Y, r.Width, textH)
                    r = New Rectangle(r.X, r.Y + textH + 2, r.Width, Math.Max(0, r.Height - textH - 2))
                Else
                    caption.Bounds = New Rectangle(r.X, r.Y, textW, Math.Min(r.Height, c.Height))
                    Dim shift = textW + ci.TextToControlDistance
                    r = New Rectangle(r.X + shift, r.Y, Math.Max(0, r.Width - shift), r.Height)
                End If
                caption.Visible = True
            ElseIf _captions.TryGetValue(ci, caption) Then
                caption.Visible = False
            End If
            If c.Dock <> DockStyle.None Then c.Dock = DockStyle.None
            ' The item's largest size bounds the control; one-line controls keep their height.
            If ci.MaxSize.Width > 0 AndAlso r.Width > ci.MaxSize.Width - 4 Then r.Width = Math.Max(0, ci.MaxSize.Width - 4)
            If ci.MaxSize.Height > 0 AndAlso r.Height > ci.MaxSize.Height - 4 Then
                r.Height = Math.Max(0, ci.MaxSize.Height - 4)
            ElseIf ci.FixedHeight() AndAlso c.Height < r.Height AndAlso Not TypeOf c Is ButtonBase Then
                r.Height = c.Height
            End If
            c.Bounds = r
        End Sub

        Private Function SplitterAt(p As Point) As SplitterItem
            If _root Is Nothing Then Return Nothing
            For Each s In _root.AllItems().OfType(Of SplitterItem)()
                Dim r = SplitterBounds(s)
                If r.Contains(p) Then Return s
            Next
            Return Nothing
        End Function

        ''' <summary>Where a splitter is now: the gap between the controls at its two sides.</summary>
        Private Function SplitterBounds(s As SplitterItem) As Rectangle
            Dim vertical = s.Size.Height >= s.Size.Width
            Dim left = _root.AllItems().OfType(Of LayoutControlItem)().Where(Function(i) i.Control IsNot Nothing AndAlso If(vertical, i.Location.X + i.Size.Width = s.Location.X, i.Location.Y + i.Size.Height = s.Location.Y)).Select(Function(i) i.Control).FirstOrDefault()
            If left Is Nothing Then Return Rectangle.Empty
            If vertical Then Return New Rectangle(left.Right, RootIndent, 8, ClientSize.Height - 2 * RootIndent)
            Return New Rectangle(RootIndent, left.Bottom, ClientSize.Width - 2 * RootIndent, 8)
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragSplitter IsNot Nothing Then Return
            Dim s = SplitterAt(e.Location)
            Cursor = If(s Is Nothing, Cursors.Default, If(s.Size.Height >= s.Size.Width, Cursors.VSplit, Cursors.HSplit))
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _dragSplitter = SplitterAt(e.Location)
            _dragX = e.X
            _dragY = e.Y
        End Sub

        ''' <summary>Moves the splitter's edges by how far it was dragged.</summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim s = _dragSplitter
            _dragSplitter = Nothing
            If s Is Nothing Then Return
            Dim vertical = s.Size.Height >= s.Size.Width
            Dim d = If(vertical, e.X - _dragX, e.Y - _dragY)
            If d = 0 Then Return
            Dim a = If(vertical, s.Location.X, s.Location.Y)
            Dim b = a + If(vertical, s.Size.Width, s.Size.Height)
            For Each i In _root.AllItems().Where(Function(x) Not TypeOf x Is LayoutControlGroup)
                Dim p1 = If(vertical, i.Location.X, i.Location.Y)
                Dim p2 = p1 + If(vertical, i.Size.Width, i.Size.Height)
                If i Is s Then
                    p1 += d : p2 += d
                Else
                    If p2 = a Then p2 = Math.Max(p1 + 10, p2 + d)
                    If p1 = b Then p1 = Math.Min(p2 - 10, p1 + d)
                End If
                If vertical Then
                    i.Location = New Point(p1, i.Location.Y) : i.Size = New Size(p2 - p1, i.Size.Height)
                Else
                    i.Location = New Point(i.Location.X, p1) : i.Size = New Size(i.Size.Width, p2 - p1)
                End If
            Next
            PerformLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            PerformLayout()
        End Sub

    End Class

End Namespace
