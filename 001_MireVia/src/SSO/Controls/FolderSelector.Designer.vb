Imports System.ComponentModel
Namespace SSO.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderSelector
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.SelectNoneButton = New System.Windows.Forms.Button()
        Me.FolderListBox = New CustomCheckedListBox()
        Me.SuspendLayout()
        '
        'SelectAllButton
        '
        Me.SelectAllButton.Location = New System.Drawing.Point(3, 3)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(74, 23)
        Me.SelectAllButton.TabIndex = 0
        Me.SelectAllButton.Text = "Select All"
        Me.SelectAllButton.UseVisualStyleBackColor = True
        '
        'SelectNoneButton
        '
        Me.SelectNoneButton.Location = New System.Drawing.Point(82, 3)
        Me.SelectNoneButton.Name = "SelectNoneButton"
        Me.SelectNoneButton.Size = New System.Drawing.Size(74, 23)
        Me.SelectNoneButton.TabIndex = 1
        Me.SelectNoneButton.Text = "Clear All"
        Me.SelectNoneButton.UseVisualStyleBackColor = True
        '
        'FolderListBox
        '
        Me.FolderListBox.BackColor = System.Drawing.Color.White
        Me.FolderListBox.CheckOnClick = True
        Me.FolderListBox.FormattingEnabled = True
        Me.FolderListBox.Location = New System.Drawing.Point(3, 32)
        Me.FolderListBox.Name = "FolderListBox"
        Me.FolderListBox.ScrollAlwaysVisible = True
        Me.FolderListBox.Size = New System.Drawing.Size(206, 274)
        Me.FolderListBox.TabIndex = 2
        '
        'FolderSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FolderListBox)
        Me.Controls.Add(Me.SelectNoneButton)
        Me.Controls.Add(Me.SelectAllButton)
        Me.Name = "FolderSelector"
        Me.Size = New System.Drawing.Size(212, 310)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SelectAllButton As Button
    Friend WithEvents SelectNoneButton As Button
    Friend WithEvents FolderListBox As CustomCheckedListBox
End Class
End Namespace
