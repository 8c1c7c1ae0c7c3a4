<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadItem))
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.imgsMain = New System.Windows.Forms.ImageList(Me.components)
        Me.pbMain = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'tmrMain
        '
        Me.tmrMain.Enabled = True
        Me.tmrMain.Interval = 1000
        '
        'imgsMain
        '
        Me.imgsMain.ImageStream = CType(resources.GetObject("imgsMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsMain.Images.SetKeyName(0, "Loading01")
        Me.imgsMain.Images.SetKeyName(1, "Loading02")
        Me.imgsMain.Images.SetKeyName(2, "Loading03")
        Me.imgsMain.Images.SetKeyName(3, "Loading04")
        Me.imgsMain.Images.SetKeyName(4, "Loading05")
        '
        'pbMain
        '
        Me.pbMain.Location = New System.Drawing.Point(50, 36)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(105, 10)
        Me.pbMain.TabIndex = 0
        '
        'frmLoadItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(160, 50)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbMain)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoadItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tmrMain As System.Windows.Forms.Timer
    Friend WithEvents imgsMain As System.Windows.Forms.ImageList
    Friend WithEvents pbMain As System.Windows.Forms.ProgressBar
End Class
