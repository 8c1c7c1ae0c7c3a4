<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ltAlertItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ltAlertItem))
        Me.lblName = New System.Windows.Forms.Label()
        Me.pbxIcon = New System.Windows.Forms.PictureBox()
        Me.imgsMain = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Location = New System.Drawing.Point(22, 1)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(212, 20)
        Me.lblName.TabIndex = 0
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbxIcon
        '
        Me.pbxIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbxIcon.Location = New System.Drawing.Point(1, 1)
        Me.pbxIcon.Name = "pbxIcon"
        Me.pbxIcon.Size = New System.Drawing.Size(21, 20)
        Me.pbxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbxIcon.TabIndex = 1
        Me.pbxIcon.TabStop = False
        '
        'imgsMain
        '
        Me.imgsMain.ImageStream = CType(resources.GetObject("imgsMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgsMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imgsMain.Images.SetKeyName(0, "Information.ico")
        Me.imgsMain.Images.SetKeyName(1, "Error.ico")
        Me.imgsMain.Images.SetKeyName(2, "Minor.ico")
        Me.imgsMain.Images.SetKeyName(3, "Major.ico")
        Me.imgsMain.Images.SetKeyName(4, "Critical.ico")
        Me.imgsMain.Images.SetKeyName(5, "Critical.ico")
        '
        'ltAlertItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.pbxIcon)
        Me.Name = "ltAlertItem"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(235, 22)
        CType(Me.pbxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pbxIcon As System.Windows.Forms.PictureBox
    Friend WithEvents imgsMain As System.Windows.Forms.ImageList

End Class
