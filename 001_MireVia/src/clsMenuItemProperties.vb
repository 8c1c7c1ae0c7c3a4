' Holds the display settings of one menu item (its text, alignment, font, link behavior and
' colors, image and sizing, back color and height) as properties a PropertyGrid can list by
' category and edit. Each property keeps its value in a private field whose initializer sets up
' the value its DefaultValue attribute describes. Every setter stores the new value first and then
' raises PropertyChanged, so any edit through a property produces one notification. The
' constructors only set the font and raise nothing.
Imports System.ComponentModel

''' <summary>
''' DefaultProperty makes a property grid select Text first when an instance is shown.
''' </summary>
<System.ComponentModel.DefaultProperty("Text")> _
Public Class clsMenuItemProperties
    ''' <summary>
    ''' Sender is always Me and e is always Nothing, so handlers cannot learn from the arguments
    ''' which property changed. It fires even when the value is unchanged: setting Height to 40
    ''' while it is already 40 still raises it.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Matches the "New Menu Item" DefaultValue below, so a fresh instance reports its Text as the
    ''' default.
    ''' </summary>
    Private m_Text As String = "New Menu Item"
    <Category("Text")> _
    <Description("The Text that is displayed upon the Menu Item.")> _
    <DefaultValue("New Menu Item")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            ' Raised after the field write, so a handler reading Text back sees the new value.
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    Private m_TextAlign As ContentAlignment = ContentAlignment.BottomCenter
    <Category("Text")> _
    <Description("Denotes where to align the Text within the Menu Item.")> _
    <DefaultValue(GetType(System.Drawing.ContentAlignment), "BottomCenter")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property TextAlign() As ContentAlignment
        Get
            Return m_TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            m_TextAlign = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer; both constructors set it. The "Tahoma, 9pt" DefaultValue string
    ''' describes the same font that New() builds.
    ''' </summary>
    Private m_Font As System.Drawing.Font
    <Category("Text")> _
    <Description("The Font and Style to use on the Menu Item.")> _
    <DefaultValue(GetType(System.Drawing.Font), "Tahoma, 9pt")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property Font() As System.Drawing.Font
        Get
            Return m_Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_Font = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' HoverUnderline is the starting behavior, matching the DefaultValue name.
    ''' </summary>
    Private m_LinkBehavior As System.Windows.Forms.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    <Category("Text")> _
    <Description("The interactive Behavoir of the Menu Item Link.")> _
    <DefaultValue(GetType(System.Windows.Forms.LinkBehavior), "HoverUnderline")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property LinkBehavior() As System.Windows.Forms.LinkBehavior
        Get
            Return m_LinkBehavior
        End Get
        Set(ByVal value As System.Windows.Forms.LinkBehavior)
            m_LinkBehavior = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' The DefaultValue string has four comma-separated parts read as alpha, red, green, blue, so
    ''' "255, 0, 0, 0" describes opaque black.
    ''' </summary>
    Private m_LinkColor As System.Drawing.Color = System.Drawing.Color.Black
    <Category("Text")> _
    <Description("The initial (unvisited) color of the Menu Item Text.")> _
    <DefaultValue(GetType(System.Drawing.Color), "255, 0, 0, 0")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property LinkColor() As System.Drawing.Color
        Get
            Return m_LinkColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_LinkColor = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Built from the same four numbers as its DefaultValue string: alpha 255 (fully opaque), red
    ''' 107, green 166, blue 67. The property that exposes it is named ActiveLinkcolor.
    ''' </summary>
    Private m_ActiveLinkColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 107, 166, 67)
    <Category("Text")> _
    <Description(" The ForeColor of the Text while the link is performing its actions.")> _
    <DefaultValue(GetType(System.Drawing.Color), "255, 107, 166, 67")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property ActiveLinkcolor() As System.Drawing.Color
        Get
            Return m_ActiveLinkColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_ActiveLinkColor = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing, so readers of Image must handle a menu item with no picture.
    ''' </summary>
    Private m_Image As System.Drawing.Image = Nothing
    <Category("Image")> _
    <Description("The Image to use upon the Menu Item.")> _
    <DefaultValue(GetType(System.Drawing.Image), Nothing)> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property Image() As System.Drawing.Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_Image = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    Private m_ImageAlign As ContentAlignment = ContentAlignment.TopCenter
    <Category("Image")> _
    <Description("Denotes where to align the image upon the Menu Item.")> _
    <DefaultValue(GetType(System.Drawing.ContentAlignment), "TopCenter")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property ImageAlign() As ContentAlignment
        Get
            Return m_ImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            m_ImageAlign = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Starts at 16 pixels; the setter stores any Integer it is given, including 0 or negative
    ''' values.
    ''' </summary>
    Private m_ImageSize As Integer = 16
    <Category("Image")> _
    <Description("The size, in pixels, in which to resample the Menu Item Image.")> _
    <DefaultValue(GetType(Integer), "16")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property ImageSize() As Integer
        Get
            Return m_ImageSize
        End Get
        Set(ByVal value As Integer)
            m_ImageSize = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Off by default, matching the "False" DefaultValue string.
    ''' </summary>
    Private m_ResizeImage As Boolean = False
    <Category("Image")> _
    <Description("Denotes whether or not to resize the Menu Item Image.")> _
    <DefaultValue(GetType(Boolean), "False")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property ResizeImage() As Boolean
        Get
            Return m_ResizeImage
        End Get
        Set(ByVal value As Boolean)
            m_ResizeImage = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' "255, 255, 255, 255" in the DefaultValue reads as opaque white: alpha, red, green and blue
    ''' all at 255.
    ''' </summary>
    Private m_BackColor As System.Drawing.Color = System.Drawing.Color.White
    <Category("Control")> _
    <Description("The background color of the Menu Item.")> _
    <DefaultValue(GetType(System.Drawing.Color), "255, 255, 255, 255")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property BackColor() As System.Drawing.Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            m_BackColor = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Starts at 40, matching the "40" DefaultValue string.
    ''' </summary>
    Private m_Height As Integer = 40
    <Category("Control")> _
    <Description("The height of the Menu Item.")> _
    <DefaultValue(GetType(Integer), "40")> _
    <Bindable(False)> _
    <Browsable(True)> _
    <DesignOnly(False)> _
    <[ReadOnly](False)> _
    Public Property Height() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal value As Integer)
            m_Height = value
            RaiseEvent PropertyChanged(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds a 9 point regular Tahoma measured in points. It writes the field directly, so no
    ''' PropertyChanged is raised while the object is constructed.
    ''' </summary>
    Public Sub New()
        m_Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point)
    End Sub

    ''' <summary>
    ''' Stores the caller's Font reference itself, so Font returns that same object. Passing Nothing
    ''' leaves Font as Nothing. All other fields keep their initializer values.
    ''' </summary>
    Public Sub New(ByVal font As System.Drawing.Font)
        m_Font = font
    End Sub
End Class
