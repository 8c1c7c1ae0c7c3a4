<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DalteVo
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlCanvas = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlCanvas
        '
        Me.pnlCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCanvas.Location = New System.Drawing.Point(0, 0)
        Me.pnlCanvas.Name = "pnlCanvas"
        Me.pnlCanvas.Size = New System.Drawing.Size(206, 84)
        Me.pnlCanvas.TabIndex = 0
        '
        'DalteVo
        '
        Me.Controls.Add(Me.pnlCanvas)
        Me.DoubleBuffered = True
        Me.Name = "DalteVo"
        Me.Size = New System.Drawing.Size(206, 84)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCanvas As Panel
End Class
