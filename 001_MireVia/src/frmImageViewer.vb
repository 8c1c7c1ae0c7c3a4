''' <summary>
''' Shows an image (network map, screenshot) at full size in a scrolling window; "Fit" scales it
''' to the window and "Save" writes it to a file.
''' </summary>
Public Class frmImageViewer
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlImage As System.Windows.Forms.Panel
    Friend WithEvents pbxImage As System.Windows.Forms.PictureBox
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnFit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton

    Public Sub New(ByVal image As Image)
        MyBase.New()
        InitializeComponent()
        pbxImage.Image = image
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlImage = New System.Windows.Forms.Panel()
        Me.pbxImage = New System.Windows.Forms.PictureBox()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnFit = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlImage.SuspendLayout()
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnFit, Me.btnSave})
        Me.tsTools.Name = "tsTools"
        Me.btnFit.CheckOnClick = True
        Me.btnFit.Name = "btnFit"
        Me.btnFit.Text = "Fit"
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "Save"
        Me.pnlImage.AutoScroll = True
        Me.pnlImage.Controls.Add(Me.pbxImage)
        Me.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImage.Name = "pnlImage"
        Me.pbxImage.Location = New System.Drawing.Point(0, 0)
        Me.pbxImage.Name = "pbxImage"
        Me.pbxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.pnlImage)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmImageViewer"
        Me.Text = "Image"
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlImage.ResumeLayout(False)
        Me.pnlImage.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub btnFit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFit.CheckedChanged
        If btnFit.Checked Then
            pbxImage.SizeMode = PictureBoxSizeMode.Zoom
            pbxImage.Dock = DockStyle.Fill
        Else
            pbxImage.Dock = DockStyle.None
            pbxImage.SizeMode = PictureBoxSizeMode.AutoSize
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If pbxImage.Image Is Nothing Then Exit Sub
        Using dlg As New SaveFileDialog With {.Filter = "PNG Image (*.png)|*.png|JPEG Image (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp", .FileName = Me.Text}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim format As Imaging.ImageFormat = Imaging.ImageFormat.Png
            Select Case dlg.FilterIndex
                Case 2 : format = Imaging.ImageFormat.Jpeg
                Case 3 : format = Imaging.ImageFormat.Bmp
            End Select
            pbxImage.Image.Save(dlg.FileName, format)
        End Using
    End Sub

End Class
