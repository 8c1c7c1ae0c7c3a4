Imports System.Drawing
Imports System.Windows.Forms

Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' One section of an antivirus policy in the list of sections: its title and description, a
    ''' box that switches it on or off, and a highlight when it is the section on display.
    ''' </summary>
    Public Class AvSectionControl
        Inherits UserControl

        Public Delegate Sub SectionEventHandler(sender As Object)

        ''' <summary>Raised when the section is clicked.</summary>
        Public Event OnControlTapped As SectionEventHandler
        ''' <summary>Raised when the on/off box changes.</summary>
        Public Event ActiveChanged As SectionEventHandler

        Private ReadOnly _active As New CheckBox With {.Dock = DockStyle.Left, .Width = 20}
        Private ReadOnly _title As New Label With {.Dock = DockStyle.Top, .Height = 18, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _description As New Label With {.Dock = DockStyle.Fill}
        Private _selected As Boolean

        Public Sub New()
            Height = 52
            Controls.Add(_description)
            Controls.Add(_title)
            Controls.Add(_active)
            AddHandler _active.CheckedChanged, Sub() RaiseEvent ActiveChanged(Me)
            For Each c As Control In New Control() {Me, _title, _description}
                AddHandler c.Click, Sub() RaiseEvent OnControlTapped(Me)
            Next
        End Sub

        Public Property Title As String
            Get
                Return _title.Text
            End Get
            Set(value As String)
                _title.Text = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description.Text
            End Get
            Set(value As String)
                _description.Text = value
            End Set
        End Property

        Public Property IsActive As Boolean
            Get
                Return _active.Checked
            End Get
            Set(value As Boolean)
                _active.Checked = value
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(value As Boolean)
                _selected = value
                BackColor = If(value, SystemColors.Highlight, SystemColors.Control)
                ForeColor = If(value, SystemColors.HighlightText, SystemColors.ControlText)
            End Set
        End Property
    End Class
End Namespace
