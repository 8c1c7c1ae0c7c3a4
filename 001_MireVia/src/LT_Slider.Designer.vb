<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LT_Slider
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
        Me.pbxCanvas = New System.Windows.Forms.PictureBox()
        CType(Me.pbxCanvas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'pbxCanvas
        '
        Me.pbxCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxCanvas.Location = New System.Drawing.Point(0, 0)
        Me.pbxCanvas.Margin = New System.Windows.Forms.Padding(0)
        Me.pbxCanvas.Name = "pbxCanvas"
        Me.pbxCanvas.Size = New System.Drawing.Size(314, 21)
        Me.pbxCanvas.TabIndex = 0
        Me.pbxCanvas.TabStop = false
        '
        'LT_Slider
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.pbxCanvas)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "LT_Slider"
        Me.Size = New System.Drawing.Size(314, 21)
        CType(Me.pbxCanvas,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents pbxCanvas As System.Windows.Forms.PictureBox

End Class
