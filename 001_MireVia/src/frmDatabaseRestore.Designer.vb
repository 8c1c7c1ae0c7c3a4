<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseRestore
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseRestore))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkAdvanced = New System.Windows.Forms.CheckBox()
        Me.txtTablebase = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnScanBackup = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtBackupFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lstTables = New System.Windows.Forms.ListView()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btnCheckTables = New System.Windows.Forms.Button()
        Me.btnRestoreDefault = New System.Windows.Forms.Button()
        Me.btnMountTable = New System.Windows.Forms.Button()
        Me.btnRestoreTable = New System.Windows.Forms.Button()
        Me.lstBackupRecords = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkInsertIgnore = New System.Windows.Forms.CheckBox()
        Me.btnRestoreRecord = New System.Windows.Forms.Button()
        Me.chkCreateNew = New System.Windows.Forms.CheckBox()
        Me.cbxBackupFiles = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnMountBackup = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnLoadBackup = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.gbxBackupInfo = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.gbxBackupTables = New System.Windows.Forms.GroupBox()
        Me.gbxBackupRecords = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Panel1.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.Panel6.SuspendLayout
        Me.Panel3.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.Panel4.SuspendLayout
        Me.gbxBackupInfo.SuspendLayout
        Me.Panel5.SuspendLayout
        Me.gbxBackupTables.SuspendLayout
        Me.gbxBackupRecords.SuspendLayout
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        Me.SplitContainer2.Panel1.SuspendLayout
        Me.SplitContainer2.Panel2.SuspendLayout
        Me.SplitContainer2.SuspendLayout
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkAdvanced)
        Me.Panel1.Controls.Add(Me.txtTablebase)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(399, 23)
        Me.Panel1.TabIndex = 0
        '
        'chkAdvanced
        '
        Me.chkAdvanced.AutoSize = true
        Me.chkAdvanced.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAdvanced.Location = New System.Drawing.Point(294, 0)
        Me.chkAdvanced.Name = "chkAdvanced"
        Me.chkAdvanced.Size = New System.Drawing.Size(105, 23)
        Me.chkAdvanced.TabIndex = 3
        Me.chkAdvanced.Text = "Advanced Mode"
        Me.chkAdvanced.UseVisualStyleBackColor = true
        '
        'txtTablebase
        '
        Me.txtTablebase.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtTablebase.Location = New System.Drawing.Point(83, 0)
        Me.txtTablebase.Name = "txtTablebase"
        Me.txtTablebase.Size = New System.Drawing.Size(100, 20)
        Me.txtTablebase.TabIndex = 5
        Me.txtTablebase.Text = "Tablebase"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 23)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Work Folder"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnScanBackup
        '
        Me.btnScanBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnScanBackup.Location = New System.Drawing.Point(3, 62)
        Me.btnScanBackup.Name = "btnScanBackup"
        Me.btnScanBackup.Size = New System.Drawing.Size(399, 23)
        Me.btnScanBackup.TabIndex = 4
        Me.btnScanBackup.Text = "Scan Backup Folder"
        Me.btnScanBackup.UseVisualStyleBackColor = true
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Location = New System.Drawing.Point(324, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBackupFolder.Location = New System.Drawing.Point(83, 0)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.Size = New System.Drawing.Size(241, 20)
        Me.txtBackupFolder.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Backup Folder"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lstTables)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(572, 208)
        Me.Panel2.TabIndex = 1
        '
        'lstTables
        '
        Me.lstTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTables.FullRowSelect = true
        Me.lstTables.HideSelection = false
        Me.lstTables.Location = New System.Drawing.Point(0, 0)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(412, 208)
        Me.lstTables.TabIndex = 0
        Me.lstTables.UseCompatibleStateImageBehavior = false
        Me.lstTables.View = System.Windows.Forms.View.List
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnCheckTables)
        Me.Panel6.Controls.Add(Me.btnRestoreDefault)
        Me.Panel6.Controls.Add(Me.btnMountTable)
        Me.Panel6.Controls.Add(Me.btnRestoreTable)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(412, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(160, 208)
        Me.Panel6.TabIndex = 4
        '
        'btnCheckTables
        '
        Me.btnCheckTables.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnCheckTables.Location = New System.Drawing.Point(0, 69)
        Me.btnCheckTables.Name = "btnCheckTables"
        Me.btnCheckTables.Size = New System.Drawing.Size(160, 23)
        Me.btnCheckTables.TabIndex = 3
        Me.btnCheckTables.Text = "Check Tables"
        Me.btnCheckTables.UseVisualStyleBackColor = true
        '
        'btnRestoreDefault
        '
        Me.btnRestoreDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRestoreDefault.Location = New System.Drawing.Point(0, 46)
        Me.btnRestoreDefault.Name = "btnRestoreDefault"
        Me.btnRestoreDefault.Size = New System.Drawing.Size(160, 23)
        Me.btnRestoreDefault.TabIndex = 2
        Me.btnRestoreDefault.Text = "Restore Defaults"
        Me.btnRestoreDefault.UseVisualStyleBackColor = true
        '
        'btnMountTable
        '
        Me.btnMountTable.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnMountTable.Location = New System.Drawing.Point(0, 23)
        Me.btnMountTable.Name = "btnMountTable"
        Me.btnMountTable.Size = New System.Drawing.Size(160, 23)
        Me.btnMountTable.TabIndex = 1
        Me.btnMountTable.Text = "Restore Individual Records"
        Me.btnMountTable.UseVisualStyleBackColor = true
        '
        'btnRestoreTable
        '
        Me.btnRestoreTable.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRestoreTable.Location = New System.Drawing.Point(0, 0)
        Me.btnRestoreTable.Name = "btnRestoreTable"
        Me.btnRestoreTable.Size = New System.Drawing.Size(160, 23)
        Me.btnRestoreTable.TabIndex = 0
        Me.btnRestoreTable.Text = "Restore All Table Data"
        Me.btnRestoreTable.UseVisualStyleBackColor = true
        '
        'lstBackupRecords
        '
        Me.lstBackupRecords.CheckBoxes = true
        Me.lstBackupRecords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstBackupRecords.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstBackupRecords.FullRowSelect = true
        Me.lstBackupRecords.GridLines = true
        Me.lstBackupRecords.HideSelection = false
        Me.lstBackupRecords.Location = New System.Drawing.Point(0, 0)
        Me.lstBackupRecords.MultiSelect = false
        Me.lstBackupRecords.Name = "lstBackupRecords"
        Me.lstBackupRecords.Size = New System.Drawing.Size(692, 525)
        Me.lstBackupRecords.TabIndex = 2
        Me.lstBackupRecords.UseCompatibleStateImageBehavior = false
        Me.lstBackupRecords.View = System.Windows.Forms.View.Details
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkInsertIgnore)
        Me.Panel3.Controls.Add(Me.btnRestoreRecord)
        Me.Panel3.Controls.Add(Me.lstBackupRecords)
        Me.Panel3.Controls.Add(Me.chkCreateNew)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1001, 525)
        Me.Panel3.TabIndex = 2
        '
        'chkInsertIgnore
        '
        Me.chkInsertIgnore.AutoSize = true
        Me.chkInsertIgnore.Location = New System.Drawing.Point(698, 29)
        Me.chkInsertIgnore.Name = "chkInsertIgnore"
        Me.chkInsertIgnore.Size = New System.Drawing.Size(142, 17)
        Me.chkInsertIgnore.TabIndex = 4
        Me.chkInsertIgnore.Text = "Insert Only Missing Items"
        Me.chkInsertIgnore.UseVisualStyleBackColor = true
        '
        'btnRestoreRecord
        '
        Me.btnRestoreRecord.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRestoreRecord.Location = New System.Drawing.Point(692, 0)
        Me.btnRestoreRecord.Name = "btnRestoreRecord"
        Me.btnRestoreRecord.Size = New System.Drawing.Size(309, 23)
        Me.btnRestoreRecord.TabIndex = 3
        Me.btnRestoreRecord.Text = "Restore Checked Records"
        Me.btnRestoreRecord.UseVisualStyleBackColor = true
        '
        'chkCreateNew
        '
        Me.chkCreateNew.AutoSize = true
        Me.chkCreateNew.Location = New System.Drawing.Point(698, 52)
        Me.chkCreateNew.Name = "chkCreateNew"
        Me.chkCreateNew.Size = New System.Drawing.Size(110, 17)
        Me.chkCreateNew.TabIndex = 2
        Me.chkCreateNew.Text = "Create New Items"
        Me.chkCreateNew.UseVisualStyleBackColor = true
        '
        'cbxBackupFiles
        '
        Me.cbxBackupFiles.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxBackupFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBackupFiles.FormattingEnabled = true
        Me.cbxBackupFiles.Items.AddRange(New Object() {"Current Backup"})
        Me.cbxBackupFiles.Location = New System.Drawing.Point(83, 0)
        Me.cbxBackupFiles.Name = "cbxBackupFiles"
        Me.cbxBackupFiles.Size = New System.Drawing.Size(121, 21)
        Me.cbxBackupFiles.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 23)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Backup Files"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMountBackup
        '
        Me.btnMountBackup.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMountBackup.Enabled = false
        Me.btnMountBackup.Location = New System.Drawing.Point(204, 0)
        Me.btnMountBackup.Name = "btnMountBackup"
        Me.btnMountBackup.Size = New System.Drawing.Size(83, 23)
        Me.btnMountBackup.TabIndex = 9
        Me.btnMountBackup.Text = "Load Backup"
        Me.btnMountBackup.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLoadBackup)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 85)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Backup Location"
        '
        'btnLoadBackup
        '
        Me.btnLoadBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnLoadBackup.Location = New System.Drawing.Point(3, 37)
        Me.btnLoadBackup.Name = "btnLoadBackup"
        Me.btnLoadBackup.Size = New System.Drawing.Size(399, 23)
        Me.btnLoadBackup.TabIndex = 5
        Me.btnLoadBackup.Text = "Load Backup Information"
        Me.btnLoadBackup.UseVisualStyleBackColor = true
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtBackupFolder)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(399, 21)
        Me.Panel4.TabIndex = 4
        '
        'gbxBackupInfo
        '
        Me.gbxBackupInfo.Controls.Add(Me.btnScanBackup)
        Me.gbxBackupInfo.Controls.Add(Me.Panel5)
        Me.gbxBackupInfo.Controls.Add(Me.Panel1)
        Me.gbxBackupInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbxBackupInfo.Enabled = false
        Me.gbxBackupInfo.Location = New System.Drawing.Point(5, 90)
        Me.gbxBackupInfo.Name = "gbxBackupInfo"
        Me.gbxBackupInfo.Size = New System.Drawing.Size(405, 114)
        Me.gbxBackupInfo.TabIndex = 4
        Me.gbxBackupInfo.TabStop = false
        Me.gbxBackupInfo.Text = "Backup Information"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnMountBackup)
        Me.Panel5.Controls.Add(Me.cbxBackupFiles)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 39)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(399, 23)
        Me.Panel5.TabIndex = 5
        '
        'gbxBackupTables
        '
        Me.gbxBackupTables.Controls.Add(Me.Panel2)
        Me.gbxBackupTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxBackupTables.Enabled = false
        Me.gbxBackupTables.Location = New System.Drawing.Point(5, 5)
        Me.gbxBackupTables.Name = "gbxBackupTables"
        Me.gbxBackupTables.Size = New System.Drawing.Size(578, 227)
        Me.gbxBackupTables.TabIndex = 5
        Me.gbxBackupTables.TabStop = false
        Me.gbxBackupTables.Text = "Backup Tables"
        '
        'gbxBackupRecords
        '
        Me.gbxBackupRecords.Controls.Add(Me.Panel3)
        Me.gbxBackupRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxBackupRecords.Enabled = false
        Me.gbxBackupRecords.Location = New System.Drawing.Point(5, 5)
        Me.gbxBackupRecords.Name = "gbxBackupRecords"
        Me.gbxBackupRecords.Size = New System.Drawing.Size(1007, 544)
        Me.gbxBackupRecords.TabIndex = 6
        Me.gbxBackupRecords.TabStop = false
        Me.gbxBackupRecords.Text = "Backup Records"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbxBackupInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gbxBackupTables)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.SplitContainer1.Size = New System.Drawing.Size(1007, 237)
        Me.SplitContainer1.SplitterDistance = 415
        Me.SplitContainer1.TabIndex = 7
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Panel1.Padding = New System.Windows.Forms.Padding(5)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbxBackupRecords)
        Me.SplitContainer2.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.SplitContainer2.Size = New System.Drawing.Size(1017, 805)
        Me.SplitContainer2.SplitterDistance = 247
        Me.SplitContainer2.TabIndex = 8
        '
        'frmDatabaseRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1017, 805)
        Me.Controls.Add(Me.SplitContainer2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmDatabaseRestore"
        Me.Text = "Restore Database Data"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.Panel2.ResumeLayout(false)
        Me.Panel6.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        Me.Panel3.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        Me.gbxBackupInfo.ResumeLayout(false)
        Me.Panel5.ResumeLayout(false)
        Me.gbxBackupTables.ResumeLayout(false)
        Me.gbxBackupRecords.ResumeLayout(false)
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        Me.SplitContainer1.ResumeLayout(false)
        Me.SplitContainer2.Panel1.ResumeLayout(false)
        Me.SplitContainer2.Panel2.ResumeLayout(false)
        Me.SplitContainer2.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnScanBackup As System.Windows.Forms.Button
    Friend WithEvents chkAdvanced As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtBackupFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstBackupRecords As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstTables As System.Windows.Forms.ListView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkCreateNew As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestoreTable As System.Windows.Forms.Button
    Friend WithEvents txtTablebase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnMountTable As System.Windows.Forms.Button
    Friend WithEvents btnRestoreRecord As System.Windows.Forms.Button
    Friend WithEvents cbxBackupFiles As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnMountBackup As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoadBackup As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents gbxBackupInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents gbxBackupTables As System.Windows.Forms.GroupBox
    Friend WithEvents gbxBackupRecords As System.Windows.Forms.GroupBox
    Friend WithEvents chkInsertIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnRestoreDefault As System.Windows.Forms.Button
    Friend WithEvents btnCheckTables As System.Windows.Forms.Button

End Class
