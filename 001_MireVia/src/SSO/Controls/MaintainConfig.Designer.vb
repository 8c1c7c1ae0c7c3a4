Imports System.ComponentModel
Imports System.Windows.Forms
Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MaintainConfig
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
        Me.InviteButton = New System.Windows.Forms.Button()
        Me.ManageButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RegistrationLabel = New System.Windows.Forms.Label()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.CommonConfig1 = New MireVia.SSO.Controls.CommonConfig()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BottomPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'InviteButton
        '
        Me.InviteButton.AutoSize = True
        Me.InviteButton.Location = New System.Drawing.Point(3, 3)
        Me.InviteButton.Name = "InviteButton"
        Me.InviteButton.Size = New System.Drawing.Size(244, 23)
        Me.InviteButton.TabIndex = 2
        Me.InviteButton.Text = "invite"
        Me.InviteButton.UseVisualStyleBackColor = True
        '
        'ManageButton
        '
        Me.ManageButton.Location = New System.Drawing.Point(253, 3)
        Me.ManageButton.Name = "ManageButton"
        Me.ManageButton.Size = New System.Drawing.Size(166, 23)
        Me.ManageButton.TabIndex = 3
        Me.ManageButton.Text = "manage"
        Me.ManageButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Registration Date and Time"
        '
        'RegistrationLabel
        '
        Me.RegistrationLabel.AutoSize = True
        Me.RegistrationLabel.Location = New System.Drawing.Point(3, 57)
        Me.RegistrationLabel.Name = "RegistrationLabel"
        Me.RegistrationLabel.Size = New System.Drawing.Size(85, 13)
        Me.RegistrationLabel.TabIndex = 5
        Me.RegistrationLabel.Text = "Registered on ..."
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.InviteButton)
        Me.BottomPanel.Controls.Add(Me.ManageButton)
        Me.BottomPanel.Controls.Add(Me.Label1)
        Me.BottomPanel.Controls.Add(Me.RegistrationLabel)
        Me.BottomPanel.Location = New System.Drawing.Point(20, 432)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(552, 127)
        Me.BottomPanel.TabIndex = 6
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(75, 3)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(64, 32)
        Me.SaveButton.TabIndex = 8
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(3, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(64, 32)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'CommonConfig1
        '
        Me.CommonConfig1.Location = New System.Drawing.Point(15, 3)
        Me.CommonConfig1.Name = "CommonConfig1"
        Me.CommonConfig1.Size = New System.Drawing.Size(557, 434)
        Me.CommonConfig1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CommonConfig1)
        Me.Panel1.Controls.Add(Me.BottomPanel)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(617, 565)
        Me.Panel1.TabIndex = 9
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.SaveButton)
        Me.Panel2.Controls.Add(Me.CancelButton)
        Me.Panel2.Location = New System.Drawing.Point(478, 572)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(142, 37)
        Me.Panel2.TabIndex = 10
        '
        'MaintainConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MaintainConfig"
        Me.Size = New System.Drawing.Size(626, 615)
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CommonConfig1 As CommonConfig
    Friend WithEvents InviteButton As Button
    Friend WithEvents ManageButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents RegistrationLabel As Label
    Friend WithEvents BottomPanel As Panel
    Friend WithEvents SaveButton As Button
    Friend WithEvents CancelButton As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
End Class
End Namespace
