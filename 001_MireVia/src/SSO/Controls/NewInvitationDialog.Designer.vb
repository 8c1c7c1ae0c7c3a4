Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewInvitationDialog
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TokenTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FolderSelector1 = New MireVia.SSO.Controls.FolderSelector()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 45)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Users that have not already received invitations in the folders selected below wi" &
    "ll be submitted to the user portal to receive invitations so they can create the" &
    "ir VelriRen accounts."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(9, 408)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(149, 13)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Request a Registration Token"
        '
        'TokenTextBox
        '
        Me.TokenTextBox.Location = New System.Drawing.Point(10, 427)
        Me.TokenTextBox.Multiline = True
        Me.TokenTextBox.Name = "TokenTextBox"
        Me.TokenTextBox.Size = New System.Drawing.Size(291, 87)
        Me.TokenTextBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 365)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(291, 39)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "The following link will take you to the VelriRen SSO signup page. Please reque" &
    "st a registration token, copy it, return to this page and to paste it in the tok" &
    "en field below."
        '
        'SubmitButton
        '
        Me.SubmitButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.SubmitButton.Location = New System.Drawing.Point(202, 528)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(99, 23)
        Me.SubmitButton.TabIndex = 5
        Me.SubmitButton.Text = "Submit Invitations"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(97, 528)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(99, 23)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'FolderSelector1
        '
        Me.FolderSelector1.Location = New System.Drawing.Point(10, 52)
        Me.FolderSelector1.Name = "FolderSelector1"
        Me.FolderSelector1.Size = New System.Drawing.Size(212, 310)
        Me.FolderSelector1.TabIndex = 1
        '
        'NewInvitationDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(315, 563)
        Me.ControlBox = False
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SubmitButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TokenTextBox)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.FolderSelector1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewInvitationDialog"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invite Users"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents FolderSelector1 As FolderSelector
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents TokenTextBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents SubmitButton As Button
    Friend WithEvents CancelButton As Button
End Class
End Namespace
