' Stand-in for DevExpress.Utils, DevExpress.LookAndFeel and DevExpress.UserSkins (DevExpress Utility
' library): alignment and flag enums, the appearance object (font, colours, text alignment) that
' the controls apply to their WinForms base, and the look-and-feel/skin settings, which are kept
' but draw nothing of their own (the controls keep the plain WinForms look).
' Written from the callers in MireVia.

Imports System.Drawing.Drawing2D

Namespace DevExpress.Utils

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum Locations
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Class AppearanceOptions
        Private ReadOnly _owner As AppearanceObject

        Friend Sub New(owner As AppearanceObject)
            _owner = owner
        End Sub

        Private _useFont, _useForeColor, _useBackColor, _useTextOptions As Boolean

        Public Property UseFont As Boolean
            Get
                Return _useFont
            End Get
            Set(value As Boolean)
                _useFont = value : _owner.OnChanged()
            End Set
        End Property

        Public Property UseForeColor As Boolean
            Get
                Return _useForeColor
            End Get
            Set(value As Boolean)
                _useForeColor = value : _owner.OnChanged()
            End Set
        End Property

        Public Property UseBackColor As Boolean
            Get
                Return _useBackColor
            End Get
            Set(value As Boolean)
                _useBackColor = value : _owner.OnChanged()
            End Set
        End Property

        Public Property UseTextOptions As Boolean
            Get
                Return _useTextOptions
            End Get
            Set(value As Boolean)
                _useTextOptions = value : _owner.OnChanged()
            End Set
        End Property

    End Class

    Public Class TextOptions
        Private ReadOnly _owner As AppearanceObject
        Private _h As HorzAlignment
        Private _v As VertAlignment

        Friend Sub New(owner As AppearanceObject)
            _owner = owner
        End Sub

        Public Property HAlignment As HorzAlignment
            Get
                Return _h
            End Get
            Set(value As HorzAlignment)
                _h = value : _owner.Options.UseTextOptions = True
            End Set
        End Property

        Public Property VAlignment As VertAlignment
            Get
                Return _v
            End Get
            Set(value As VertAlignment)
                _v = value : _owner.Options.UseTextOptions = True
            End Set
        End Property

        ''' <summary>The WinForms content alignment these options give.</summary>
        Public Function ToContentAlignment() As ContentAlignment
            Dim row = If(_v = VertAlignment.Top, 0, If(_v = VertAlignment.Bottom, 2, 1))
            Dim col = If(_h = HorzAlignment.Center, 1, If(_h = HorzAlignment.Far, 2, 0))
            Dim all() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                                             ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                                             ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
            Return all(row * 3 + col)
        End Function
    End Class

    ''' <summary>Font, colours and text alignment of a control or of a part of it.</summary>
    Public Class AppearanceObject
        Private _font As Font
        Private _foreColor As Color = Color.Empty
        Private _backColor As Color = Color.Empty
        Private _backColor2 As Color = Color.Empty
        Private _gradientMode As LinearGradientMode

        Public Sub New()
            Options = New AppearanceOptions(Me)
            TextOptions = New TextOptions(Me)
        End Sub

        ''' <summary>Raised when a value changes, so the owner can apply it.</summary>
        Public Event Changed As EventHandler

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Options As AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : Options.UseFont = value IsNot Nothing
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value : Options.UseForeColor = Not value.IsEmpty
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value : Options.UseBackColor = Not value.IsEmpty
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return _backColor2
            End Get
            Set(value As Color)
                _backColor2 = value : OnChanged()
            End Set
        End Property

        Public Property GradientMode As LinearGradientMode
            Get
                Return _gradientMode
            End Get
            Set(value As LinearGradientMode)
                _gradientMode = value : OnChanged()
            End Set
        End Property

        ''' <summary>Puts the font, colours and alignment that are in use on a WinForms control.</summary>
        Public Sub ApplyTo(c As Control)
            If c Is Nothing Then Return
            If Options.UseFont AndAlso _font IsNot Nothing Then c.Font = _font
            If Options.UseForeColor AndAlso Not _foreColor.IsEmpty Then c.ForeColor = _foreColor
            If Options.UseBackColor AndAlso Not _backColor.IsEmpty Then c.BackColor = _backColor
            If Options.UseTextOptions Then
                If TypeOf c Is Label Then DirectCast(c, Label).TextAlign = TextOptions.ToContentAlignment()
                If TypeOf c Is ButtonBase Then DirectCast(c, ButtonBase).TextAlign = TextOptions.ToContentAlignment()
                If TypeOf c Is TextBox Then
                    DirectCast(c, TextBox).TextAlign = If(TextOptions.HAlignment = HorzAlignment.Far, HorizontalAlignment.Right, If(TextOptions.HAlignment = HorzAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
                End If
            End If
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    ''' <summary>Skin settings of a control. Kept, not drawn: controls keep the WinForms look.</summary>
    Public Class UserLookAndFeel
        Public Property SkinName As String = "DevExpress Style"
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseWindowsXPTheme As Boolean
    End Class

End Namespace

Namespace DevExpress.UserSkins

    ''' <summary>The extra skins. Registering them only records that it was done: skins are not drawn.</summary>
    Public NotInheritable Class BonusSkins
        Private Sub New()
        End Sub

        Public Shared Property IsRegistered As Boolean

        Public Shared Sub Register()
            IsRegistered = True
        End Sub
    End Class

End Namespace
