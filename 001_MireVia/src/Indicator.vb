Imports System.Drawing.Drawing2D

''' <summary>
''' On/off indicator bar (e.g. the virus scanner's on-access state): the on colour when
''' installed and on, the off colour hatched when installed and off, grey when not installed.
''' </summary>
Public Class Indicator
    Inherits System.Windows.Forms.Control

    Private m_isInstalled As Boolean
    Private m_isON As Boolean
    Private m_onColor As Color = Color.LimeGreen
    Private m_offColor As Color = Color.Red
    Private m_Hatch As HatchStyle = HatchStyle.LightDownwardDiagonal

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property isInstalled As Boolean
        Get
            Return m_isInstalled
        End Get
        Set(value As Boolean)
            m_isInstalled = value
            Invalidate()
        End Set
    End Property

    Public Property isON As Boolean
        Get
            Return m_isON
        End Get
        Set(value As Boolean)
            m_isON = value
            Invalidate()
        End Set
    End Property

    Public Property onColor As Color
        Get
            Return m_onColor
        End Get
        Set(value As Color)
            m_onColor = value
            Invalidate()
        End Set
    End Property

    Public Property offColor As Color
        Get
            Return m_offColor
        End Get
        Set(value As Color)
            m_offColor = value
            Invalidate()
        End Set
    End Property

    Public Property Hatch As HatchStyle
        Get
            Return m_Hatch
        End Get
        Set(value As HatchStyle)
            m_Hatch = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim caption As String
        If Not m_isInstalled Then
            e.Graphics.Clear(BackColor)
            caption = "Not Installed"
        ElseIf m_isON Then
            Using b As New SolidBrush(m_onColor)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            caption = "ON"
        Else
            Using b As New HatchBrush(m_Hatch, m_offColor, BackColor)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            caption = "OFF"
        End If
        TextRenderer.DrawText(e.Graphics, caption, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
