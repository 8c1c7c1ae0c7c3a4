<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PermissionsViewEdit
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
        Me.AddEditPermissionButton = New System.Windows.Forms.Button()
        Me.RemoveEditPermissionButton = New System.Windows.Forms.Button()
        Me.AddViewPermissionButton = New System.Windows.Forms.Button()
        Me.RemoveViewPermissionButton = New System.Windows.Forms.Button()
        Me.EditPermissionsListBox = New System.Windows.Forms.ListBox()
        Me.ViewPermissionsListBox = New System.Windows.Forms.ListBox()
        Me.EditPermissionListLabel = New System.Windows.Forms.Label()
        Me.ViewPermissionListLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddEditPermissionButton
        '
        Me.AddEditPermissionButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddEditPermissionButton.Location = New System.Drawing.Point(212, 152)
        Me.AddEditPermissionButton.Name = "AddEditPermissionButton"
        Me.AddEditPermissionButton.Size = New System.Drawing.Size(63, 24)
        Me.AddEditPermissionButton.TabIndex = 52
        Me.AddEditPermissionButton.Text = "Add"
        Me.AddEditPermissionButton.UseVisualStyleBackColor = True
        '
        'RemoveEditPermissionButton
        '
        Me.RemoveEditPermissionButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoveEditPermissionButton.Location = New System.Drawing.Point(146, 152)
        Me.RemoveEditPermissionButton.Name = "RemoveEditPermissionButton"
        Me.RemoveEditPermissionButton.Size = New System.Drawing.Size(60, 24)
        Me.RemoveEditPermissionButton.TabIndex = 51
        Me.RemoveEditPermissionButton.Text = "Remove"
        Me.RemoveEditPermissionButton.UseVisualStyleBackColor = True
        '
        'AddViewPermissionButton
        '
        Me.AddViewPermissionButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddViewPermissionButton.Location = New System.Drawing.Point(69, 152)
        Me.AddViewPermissionButton.Name = "AddViewPermissionButton"
        Me.AddViewPermissionButton.Size = New System.Drawing.Size(60, 24)
        Me.AddViewPermissionButton.TabIndex = 50
        Me.AddViewPermissionButton.Text = "Add"
        Me.AddViewPermissionButton.UseVisualStyleBackColor = True
        '
        'RemoveViewPermissionButton
        '
        Me.RemoveViewPermissionButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemoveViewPermissionButton.Location = New System.Drawing.Point(3, 152)
        Me.RemoveViewPermissionButton.Name = "RemoveViewPermissionButton"
        Me.RemoveViewPermissionButton.Size = New System.Drawing.Size(60, 24)
        Me.RemoveViewPermissionButton.TabIndex = 49
        Me.RemoveViewPermissionButton.Text = "Remove"
        Me.RemoveViewPermissionButton.UseVisualStyleBackColor = True
        '
        'EditPermissionsListBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.EditPermissionsListBox, 2)
        Me.EditPermissionsListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditPermissionsListBox.FormattingEnabled = True
        Me.EditPermissionsListBox.Location = New System.Drawing.Point(146, 18)
        Me.EditPermissionsListBox.Name = "EditPermissionsListBox"
        Me.EditPermissionsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.EditPermissionsListBox.Size = New System.Drawing.Size(129, 128)
        Me.EditPermissionsListBox.Sorted = True
        Me.EditPermissionsListBox.TabIndex = 48
        '
        'ViewPermissionsListBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ViewPermissionsListBox, 2)
        Me.ViewPermissionsListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewPermissionsListBox.FormattingEnabled = True
        Me.ViewPermissionsListBox.Location = New System.Drawing.Point(3, 18)
        Me.ViewPermissionsListBox.Name = "ViewPermissionsListBox"
        Me.ViewPermissionsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ViewPermissionsListBox.Size = New System.Drawing.Size(126, 128)
        Me.ViewPermissionsListBox.Sorted = True
        Me.ViewPermissionsListBox.TabIndex = 47
        '
        'EditPermissionListLabel
        '
        Me.EditPermissionListLabel.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.EditPermissionListLabel, 2)
        Me.EditPermissionListLabel.Location = New System.Drawing.Point(146, 0)
        Me.EditPermissionListLabel.Name = "EditPermissionListLabel"
        Me.EditPermissionListLabel.Size = New System.Drawing.Size(78, 13)
        Me.EditPermissionListLabel.TabIndex = 46
        Me.EditPermissionListLabel.Text = "Edit Permission"
        Me.EditPermissionListLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ViewPermissionListLabel
        '
        Me.ViewPermissionListLabel.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ViewPermissionListLabel, 2)
        Me.ViewPermissionListLabel.Location = New System.Drawing.Point(3, 0)
        Me.ViewPermissionListLabel.Name = "ViewPermissionListLabel"
        Me.ViewPermissionListLabel.Size = New System.Drawing.Size(83, 13)
        Me.ViewPermissionListLabel.TabIndex = 45
        Me.ViewPermissionListLabel.Text = "View Permission"
        Me.ViewPermissionListLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ViewPermissionListLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.AddViewPermissionButton, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.AddEditPermissionButton, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.EditPermissionListLabel, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.RemoveEditPermissionButton, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ViewPermissionsListBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.EditPermissionsListBox, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RemoveViewPermissionButton, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(278, 179)
        Me.TableLayoutPanel1.TabIndex = 53
        '
        'PermissionsViewEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "PermissionsViewEdit"
        Me.Size = New System.Drawing.Size(278, 179)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AddEditPermissionButton As System.Windows.Forms.Button
    Friend WithEvents RemoveEditPermissionButton As System.Windows.Forms.Button
    Friend WithEvents AddViewPermissionButton As System.Windows.Forms.Button
    Friend WithEvents RemoveViewPermissionButton As System.Windows.Forms.Button
    Friend WithEvents EditPermissionsListBox As System.Windows.Forms.ListBox
    Friend WithEvents ViewPermissionsListBox As System.Windows.Forms.ListBox
    Friend WithEvents EditPermissionListLabel As System.Windows.Forms.Label
    Friend WithEvents ViewPermissionListLabel As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
