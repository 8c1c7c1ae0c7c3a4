' Stand-in for the Crystal Reports WinForms viewer (CrystalDecisions.Windows.Forms): it shows the
' summary of the ReportDocument given as ReportSource (report, selection, parameters) under a
' line that says the report is not rendered by this stand-in.
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _text As New System.Windows.Forms.TextBox With {
            .Multiline = True, .ReadOnly = True, .Dock = System.Windows.Forms.DockStyle.Fill,
            .ScrollBars = System.Windows.Forms.ScrollBars.Both, .WordWrap = False}
        Private _reportSource As Object

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property ShowExportButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True

        Public Property ReportSource As Object
            Get
                Return _reportSource
            End Get
            Set(value As Object)
                _reportSource = value
                Dim document = TryCast(value, ReportDocument)
                If document Is Nothing Then
                    _text.Text = String.Empty
                Else
                    _text.Lines = document.GetSummaryLines().ToArray()
                End If
            End Set
        End Property
    End Class
End Namespace
