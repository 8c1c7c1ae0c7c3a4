<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserPicturesControl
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
		Me.Label1 = New System.Windows.Forms.Label()
		Me.UserImagePictureBox = New System.Windows.Forms.PictureBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.UserImageComboBox = New System.Windows.Forms.ComboBox()
		Me.UploadButton = New System.Windows.Forms.Button()
		CType(Me.UserImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(24, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(299, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Use this screen to configure Web Control Center user avatars."
		'
		'UserImagePictureBox
		'
		Me.UserImagePictureBox.Location = New System.Drawing.Point(27, 74)
		Me.UserImagePictureBox.Name = "UserImagePictureBox"
		Me.UserImagePictureBox.Size = New System.Drawing.Size(88, 88)
		Me.UserImagePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.UserImagePictureBox.TabIndex = 4
		Me.UserImagePictureBox.TabStop = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(192, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(36, 13)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "Image"
		'
		'UserImageComboBox
		'
		Me.UserImageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.UserImageComboBox.FormattingEnabled = True
		Me.UserImageComboBox.Location = New System.Drawing.Point(195, 112)
		Me.UserImageComboBox.Name = "UserImageComboBox"
		Me.UserImageComboBox.Size = New System.Drawing.Size(190, 21)
		Me.UserImageComboBox.TabIndex = 9
		'
		'UploadButton
		'
		Me.UploadButton.Location = New System.Drawing.Point(310, 139)
		Me.UploadButton.Name = "UploadButton"
		Me.UploadButton.Size = New System.Drawing.Size(75, 23)
		Me.UploadButton.TabIndex = 11
		Me.UploadButton.Text = "Upload..."
		Me.UploadButton.UseVisualStyleBackColor = True
		'
		'UserPicturesControl
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.UploadButton)
		Me.Controls.Add(Me.UserImageComboBox)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.UserImagePictureBox)
		Me.Controls.Add(Me.Label1)
		Me.Name = "UserPicturesControl"
		Me.Size = New System.Drawing.Size(749, 498)
		CType(Me.UserImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents UserImagePictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents UserImageComboBox As System.Windows.Forms.ComboBox
	Friend WithEvents UploadButton As System.Windows.Forms.Button

End Class
