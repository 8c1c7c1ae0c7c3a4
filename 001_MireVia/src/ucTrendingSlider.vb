''' <summary>
''' Picks the smoothing constant of a trending monitor (0 to 1): a small value follows the long
''' trend, a large one the latest samples.
''' </summary>
Public Class ucTrendingSlider
    Inherits System.Windows.Forms.UserControl


    Friend WithEvents tbCoefficient As System.Windows.Forms.TrackBar
    Friend WithEvents lblSlow As System.Windows.Forms.Label
    Friend WithEvents lblFast As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbCoefficient = New System.Windows.Forms.TrackBar()
        Me.lblSlow = New System.Windows.Forms.Label()
        Me.lblFast = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        CType(Me.tbCoefficient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.tbCoefficient.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbCoefficient.Minimum = 1
        Me.tbCoefficient.Maximum = 100
        Me.tbCoefficient.TickFrequency = 10
        Me.tbCoefficient.Value = 50
        Me.tbCoefficient.Name = "tbCoefficient"
        Me.lblSlow.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSlow.Text = "Long trend"
        Me.lblSlow.Width = 80
        Me.lblFast.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblFast.Text = "Latest samples"
        Me.lblFast.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFast.Width = 90
        Me.lblValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblSlow)
        Me.Controls.Add(Me.lblFast)
        Me.Controls.Add(Me.tbCoefficient)
        Me.Name = "ucTrendingSlider"
        Me.Size = New System.Drawing.Size(300, 64)
        CType(Me.tbCoefficient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The smoothing constant, from 0.01 to 1 in steps of 0.01.
    ''' </summary>
    Public Property SelectedCoefficient As Double
        Get
            Return tbCoefficient.Value / 100.0R
        End Get
        Set(value As Double)
            tbCoefficient.Value = CInt(Math.Max(tbCoefficient.Minimum, Math.Min(tbCoefficient.Maximum, Math.Round(value * 100))))
            lblValue.Text = SelectedCoefficient.ToString("0.00")
        End Set
    End Property

    Private Sub tbCoefficient_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCoefficient.ValueChanged
        lblValue.Text = SelectedCoefficient.ToString("0.00")
    End Sub

End Class
