Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommonConfig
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
        Me.SsoPanel = New System.Windows.Forms.Panel()
        Me.AllowLocalCheckBox = New System.Windows.Forms.CheckBox()
        Me.FolderSelector1 = New MireVia.SSO.Controls.FolderSelector()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProviderPicker1 = New MireVia.SSO.Controls.ProviderPicker()
        Me.SsoPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SsoPanel
        '
        Me.SsoPanel.Controls.Add(Me.AllowLocalCheckBox)
        Me.SsoPanel.Controls.Add(Me.FolderSelector1)
        Me.SsoPanel.Controls.Add(Me.Label3)
        Me.SsoPanel.Controls.Add(Me.Label2)
        Me.SsoPanel.Location = New System.Drawing.Point(3, 73)
        Me.SsoPanel.Name = "SsoPanel"
        Me.SsoPanel.Size = New System.Drawing.Size(557, 358)
        Me.SsoPanel.TabIndex = 5
        '
        'AllowLocalCheckBox
        '
        Me.AllowLocalCheckBox.AutoSize = True
        Me.AllowLocalCheckBox.Location = New System.Drawing.Point(6, 338)
        Me.AllowLocalCheckBox.Name = "AllowLocalCheckBox"
        Me.AllowLocalCheckBox.Size = New System.Drawing.Size(322, 17)
        Me.AllowLocalCheckBox.TabIndex = 3
        Me.AllowLocalCheckBox.Text = "Allow local logins while profiles are linked to VelriRen SSO"
        Me.AllowLocalCheckBox.UseVisualStyleBackColor = True
        '
        'FolderSelector1
        '
        Me.FolderSelector1.Location = New System.Drawing.Point(3, 29)
        Me.FolderSelector1.Name = "FolderSelector1"
        Me.FolderSelector1.Size = New System.Drawing.Size(255, 328)
        Me.FolderSelector1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(551, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Selected users will be enabled for VelriRen SSO; all others will continue to " &
    "use their local Automate credentials."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Users"
        '
        'ProviderPicker1
        '
        Me.ProviderPicker1.Location = New System.Drawing.Point(-1, 4)
        Me.ProviderPicker1.Name = "ProviderPicker1"
        Me.ProviderPicker1.Size = New System.Drawing.Size(180, 68)
        Me.ProviderPicker1.TabIndex = 8
        '
        'CommonConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SsoPanel)
        Me.Controls.Add(Me.ProviderPicker1)
        Me.Name = "CommonConfig"
        Me.Size = New System.Drawing.Size(563, 434)
        Me.SsoPanel.ResumeLayout(False)
        Me.SsoPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SsoPanel As Panel
    Friend WithEvents AllowLocalCheckBox As CheckBox
    Friend WithEvents FolderSelector1 As FolderSelector
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ProviderPicker1 As ProviderPicker
End Class
End Namespace
