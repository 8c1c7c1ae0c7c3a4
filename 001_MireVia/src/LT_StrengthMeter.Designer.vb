<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LT_StrengthMeter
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
        Me.pbxMeter = New System.Windows.Forms.PictureBox()
        CType(Me.pbxMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxMeter
        '
        Me.pbxMeter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxMeter.Location = New System.Drawing.Point(0, 0)
        Me.pbxMeter.Name = "pbxMeter"
        Me.pbxMeter.Size = New System.Drawing.Size(254, 27)
        Me.pbxMeter.TabIndex = 0
        Me.pbxMeter.TabStop = False
        '
        'LT_StrengthMeter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pbxMeter)
        Me.Name = "LT_StrengthMeter"
        Me.Size = New System.Drawing.Size(254, 27)
        CType(Me.pbxMeter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxMeter As System.Windows.Forms.PictureBox
End Class
