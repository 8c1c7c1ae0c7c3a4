<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PermissionsDetailEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OuterGroupBox = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UserClassesGroupBox = New System.Windows.Forms.GroupBox()
        Me.UserClassesListBox = New System.Windows.Forms.ListBox()
        Me.EditUserClassesMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoChangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PermissionsTypesGroupBox = New System.Windows.Forms.GroupBox()
        Me.PermGroupsTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.OuterGroupBox.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.UserClassesGroupBox.SuspendLayout()
        Me.EditUserClassesMenuStrip.SuspendLayout()
        Me.PermissionsTypesGroupBox.SuspendLayout()
        Me.PermGroupsTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'OuterGroupBox
        '
        Me.OuterGroupBox.Controls.Add(Me.SplitContainer1)
        Me.OuterGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.OuterGroupBox.Name = "OuterGroupBox"
        Me.OuterGroupBox.Size = New System.Drawing.Size(581, 310)
        Me.OuterGroupBox.TabIndex = 0
        Me.OuterGroupBox.TabStop = False
        Me.OuterGroupBox.Text = "Permissions"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UserClassesGroupBox)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PermissionsTypesGroupBox)
        Me.SplitContainer1.Size = New System.Drawing.Size(575, 291)
        Me.SplitContainer1.SplitterDistance = 157
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 0
        '
        'UserClassesGroupBox
        '
        Me.UserClassesGroupBox.Controls.Add(Me.UserClassesListBox)
        Me.UserClassesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserClassesGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.UserClassesGroupBox.Name = "UserClassesGroupBox"
        Me.UserClassesGroupBox.Padding = New System.Windows.Forms.Padding(6, 6, 6, 7)
        Me.UserClassesGroupBox.Size = New System.Drawing.Size(157, 291)
        Me.UserClassesGroupBox.TabIndex = 0
        Me.UserClassesGroupBox.TabStop = False
        Me.UserClassesGroupBox.Text = "User Classes"
        '
        'UserClassesListBox
        '
        Me.UserClassesListBox.ContextMenuStrip = Me.EditUserClassesMenuStrip
        Me.UserClassesListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserClassesListBox.FormattingEnabled = True
        Me.UserClassesListBox.IntegralHeight = False
        Me.UserClassesListBox.Location = New System.Drawing.Point(6, 19)
        Me.UserClassesListBox.Name = "UserClassesListBox"
        Me.UserClassesListBox.Size = New System.Drawing.Size(145, 265)
        Me.UserClassesListBox.TabIndex = 0
        '
        'EditUserClassesMenuStrip
        '
        Me.EditUserClassesMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearToolStripMenuItem, Me.UndoChangesToolStripMenuItem})
        Me.EditUserClassesMenuStrip.Name = "EditUserClassesMenuStrip"
        Me.EditUserClassesMenuStrip.Size = New System.Drawing.Size(174, 92)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ClearToolStripMenuItem.Text = "Clear Inheritance"
        '
        'UndoChangesToolStripMenuItem
        '
        Me.UndoChangesToolStripMenuItem.Name = "UndoChangesToolStripMenuItem"
        Me.UndoChangesToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.UndoChangesToolStripMenuItem.Text = "Undo Changes"
        '
        'PermissionsTypesGroupBox
        '
        Me.PermissionsTypesGroupBox.Controls.Add(Me.PermGroupsTabControl)
        Me.PermissionsTypesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PermissionsTypesGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.PermissionsTypesGroupBox.Name = "PermissionsTypesGroupBox"
        Me.PermissionsTypesGroupBox.Padding = New System.Windows.Forms.Padding(6)
        Me.PermissionsTypesGroupBox.Size = New System.Drawing.Size(412, 291)
        Me.PermissionsTypesGroupBox.TabIndex = 0
        Me.PermissionsTypesGroupBox.TabStop = False
        Me.PermissionsTypesGroupBox.Text = "Permission Types"
        '
        'PermGroupsTabControl
        '
        Me.PermGroupsTabControl.Controls.Add(Me.TabPage1)
        Me.PermGroupsTabControl.Controls.Add(Me.TabPage2)
        Me.PermGroupsTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PermGroupsTabControl.Location = New System.Drawing.Point(6, 19)
        Me.PermGroupsTabControl.Name = "PermGroupsTabControl"
        Me.PermGroupsTabControl.SelectedIndex = 0
        Me.PermGroupsTabControl.Size = New System.Drawing.Size(400, 266)
        Me.PermGroupsTabControl.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(392, 240)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(392, 240)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PermissionsDetailEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OuterGroupBox)
        Me.Name = "PermissionsDetailEdit"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(587, 316)
        Me.OuterGroupBox.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.UserClassesGroupBox.ResumeLayout(False)
        Me.EditUserClassesMenuStrip.ResumeLayout(False)
        Me.PermissionsTypesGroupBox.ResumeLayout(False)
        Me.PermGroupsTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OuterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UserClassesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UserClassesListBox As System.Windows.Forms.ListBox
    Friend WithEvents PermissionsTypesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PermGroupsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents EditUserClassesMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoChangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
