Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitialInvitationDialog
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
        Me.FolderSelector1 = New MireVia.SSO.Controls.FolderSelector()
        Me.SkipButton = New System.Windows.Forms.Button()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Users in the folders selected below will be submitted to the VelriRen portal t" &
    "o receive invitations so they can create their VelriRen accounts."
        '
        'FolderSelector1
        '
        Me.FolderSelector1.Location = New System.Drawing.Point(12, 54)
        Me.FolderSelector1.Name = "FolderSelector1"
        Me.FolderSelector1.Size = New System.Drawing.Size(212, 310)
        Me.FolderSelector1.TabIndex = 1
        '
        'SkipButton
        '
        Me.SkipButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SkipButton.Location = New System.Drawing.Point(12, 370)
        Me.SkipButton.Name = "SkipButton"
        Me.SkipButton.Size = New System.Drawing.Size(141, 23)
        Me.SkipButton.TabIndex = 2
        Me.SkipButton.Text = "Skip Submitting Invitations"
        Me.SkipButton.UseVisualStyleBackColor = True
        '
        'SubmitButton
        '
        Me.SubmitButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.SubmitButton.Location = New System.Drawing.Point(159, 370)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(141, 23)
        Me.SubmitButton.TabIndex = 3
        Me.SubmitButton.Text = "Submit Invitations"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'InitialInvitationDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 403)
        Me.ControlBox = False
        Me.Controls.Add(Me.SubmitButton)
        Me.Controls.Add(Me.SkipButton)
        Me.Controls.Add(Me.FolderSelector1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InitialInvitationDialog"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invite Users"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents FolderSelector1 As FolderSelector
    Friend WithEvents SkipButton As Button
    Friend WithEvents SubmitButton As Button
End Class
End Namespace
