Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProviderPicker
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SsoRadio = New System.Windows.Forms.RadioButton()
        Me.LocalRadio = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SsoRadio)
        Me.Panel1.Controls.Add(Me.LocalRadio)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 63)
        Me.Panel1.TabIndex = 1
        '
        'SsoRadio
        '
        Me.SsoRadio.AutoSize = True
        Me.SsoRadio.Location = New System.Drawing.Point(7, 39)
        Me.SsoRadio.Name = "SsoRadio"
        Me.SsoRadio.Size = New System.Drawing.Size(153, 17)
        Me.SsoRadio.TabIndex = 2
        Me.SsoRadio.TabStop = True
        Me.SsoRadio.Text = "VelriRen SSO Service"
        Me.SsoRadio.UseVisualStyleBackColor = True
        '
        'LocalRadio
        '
        Me.LocalRadio.AutoSize = True
        Me.LocalRadio.Location = New System.Drawing.Point(7, 16)
        Me.LocalRadio.Name = "LocalRadio"
        Me.LocalRadio.Size = New System.Drawing.Size(148, 17)
        Me.LocalRadio.TabIndex = 1
        Me.LocalRadio.TabStop = True
        Me.LocalRadio.Text = "Local Automate Database"
        Me.LocalRadio.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Identification Provider"
        '
        'ProviderPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ProviderPicker"
        Me.Size = New System.Drawing.Size(180, 68)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SsoRadio As RadioButton
    Friend WithEvents LocalRadio As RadioButton
    Friend WithEvents Label1 As Label
End Class
End Namespace
