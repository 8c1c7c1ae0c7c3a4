' Stand-in for the Visio Viewer ActiveX control (AxVisioViewer.AxViewer). There is no ActiveX here,
' so this plain stand-in takes the drawing file set in SRC and shows its name and size with a line
' saying the drawing is not rendered by this stand-in.
Namespace AxVisioViewer
    Public Class AxViewer
        Inherits System.Windows.Forms.UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _label As New System.Windows.Forms.Label With {
            .Dock = System.Windows.Forms.DockStyle.Fill,
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Private _src As String

        Public Sub New()
            Controls.Add(_label)
        End Sub

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property Zoom As Double

        ''' <summary>The drawing file shown; Nothing until one is set.</summary>
        Public Property SRC As String
            Get
                Return _src
            End Get
            Set(value As String)
                _src = value
                If String.IsNullOrEmpty(value) Then
                    _label.Text = String.Empty
                ElseIf System.IO.File.Exists(value) Then
                    _label.Text = "Visio Viewer stand-in: the drawing is not rendered here." & vbCrLf &
                                  System.IO.Path.GetFileName(value) & " (" & New System.IO.FileInfo(value).Length & " bytes)"
                Else
                    _label.Text = "Visio Viewer stand-in: drawing not found: " & value
                End If
            End Set
        End Property

        ''' <summary>Lets go of the drawing shown (the file may then be deleted).</summary>
        Public Sub Unload()
            _src = Nothing
            _label.Text = String.Empty
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class
End Namespace
