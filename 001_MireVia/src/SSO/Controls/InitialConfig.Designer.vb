Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitialConfig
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
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TokenTextBox = New System.Windows.Forms.TextBox()
        Me.TokenPanel = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CommonConfig1 = New MireVia.SSO.Controls.CommonConfig()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.TokenPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(101, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(64, 32)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(171, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(64, 32)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Token"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(27, 13)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(252, 13)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Request a setup token from the VelriRen portal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(280, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "and paste it below."
        '
        'TokenTextBox
        '
        Me.TokenTextBox.Location = New System.Drawing.Point(30, 29)
        Me.TokenTextBox.Multiline = True
        Me.TokenTextBox.Name = "TokenTextBox"
        Me.TokenTextBox.Size = New System.Drawing.Size(522, 95)
        Me.TokenTextBox.TabIndex = 6
        '
        'TokenPanel
        '
        Me.TokenPanel.Controls.Add(Me.ErrorLabel)
        Me.TokenPanel.Controls.Add(Me.TokenTextBox)
        Me.TokenPanel.Controls.Add(Me.Label1)
        Me.TokenPanel.Controls.Add(Me.Label2)
        Me.TokenPanel.Controls.Add(Me.LinkLabel1)
        Me.TokenPanel.Location = New System.Drawing.Point(-5, 443)
        Me.TokenPanel.Name = "TokenPanel"
        Me.TokenPanel.Padding = New System.Windows.Forms.Padding(24, 0, 0, 0)
        Me.TokenPanel.Size = New System.Drawing.Size(552, 149)
        Me.TokenPanel.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SaveButton)
        Me.Panel1.Controls.Add(Me.CancelButton)
        Me.Panel1.Location = New System.Drawing.Point(369, 604)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(238, 32)
        Me.Panel1.TabIndex = 8
        '
        'CommonConfig1
        '
        Me.CommonConfig1.AutoSize = True
        Me.CommonConfig1.Location = New System.Drawing.Point(15, 3)
        Me.CommonConfig1.Name = "CommonConfig1"
        Me.CommonConfig1.Size = New System.Drawing.Size(563, 434)
        Me.CommonConfig1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CommonConfig1)
        Me.Panel2.Controls.Add(Me.TokenPanel)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(24, 0, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(604, 595)
        Me.Panel2.TabIndex = 9
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Location = New System.Drawing.Point(27, 127)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(98, 13)
        Me.ErrorLabel.TabIndex = 8
        Me.ErrorLabel.Text = "error text goes here"
        '
        'InitialConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "InitialConfig"
        Me.Size = New System.Drawing.Size(610, 639)
        Me.TokenPanel.ResumeLayout(False)
        Me.TokenPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CommonConfig1 As CommonConfig
    Friend WithEvents CancelButton As Button
    Friend WithEvents SaveButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents TokenTextBox As TextBox
    Friend WithEvents TokenPanel As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ErrorLabel As Label
End Class
End Namespace
