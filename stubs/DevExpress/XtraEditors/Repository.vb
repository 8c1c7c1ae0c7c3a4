' Stand-in for DevExpress.XtraEditors.Repository and DevExpress.XtraEditors.Controls (DevExpress
' WinForms editors): the settings objects behind each editor's Properties (each change is applied
' to the editor's WinForms control), editor buttons, combo/lookup item and column types, and the
' enums the designers set. Written from the callers in MireVia; only what they use.

Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        Ok
        Plus
        Minus
        Undo
        Redo
        Delete
        Ellipsis
        DropDown
        Combo
        Clear
        Search
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum CheckStyles
        Standard
        Radio
        UserDefined
    End Enum

    ''' <summary>A list that tells its owner when it changes.</summary>
    Public Class NotifyingCollection(Of T)
        Inherits Collection(Of T)

        Public Event CollectionChanged As EventHandler
        Private _updates As Integer

        Protected Sub OnChanged()
            If _updates = 0 Then RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub BeginUpdate()
            _updates += 1
        End Sub

        Private Sub EndUpdate()
            _updates = Math.Max(0, _updates - 1)
            OnChanged()
        End Sub

        Protected Sub AddItems(items As IEnumerable(Of T))
            If items Is Nothing Then Return
            BeginUpdate()
            Try
                For Each i In items
                    Add(i)
                Next
            Finally
                EndUpdate()
            End Try
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            OnChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub
    End Class

    Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        Public Property Kind As ButtonPredefines
    End Class

    Public Class EditorButtonCollection
        Inherits NotifyingCollection(Of EditorButton)

        Public Sub AddRange(buttons() As EditorButton)
            AddItems(buttons)
        End Sub
    End Class

    ''' <summary>The items of a ComboBoxEdit.</summary>
    Public Class ComboBoxItemCollection
        Inherits NotifyingCollection(Of Object)

        Public Overloads Sub AddRange(items() As Object)
            AddItems(items)
        End Sub

        Public Overloads Sub AddRange(items As ICollection)
            If items Is Nothing Then Return
            AddItems(items.Cast(Of Object)())
        End Sub
    End Class

    ''' <summary>An item of an ImageComboBoxEdit: shows Description (and the image), holds Value.</summary>
    Public Class ImageComboBoxItem
        Public Sub New()
        End Sub

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub

        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer = -1

        Public Overrides Function ToString() As String
            Return If(Description, Convert.ToString(Value))
        End Function
    End Class

    Public Class ImageComboBoxItemCollection
        Inherits ComboBoxItemCollection

        Public Overloads Sub AddRange(items() As ImageComboBoxItem)
            AddItems(items.Cast(Of Object)())
        End Sub

    End Class

    ''' <summary>A column of a LookUpEdit's drop-down.</summary>
    Public Class LookUpColumnInfo
        Public Sub New()
        End Sub

        Public Sub New(fieldName As String, width As Integer, caption As String)
            Me.FieldName = fieldName
            Me.Width = width
            Me.Caption = caption
        End Sub

        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As FormatType, formatString As String, visible As Boolean, alignment As HorzAlignment)
            Me.FieldName = fieldName
            Me.Caption = caption
            Me.Width = width
            Me.FormatType = formatType
            Me.FormatString = formatString
            Me.Visible = visible
            Me.Alignment = alignment
        End Sub

        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer = 20
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        Public Property Visible As Boolean = True
        Public Property Alignment As HorzAlignment
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits NotifyingCollection(Of LookUpColumnInfo)

        Public Sub AddRange(columns() As LookUpColumnInfo)
            AddItems(columns)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>The settings of an editor (or of a grid cell editor).</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private _readOnly As Boolean
        Private ReadOnly _appearance As New AppearanceObject()

        Public Sub New()
            AddHandler _appearance.Changed, Sub(s, e) Changed()
        End Sub

        ''' <summary>The editor these settings belong to (Nothing for a grid's repository item).</summary>
        Friend Property OwnerEdit As BaseEdit

        ''' <summary>Applies the settings to the owner editor.</summary>
        Protected Sub Changed()
            If OwnerEdit IsNot Nothing Then OwnerEdit.OnPropertiesChanged()
        End Sub

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value : Changed()
            End Set
        End Property

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    Public Class RepositoryItemCollection
        Inherits NotifyingCollection(Of RepositoryItem)

        Public Sub AddRange(items() As RepositoryItem)
            AddItems(items)
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _maxLength As Integer

        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties()
        Public Property NullText As String = ""

        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value : Changed()
            End Set
        End Property
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private _textEditStyle As TextEditStyles = TextEditStyles.Standard

        Public ReadOnly Property Buttons As New EditorButtonCollection()

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _textEditStyle
            End Get
            Set(value As TextEditStyles)
                _textEditStyle = value : Changed()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Private ReadOnly _items As ComboBoxItemCollection
        Private ReadOnly _appearanceDropDown As New AppearanceObject()
        Private _dropDownItemHeight As Integer

        Public Sub New()
            _items = CreateItems()
            AddHandler _appearanceDropDown.Changed, Sub(s, e) Changed()
        End Sub

        Protected Overridable Function CreateItems() As ComboBoxItemCollection
            Return New ComboBoxItemCollection()
        End Function

        Public ReadOnly Property Items As ComboBoxItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property AppearanceDropDown As AppearanceObject
            Get
                Return _appearanceDropDown
            End Get
        End Property

        Public Property DropDownItemHeight As Integer
            Get
                Return _dropDownItemHeight
            End Get
            Set(value As Integer)
                _dropDownItemHeight = value : Changed()
            End Set
        End Property

    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemComboBox

        Private _largeImages As ImageList

        Public Sub New()
            TextEditStyle = TextEditStyles.DisableTextEditor
        End Sub

        Protected Overrides Function CreateItems() As ComboBoxItemCollection
            Return New ImageComboBoxItemCollection()
        End Function

        Public Shadows ReadOnly Property Items As ImageComboBoxItemCollection
            Get
                Return DirectCast(MyBase.Items, ImageComboBoxItemCollection)
            End Get
        End Property

        Public Property LargeImages As Object
            Get
                Return _largeImages
            End Get
            Set(value As Object)
                _largeImages = TryCast(value, ImageList) : Changed()
            End Set
        End Property

    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit

        Private _dataSource As Object
        Private _displayMember As String = ""
        Private _valueMember As String = ""

        Public Sub New()
            NullText = "[EditValue is null]"
        End Sub

        Public ReadOnly Property Columns As New LookUpColumnInfoCollection()

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value : Changed()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = value : Changed()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = value : Changed()
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = "Check"
        Private _checkStyle As CheckStyles = CheckStyles.Standard
        Private _radioGroupIndex As Integer = -1

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Changed()
            End Set
        End Property

        Public Property CheckStyle As CheckStyles
            Get
                Return _checkStyle
            End Get
            Set(value As CheckStyles)
                _checkStyle = value : Changed()
            End Set
        End Property

        Public Property RadioGroupIndex As Integer
            Get
                Return _radioGroupIndex
            End Get
            Set(value As Integer)
                _radioGroupIndex = value : Changed()
            End Set
        End Property
    End Class

    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemButtonEdit

        Public Property PopupControl As PopupContainerControl
    End Class

End Namespace
