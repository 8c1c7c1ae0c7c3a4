<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoading
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents imgLoading As System.Windows.Forms.ImageList
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents pbDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus3 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoading))
        Me.imgLoading = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblStatus1 = New System.Windows.Forms.Label()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.lblStatus3 = New System.Windows.Forms.Label()
        Me.pbDownload = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'imgLoading
        '
        Me.imgLoading.ImageStream = CType(resources.GetObject("imgLoading.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLoading.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLoading.Images.SetKeyName(0, "")
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(4, 137)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(271, 37)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "The Quick Brown Fox Chased the Lazy Dog" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Downloading File"
        '
        'lblStatus1
        '
        Me.lblStatus1.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus1.ForeColor = System.Drawing.Color.White
        Me.lblStatus1.Location = New System.Drawing.Point(60, 91)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(170, 13)
        Me.lblStatus1.TabIndex = 4
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus1.Visible = False
        '
        'lblStatus2
        '
        Me.lblStatus2.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus2.ForeColor = System.Drawing.Color.White
        Me.lblStatus2.Location = New System.Drawing.Point(60, 106)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(170, 14)
        Me.lblStatus2.TabIndex = 5
        Me.lblStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus2.Visible = False
        '
        'lblStatus3
        '
        Me.lblStatus3.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus3.ForeColor = System.Drawing.Color.White
        Me.lblStatus3.Location = New System.Drawing.Point(60, 76)
        Me.lblStatus3.Name = "lblStatus3"
        Me.lblStatus3.Size = New System.Drawing.Size(137, 13)
        Me.lblStatus3.TabIndex = 6
        Me.lblStatus3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus3.Visible = False
        '
        'pbDownload
        '
        Me.pbDownload.Location = New System.Drawing.Point(144, 154)
        Me.pbDownload.Name = "pbDownload"
        Me.pbDownload.Size = New System.Drawing.Size(100, 10)
        Me.pbDownload.TabIndex = 7
        Me.pbDownload.Value = 50
        Me.pbDownload.Visible = False
        '
        'frmLoading
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(422, 167)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbDownload)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblStatus3)
        Me.Controls.Add(Me.lblStatus2)
        Me.Controls.Add(Me.lblStatus1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLoading"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)

    End Sub

End Class
