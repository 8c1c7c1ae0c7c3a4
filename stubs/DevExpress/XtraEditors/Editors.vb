' Stand-in for DevExpress.XtraEditors (DevExpress WinForms editors): the editors MireVia's forms
' use, each built on the nearest WinForms control that it hosts inside itself (TextEdit on a
' TextBox, MemoEdit on a multi-line TextBox, ComboBoxEdit/ImageComboBoxEdit/LookUpEdit on a
' ComboBox, CheckEdit on a CheckBox, PopupContainerEdit on a TextBox with a drop-down), so that
' they show, hold and return their values (Text, EditValue) and raise the events the forms handle.
' Written from the callers in MireVia; only what they use.

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>An editor: a control that hosts the WinForms control that does the editing.</summary>
    <DefaultEvent("EditValueChanged")>
    Public MustInherit Class BaseEdit
        Inherits Control
        Implements ISupportInitialize

        Private _inner As Control
        Private _properties As RepositoryItem
        Private _updatingValue As Boolean

        Protected Sub New()
            SetStyle(ControlStyles.Selectable, False)
            Size = New Size(100, 20)
        End Sub

        ''' <summary>The WinForms control that does the editing.</summary>
        Protected Property InnerControl As Control
            Get
                Return _inner
            End Get
            Set(value As Control)
                If _inner IsNot Nothing Then
                    Controls.Remove(_inner)
                    RemoveHandler _inner.KeyDown, AddressOf Inner_KeyDown
                    RemoveHandler _inner.KeyUp, AddressOf Inner_KeyUp
                    RemoveHandler _inner.KeyPress, AddressOf Inner_KeyPress
                    RemoveHandler _inner.Click, AddressOf Inner_Click
                    RemoveHandler _inner.DoubleClick, AddressOf Inner_DoubleClick
                    RemoveHandler _inner.MouseDown, AddressOf Inner_MouseDown
                    RemoveHandler _inner.MouseUp, AddressOf Inner_MouseUp
                    RemoveHandler _inner.TextChanged, AddressOf Inner_TextChanged
                End If
                _inner = value
                If _inner IsNot Nothing Then
                    Controls.Add(_inner)
                    _inner.BringToFront()
                    AddHandler _inner.KeyDown, AddressOf Inner_KeyDown
                    AddHandler _inner.KeyUp, AddressOf Inner_KeyUp
                    AddHandler _inner.KeyPress, AddressOf Inner_KeyPress
                    AddHandler _inner.Click, AddressOf Inner_Click
                    AddHandler _inner.DoubleClick, AddressOf Inner_DoubleClick
                    AddHandler _inner.MouseDown, AddressOf Inner_MouseDown
                    AddHandler _inner.MouseUp, AddressOf Inner_MouseUp
                    AddHandler _inner.TextChanged, AddressOf Inner_TextChanged
                End If
            End Set
        End Property

        Private Sub Inner_KeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Private Sub Inner_KeyUp(sender As Object, e As KeyEventArgs)
            OnKeyUp(e)
        End Sub

        Private Sub Inner_KeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub

        Private Sub Inner_Click(sender As Object, e As EventArgs)
            OnClick(e)
        End Sub

        Private Sub Inner_DoubleClick(sender As Object, e As EventArgs)
            OnDoubleClick(e)
        End Sub

        Private Sub Inner_MouseDown(sender As Object, e As MouseEventArgs)
            OnMouseDown(e)
        End Sub

        Private Sub Inner_MouseUp(sender As Object, e As MouseEventArgs)
            OnMouseUp(e)
        End Sub

        Private Sub Inner_TextChanged(sender As Object, e As EventArgs)
            OnTextChanged(e)
        End Sub

        Protected Sub SetProperties(p As RepositoryItem)
            _properties = p
            p.OwnerEdit = Me
        End Sub

        ''' <summary>The editor's settings.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return _properties
            End Get
        End Property

        ''' <summary>Called when a setting changes, so the editor can apply it to its inner control.</summary>
        Protected Friend Overridable Sub OnPropertiesChanged()
            If _inner Is Nothing OrElse _properties Is Nothing Then Return
            _properties.Appearance.ApplyTo(_inner)
            _inner.Enabled = Not _properties.ReadOnly OrElse TypeOf _inner Is TextBoxBase
            If TypeOf _inner Is TextBoxBase Then DirectCast(_inner, TextBoxBase).ReadOnly = _properties.ReadOnly
        End Sub

        ''' <summary>The layout control whose look the editor takes (kept; the look is the WinForms one).</summary>
        Public Property StyleController As Object

        ''' <summary>The value the editor holds.</summary>
        <Bindable(True)>
        Public Overridable Property EditValue As Object
            Get
                Return GetEditValue()
            End Get
            Set(value As Object)
                If Object.Equals(GetEditValue(), value) Then Return
                _updatingValue = True
                Try
                    SetEditValue(value)
                Finally
                    _updatingValue = False
                End Try
                RaiseEditValueChanged()
            End Set
        End Property

        Protected MustOverride Function GetEditValue() As Object
        Protected MustOverride Sub SetEditValue(value As Object)

        Public Event EditValueChanged As EventHandler

        ''' <summary>Raises EditValueChanged (the inner control's own change events call this).</summary>
        Protected Sub RaiseEditValueChanged()
            OnEditValueChanged()
        End Sub

        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        <Bindable(True)>
        Public Overrides Property Text As String
            Get
                If _inner Is Nothing Then Return MyBase.Text
                Return _inner.Text
            End Get
            Set(value As String)
                If _inner Is Nothing Then
                    MyBase.Text = value
                Else
                    _inner.Text = value
                End If
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If _inner IsNot Nothing AndAlso _inner.CanFocus Then _inner.Focus()
        End Sub

        Public Overloads Function Focus() As Boolean
            If _inner IsNot Nothing AndAlso _inner.CanFocus Then Return _inner.Focus()
            Return MyBase.Focus()
        End Function

        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse (_inner IsNot Nothing AndAlso _inner.ContainsFocus)
            End Get
        End Property

        ''' <summary>The inner control fills what the buttons leave (set here: a docked TextBox keeps one line's height).</summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _inner Is Nothing Then Return
            Dim r = DisplayRectangle
            For Each c As Control In Controls
                If c IsNot _inner AndAlso c.Visible AndAlso c.Dock = DockStyle.Right Then r.Width -= c.Width
            Next
            If TypeOf _inner Is TextBoxBase AndAlso Not DirectCast(_inner, TextBoxBase).Multiline Then r.Height = Math.Min(r.Height, _inner.PreferredSize.Height)
            If TypeOf _inner Is ComboBox Then r.Height = _inner.Height
            _inner.Bounds = r
        End Sub

        ''' <summary>Lays out again when shown: while a parent is hidden, the buttons count as hidden.</summary>
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then PerformLayout()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If _inner IsNot Nothing Then _inner.Font = Font
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(100, 20)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            OnPropertiesChanged()
        End Sub

        Protected ReadOnly Property IsUpdatingValue As Boolean
            Get
                Return _updatingValue
            End Get
        End Property
    End Class

    ''' <summary>A one-line text editor on a TextBox.</summary>
    Public Class TextEdit
        Inherits BaseEdit

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Protected Sub New(p As RepositoryItemTextEdit)
            SetProperties(p)
            InnerControl = CreateInnerControl()
            OnPropertiesChanged()
        End Sub

        Protected Overridable Function CreateInnerControl() As Control
            Dim tb As New TextBox()
            AddHandler tb.TextChanged, Sub(s, e) If Not IsUpdatingValue Then RaiseEditValueChanged()
            Return tb
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        Protected ReadOnly Property TextBox As TextBox
            Get
                Return TryCast(InnerControl, TextBox)
            End Get
        End Property

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim tb = TextBox
            If tb Is Nothing OrElse Properties Is Nothing Then Return
            tb.MaxLength = If(Properties.MaxLength > 0, Properties.MaxLength, 32767)
        End Sub

        Protected Overrides Function GetEditValue() As Object
            Return Text
        End Function

        Protected Overrides Sub SetEditValue(value As Object)
            Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", Convert.ToString(value))
        End Sub

        Public Sub SelectAll()
            If TextBox IsNot Nothing Then TextBox.SelectAll()
        End Sub

        ''' <summary>Keeps only what the numeric mask lets through.</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Properties Is Nothing Then Return
            If Properties.Mask.MaskType = Mask.MaskType.Numeric AndAlso Not Char.IsControl(e.KeyChar) Then
                If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c OrElse e.KeyChar.ToString() = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
                    e.Handled = True
                End If
            End If
        End Sub
    End Class

    ''' <summary>A text editor with a drop-down button (its kinds show the button themselves).</summary>
    Public Class ButtonEdit
        Inherits TextEdit

        Protected Sub New(p As RepositoryItemButtonEdit)
            MyBase.New(p)
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property
    End Class

    ''' <summary>A multi-line text editor on a TextBox.</summary>
    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New(New RepositoryItemMemoEdit())
            Size = New Size(100, 96)
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Dim tb = DirectCast(MyBase.CreateInnerControl(), TextBox)
            tb.Multiline = True
            tb.AutoSize = False
            tb.ScrollBars = ScrollBars.Vertical
            tb.AcceptsReturn = True
            tb.WordWrap = True
            Return tb
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

    End Class

    ''' <summary>A drop-down list editor on a ComboBox; Properties.Items holds the choices.</summary>
    Public Class ComboBoxEdit
        Inherits ButtonEdit

        Public Sub New()
            Me.New(New RepositoryItemComboBox())
        End Sub

        Protected Sub New(p As RepositoryItemComboBox)
            MyBase.New(p)
            AddHandler p.Items.CollectionChanged, AddressOf Items_Changed
            SyncItems()
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Dim cb As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown, .IntegralHeight = False}
            AddHandler cb.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            AddHandler cb.TextChanged, AddressOf Combo_TextChanged
            Return cb
        End Function

        Protected ReadOnly Property ComboBox As ComboBox
            Get
                Return TryCast(InnerControl, ComboBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        Public Event SelectedIndexChanged As EventHandler

        Private _lastIndex As Integer = -1

        Private Sub Combo_SelectedIndexChanged(sender As Object, e As EventArgs)
            If ComboBox.SelectedIndex = _lastIndex Then Return
            _lastIndex = ComboBox.SelectedIndex
            OnSelectedIndexChanged(e)
            If Not IsUpdatingValue Then RaiseEditValueChanged()
        End Sub

        Protected Overridable Sub OnSelectedIndexChanged(e As EventArgs)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Private Sub Combo_TextChanged(sender As Object, e As EventArgs)
            ' Typed text (no list item chosen) is the value too.
            If ComboBox.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso ComboBox.SelectedIndex < 0 AndAlso Not IsUpdatingValue Then RaiseEditValueChanged()
        End Sub

        Private Sub Items_Changed(sender As Object, e As EventArgs)
            SyncItems()
        End Sub

        ''' <summary>Copies Properties.Items into the ComboBox, keeping the chosen item where it stays.</summary>
        Protected Overridable Sub SyncItems()
            Dim cb = ComboBox
            If cb Is Nothing Then Return
            Dim selected = cb.SelectedItem
            cb.BeginUpdate()
            cb.Items.Clear()
            For Each item In Properties.Items
                cb.Items.Add(item)
            Next
            cb.EndUpdate()
            If selected IsNot Nothing AndAlso cb.Items.Contains(selected) Then
                cb.SelectedItem = selected
            ElseIf cb.SelectedIndex <> -1 Then
                cb.SelectedIndex = -1
            End If
            _lastIndex = cb.SelectedIndex
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim cb = ComboBox
            If cb Is Nothing OrElse Properties Is Nothing Then Return
            Dim style = If(Properties.TextEditStyle = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            If cb.DropDownStyle <> style Then cb.DropDownStyle = style
            If Properties.DropDownItemHeight > 0 Then cb.ItemHeight = Properties.DropDownItemHeight
            Properties.AppearanceDropDown.ApplyTo(cb)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return ComboBox.SelectedIndex
            End Get
            Set(value As Integer)
                ComboBox.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return ComboBox.SelectedItem
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    ComboBox.SelectedIndex = -1
                ElseIf ComboBox.Items.Contains(value) Then
                    ComboBox.SelectedItem = value
                ElseIf ComboBox.DropDownStyle <> ComboBoxStyle.DropDownList Then
                    ComboBox.SelectedIndex = -1
                    ComboBox.Text = value.ToString()
                End If
            End Set
        End Property

        ''' <summary>The chosen item, or the typed text when no item is chosen.</summary>
        Protected Overrides Function GetEditValue() As Object
            If ComboBox.SelectedIndex >= 0 Then Return ComboBox.SelectedItem
            If ComboBox.DropDownStyle = ComboBoxStyle.DropDownList OrElse ComboBox.Text = "" Then Return Nothing
            Return ComboBox.Text
        End Function

        Protected Overrides Sub SetEditValue(value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                ComboBox.SelectedIndex = -1
                If ComboBox.DropDownStyle <> ComboBoxStyle.DropDownList Then ComboBox.Text = ""
                Return
            End If
            Dim idx = IndexOfValue(value)
            If idx >= 0 Then
                ComboBox.SelectedIndex = idx
            ElseIf ComboBox.DropDownStyle <> ComboBoxStyle.DropDownList Then
                ComboBox.SelectedIndex = -1
                ComboBox.Text = value.ToString()
            End If
        End Sub

        Protected Overridable Function IndexOfValue(value As Object) As Integer
            For i = 0 To ComboBox.Items.Count - 1
                If Object.Equals(ComboBox.Items(i), value) OrElse String.Equals(Convert.ToString(ComboBox.Items(i)), Convert.ToString(value)) Then Return i
            Next
            Return -1
        End Function

    End Class

    ''' <summary>A combo box whose items have a description, a value and an image index.</summary>
    Public Class ImageComboBoxEdit
        Inherits ComboBoxEdit

        Public Sub New()
            MyBase.New(New RepositoryItemImageComboBox())
            ComboBox.DrawMode = DrawMode.OwnerDrawFixed
            AddHandler ComboBox.DrawItem, AddressOf Combo_DrawItem
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemImageComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemImageComboBox)
            End Get
        End Property

        Private Sub Combo_DrawItem(sender As Object, e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 Then Return
            Dim item = TryCast(ComboBox.Items(e.Index), ImageComboBoxItem)
            Dim x = e.Bounds.Left + 2
            Dim images = TryCast(Properties.LargeImages, ImageList)
            If item IsNot Nothing AndAlso images IsNot Nothing AndAlso item.ImageIndex >= 0 AndAlso item.ImageIndex < images.Images.Count Then
                Dim img = images.Images(item.ImageIndex)
                Dim h = Math.Min(e.Bounds.Height - 2, img.Height)
                Dim w = If(img.Height = 0, h, CInt(img.Width * h / img.Height))
                e.Graphics.DrawImage(img, New Rectangle(x, e.Bounds.Top + 1, w, h))
                x += w + 4
            End If
            TextRenderer.DrawText(e.Graphics, Convert.ToString(ComboBox.Items(e.Index)), e.Font, New Rectangle(x, e.Bounds.Top, e.Bounds.Right - x, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            e.DrawFocusRectangle()
        End Sub

        ''' <summary>The chosen item's Value.</summary>
        Protected Overrides Function GetEditValue() As Object
            Dim item = TryCast(ComboBox.SelectedItem, ImageComboBoxItem)
            Return If(item Is Nothing, Nothing, item.Value)
        End Function

        Protected Overrides Function IndexOfValue(value As Object) As Integer
            For i = 0 To ComboBox.Items.Count - 1
                Dim item = TryCast(ComboBox.Items(i), ImageComboBoxItem)
                If item IsNot Nothing AndAlso Object.Equals(item.Value, value) Then Return i
                If Object.Equals(ComboBox.Items(i), value) Then Return i
            Next
            Return -1
        End Function
    End Class

    ''' <summary>
    ''' Chooses a row of Properties.DataSource: shows DisplayMember, holds ValueMember as its
    ''' EditValue, gives the row itself through GetSelectedDataRow.
    ''' </summary>
    Public Class LookUpEdit
        Inherits ButtonEdit

        Private _binding As Boolean

        Public Sub New()
            MyBase.New(New RepositoryItemLookUpEdit())
        End Sub

        Protected Overrides Function CreateInnerControl() As Control
            Dim cb As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .IntegralHeight = False}
            AddHandler cb.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            Return cb
        End Function

        Protected ReadOnly Property ComboBox As ComboBox
            Get
                Return TryCast(InnerControl, ComboBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemLookUpEdit)
            End Get
        End Property

        Private _value As Object

        Private Sub Combo_SelectedIndexChanged(sender As Object, e As EventArgs)
            If _binding OrElse IsUpdatingValue Then Return
            Dim newValue = ValueOfRow(ComboBox.SelectedItem)
            If Object.Equals(newValue, _value) Then Return
            _value = newValue
            RaiseEditValueChanged()
        End Sub

        Private Function ValueOfRow(row As Object) As Object
            If row Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(Properties.ValueMember) Then Return row
            Return DevExpress.Data.Filtering.Helpers.ExpressionEvaluator.GetPropertyValue(row, Properties.ValueMember)
        End Function

        ''' <summary>Binds the ComboBox to the data source when DataSource or the members change.</summary>
        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim cb = ComboBox
            If cb Is Nothing OrElse Properties Is Nothing Then Return
            If Object.ReferenceEquals(cb.Tag, Properties.DataSource) AndAlso Object.Equals(cb.DisplayMember, If(Properties.DisplayMember, "")) Then Return
            _binding = True
            Try
                cb.Tag = Properties.DataSource
                cb.DataSource = Nothing
                cb.Items.Clear()
                If Properties.DataSource IsNot Nothing Then
                    Dim rows = Windows.Forms.ListBindingHelper.GetList(Properties.DataSource)
                    If TypeOf rows Is IList Then
                        For Each row In DirectCast(rows, IList)
                            cb.Items.Add(row)
                        Next
                    End If
                End If
                cb.DisplayMember = If(Properties.DisplayMember, "")
                SelectValue(_value)
            Finally
                _binding = False
            End Try
        End Sub

        Private Sub SelectValue(value As Object)
            Dim cb = ComboBox
            For i = 0 To cb.Items.Count - 1
                Dim v = ValueOfRow(cb.Items(i))
                If Object.Equals(v, value) OrElse (v IsNot Nothing AndAlso value IsNot Nothing AndAlso Convert.ToString(v) = Convert.ToString(value)) Then
                    cb.SelectedIndex = i
                    Return
                End If
            Next
            cb.SelectedIndex = -1
        End Sub

        Protected Overrides Function GetEditValue() As Object
            Return _value
        End Function

        Protected Overrides Sub SetEditValue(value As Object)
            _value = If(TypeOf value Is DBNull, Nothing, value)
            _binding = True
            Try
                SelectValue(_value)
            Finally
                _binding = False
            End Try
        End Sub

        Public Overrides Property Text As String
            Get
                If ComboBox.SelectedIndex < 0 Then Return If(Properties.NullText, "")
                Return ComboBox.GetItemText(ComboBox.SelectedItem)
            End Get
            Set(value As String)
                For i = 0 To ComboBox.Items.Count - 1
                    If ComboBox.GetItemText(ComboBox.Items(i)) = value Then
                        ComboBox.SelectedIndex = i
                        Return
                    End If
                Next
            End Set
        End Property

        ''' <summary>The data-source row of the chosen value (Nothing when none is chosen).</summary>
        Public Function GetSelectedDataRow() As Object
            Return ComboBox.SelectedItem
        End Function

    End Class

    ''' <summary>A check box (or a radio button when Properties.CheckStyle is Radio).</summary>
    <DefaultEvent("CheckedChanged")>
    Public Class CheckEdit
        Inherits BaseEdit

        Public Sub New()
            SetProperties(New RepositoryItemCheckEdit())
            Dim cb As New CheckBox() With {.AutoSize = False}
            AddHandler cb.CheckedChanged, AddressOf Check_CheckedChanged
            InnerControl = cb
            OnPropertiesChanged()
        End Sub

        Private ReadOnly Property CheckBox As CheckBox
            Get
                Return DirectCast(InnerControl, CheckBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Public Event CheckedChanged As EventHandler

        Private Sub Check_CheckedChanged(sender As Object, e As EventArgs)
            ' Radio behaviour: checking one clears the others of its group in the same parent.
            If CheckBox.Checked AndAlso Properties.RadioGroupIndex >= 0 AndAlso Parent IsNot Nothing Then
                For Each c As Control In Parent.Controls
                    Dim other = TryCast(c, CheckEdit)
                    If other IsNot Nothing AndAlso other IsNot Me AndAlso other.Properties.RadioGroupIndex = Properties.RadioGroupIndex Then other.Checked = False
                Next
            End If
            ' A radio item cannot be cleared by clicking it again; one the group cleared can be checked.
            If Properties.RadioGroupIndex >= 0 Then CheckBox.AutoCheck = Not Properties.ReadOnly AndAlso Not CheckBox.Checked
            RaiseEvent CheckedChanged(Me, e)
            If Not IsUpdatingValue Then RaiseEditValueChanged()
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If InnerControl Is Nothing OrElse Properties Is Nothing Then Return
            CheckBox.Text = Properties.Caption
            CheckBox.Appearance = Appearance.Normal
            CheckBox.AutoCheck = Not Properties.ReadOnly AndAlso Not (Properties.RadioGroupIndex >= 0 AndAlso CheckBox.Checked)
        End Sub

        Public Property Checked As Boolean
            Get
                Return CheckBox.Checked
            End Get
            Set(value As Boolean)
                CheckBox.Checked = value
            End Set
        End Property

        Protected Overrides Function GetEditValue() As Object
            Return CheckBox.Checked
        End Function

        Protected Overrides Sub SetEditValue(value As Object)
            CheckBox.Checked = value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Convert.ToBoolean(value)
        End Sub

        ''' <summary>The caption is shown by the check box, Properties.Caption holds it.</summary>
        Public Overrides Property Text As String
            Get
                Return Properties.Caption
            End Get
            Set(value As String)
                Properties.Caption = value
            End Set
        End Property
    End Class

    ''' <summary>A text box with a drop-down button that shows Properties.PopupControl.</summary>
    Public Class PopupContainerEdit
        Inherits ButtonEdit

        Private _dropDown As ToolStripDropDown
        Private _host As ToolStripControlHost
        Private ReadOnly _dropButton As New Button() With {.Text = "v", .Dock = DockStyle.Right, .Width = 20, .FlatStyle = FlatStyle.System}

        Public Sub New()
            MyBase.New(New RepositoryItemPopupContainerEdit())
            TextBox.ReadOnly = True
            Controls.Add(_dropButton)
            AddHandler _dropButton.Click, Sub(s, e) If _dropDown IsNot Nothing AndAlso _dropDown.Visible Then ClosePopup() Else ShowPopup()
            AddHandler TextBox.Click, Sub(s, e) ShowPopup()
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemPopupContainerEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupContainerEdit)
            End Get
        End Property

        Private Sub ShowPopup()
            Dim pc = Properties.PopupControl
            If pc Is Nothing OrElse Not Enabled Then Return
            If _dropDown Is Nothing Then _dropDown = New ToolStripDropDown() With {.AutoSize = True, .Padding = Padding.Empty}
            If _host Is Nothing OrElse _host.Control IsNot pc Then
                _dropDown.Items.Clear()
                If pc.Parent IsNot Nothing Then pc.Parent.Controls.Remove(pc)
                pc.Visible = True
                ' It keeps the place it had on the form otherwise (Mono's host doesn't move it), and
                ' the editor's font, not the drop-down's.
                pc.Location = Point.Empty
                pc.Font = Font
                _host = New ToolStripControlHost(pc) With {.AutoSize = False, .Margin = Padding.Empty, .Padding = Padding.Empty, .Size = pc.Size}
                _dropDown.Items.Add(_host)
            End If
            _dropDown.Show(Me, New Point(0, Height))
        End Sub

        Public Sub ClosePopup()
            If _dropDown IsNot Nothing Then _dropDown.Close()
        End Sub
    End Class

    ''' <summary>A button.</summary>
    Public Class SimpleButton
        Inherits Button

        Public Sub New()
            UseVisualStyleBackColor = True
        End Sub

        Public Property StyleController As Object

        Public Shadows Property ImageLocation As ImageLocation
            Get
                Select Case ImageAlign
                    Case ContentAlignment.TopCenter : Return ImageLocation.TopCenter
                    Case ContentAlignment.MiddleLeft : Return ImageLocation.MiddleLeft
                    Case ContentAlignment.MiddleRight : Return ImageLocation.MiddleRight
                    Case ContentAlignment.BottomCenter : Return ImageLocation.BottomCenter
                    Case ContentAlignment.MiddleCenter : Return ImageLocation.MiddleCenter
                End Select
                Return ImageLocation.Default
            End Get
            Set(value As ImageLocation)
                Select Case value
                    Case ImageLocation.TopCenter
                        ImageAlign = ContentAlignment.TopCenter : TextImageRelation = TextImageRelation.ImageAboveText
                    Case ImageLocation.BottomCenter
                        ImageAlign = ContentAlignment.BottomCenter : TextImageRelation = TextImageRelation.TextAboveImage
                    Case ImageLocation.MiddleRight
                        ImageAlign = ContentAlignment.MiddleRight : TextImageRelation = TextImageRelation.TextBeforeImage
                    Case ImageLocation.MiddleCenter
                        ImageAlign = ContentAlignment.MiddleCenter : TextImageRelation = TextImageRelation.Overlay
                    Case Else
                        ImageAlign = ContentAlignment.MiddleLeft : TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End Set
        End Property

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(75, 23)
            End Get
        End Property
    End Class

    Public Enum ImageLocation
        [Default]
        TopCenter
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomCenter
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    ''' <summary>A label.</summary>
    Public Class LabelControl
        Inherits Label

        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _lookAndFeel As New UserLookAndFeel()
        Private _autoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default

        Public Sub New()
            AutoSize = True
            AddHandler _appearance.Changed, Sub(s, e) _appearance.ApplyTo(Me)
        End Sub

        Public Shadows ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Property StyleController As Object

        ''' <summary>None keeps the size given; Vertical keeps the width and grows the height to fit the text.</summary>
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
                FitHeight()
            End Set
        End Property

        Private Sub FitHeight()
            If _autoSizeMode <> LabelAutoSizeMode.Vertical OrElse Width <= 0 Then Return
            Dim h = TextRenderer.MeasureText(Text, Font, New Size(Width, Integer.MaxValue), TextFormatFlags.WordBreak).Height
            If h > 0 AndAlso h <> Height Then Height = h
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            FitHeight()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            FitHeight()
        End Sub
    End Class

    ''' <summary>A panel with an optional border.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _border As BorderStyles = BorderStyles.Default

        Public Sub New()
            MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        End Sub

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel with a caption bar.</summary>
    Public Class GroupControl
        Inherits PanelControl

        Private ReadOnly _appearanceCaption As New AppearanceObject()

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            MyBase.BorderStyle = BorderStyles.NoBorder
            Padding = New Padding(2, CaptionHeight + 2, 2, 2)
            AddHandler _appearanceCaption.Changed, Sub(s, e)
                                                       Padding = New Padding(2, CaptionHeight + 2, 2, 2)
                                                       Invalidate()
                                                   End Sub
        End Sub

        Public ReadOnly Property AppearanceCaption As AppearanceObject
            Get
                Return _appearanceCaption
            End Get
        End Property

        Private Const ShowCaption As Boolean = True

        Private ReadOnly Property CaptionFont As Font
            Get
                Return If(_appearanceCaption.Options.UseFont AndAlso _appearanceCaption.Font IsNot Nothing, _appearanceCaption.Font, Font)
            End Get
        End Property

        Private ReadOnly Property CaptionHeight As Integer
            Get
                Return If(ShowCaption, CaptionFont.Height + 6, 0)
            End Get
        End Property

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r = ClientRectangle
            r.Width -= 1 : r.Height -= 1
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            If ShowCaption Then
                Dim cap As New Rectangle(0, 0, Width, CaptionHeight)
                e.Graphics.FillRectangle(SystemBrushes.ControlLight, cap)
                e.Graphics.DrawLine(SystemPens.ControlDark, 0, cap.Bottom, Width, cap.Bottom)
                Dim fore = If(_appearanceCaption.Options.UseForeColor, _appearanceCaption.ForeColor, ForeColor)
                TextRenderer.DrawText(e.Graphics, Text, CaptionFont, New Rectangle(4, 0, Width - 8, CaptionHeight), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End If
        End Sub
    End Class

    ''' <summary>The panel a PopupContainerEdit shows as its drop-down; hidden until then.</summary>
    Public Class PopupContainerControl
        Inherits PanelControl

        Public Sub New()
            Visible = False
        End Sub

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            ' Only the drop-down host shows it: its parent is then a ToolStrip drop-down.
            MyBase.SetVisibleCore(value AndAlso (Parent Is Nothing OrElse TypeOf Parent Is ToolStrip))
        End Sub

    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        Numeric
        RegEx
        Simple
        DateTime
    End Enum

    Public Class MaskProperties
        Public Property MaskType As MaskType = MaskType.None
        Public Property EditMask As String = ""
    End Class

End Namespace
