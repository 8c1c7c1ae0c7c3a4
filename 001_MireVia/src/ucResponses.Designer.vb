<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucResponses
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
        Me.lstQuestions = New System.Windows.Forms.ListView()
        Me.colID = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colQuestion = New System.Windows.Forms.ColumnHeader()
        Me.lstResponses = New System.Windows.Forms.ListView()
        Me.txtQuestion = New System.Windows.Forms.RichTextBox()
        Me.pnlQuestions = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.tsResponses = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.PlainTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.lblResponses = New System.Windows.Forms.ToolStripLabel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.msgMain = New MireVia.ucMessage()
        Me.pnlQuestions.SuspendLayout()
        Me.tsResponses.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstQuestions
        '
        Me.lstQuestions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colID, Me.colName, Me.colQuestion})
        Me.lstQuestions.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstQuestions.FullRowSelect = True
        Me.lstQuestions.Location = New System.Drawing.Point(0, 25)
        Me.lstQuestions.Name = "lstQuestions"
        Me.lstQuestions.ShowItemToolTips = True
        Me.lstQuestions.Size = New System.Drawing.Size(462, 120)
        Me.lstQuestions.TabIndex = 0
        Me.lstQuestions.UseCompatibleStateImageBehavior = False
        Me.lstQuestions.View = System.Windows.Forms.View.Details
        Me.lstQuestions.Visible = False
        '
        'colID
        '
        Me.colID.Text = "ID"
        Me.colID.Width = 0
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 100
        '
        'colQuestion
        '
        Me.colQuestion.Text = "Question"
        Me.colQuestion.Width = 300
        '
        'lstResponses
        '
        Me.lstResponses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResponses.FullRowSelect = True
        Me.lstResponses.Location = New System.Drawing.Point(0, 184)
        Me.lstResponses.Name = "lstResponses"
        Me.lstResponses.ShowItemToolTips = True
        Me.lstResponses.Size = New System.Drawing.Size(462, 213)
        Me.lstResponses.TabIndex = 3
        Me.lstResponses.UseCompatibleStateImageBehavior = False
        Me.lstResponses.View = System.Windows.Forms.View.Details
        '
        'txtQuestion
        '
        Me.txtQuestion.BackColor = System.Drawing.SystemColors.Window
        Me.txtQuestion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtQuestion.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtQuestion.Location = New System.Drawing.Point(0, 148)
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.ReadOnly = True
        Me.txtQuestion.Size = New System.Drawing.Size(462, 36)
        Me.txtQuestion.TabIndex = 2
        Me.txtQuestion.Text = ""
        Me.txtQuestion.Visible = False
        '
        'pnlQuestions
        '
        Me.pnlQuestions.Controls.Add(Me.lstResponses)
        Me.pnlQuestions.Controls.Add(Me.txtQuestion)
        Me.pnlQuestions.Controls.Add(Me.Splitter2)
        Me.pnlQuestions.Controls.Add(Me.lstQuestions)
        Me.pnlQuestions.Controls.Add(Me.tsResponses)
        Me.pnlQuestions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlQuestions.Location = New System.Drawing.Point(0, 203)
        Me.pnlQuestions.Name = "pnlQuestions"
        Me.pnlQuestions.Size = New System.Drawing.Size(462, 397)
        Me.pnlQuestions.TabIndex = 10
        Me.pnlQuestions.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 145)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(462, 3)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = False
        '
        'tsResponses
        '
        Me.tsResponses.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsResponses.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.btnExport, Me.btnPrint, Me.lblResponses})
        Me.tsResponses.Location = New System.Drawing.Point(0, 0)
        Me.tsResponses.Name = "tsResponses"
        Me.tsResponses.Size = New System.Drawing.Size(462, 25)
        Me.tsResponses.TabIndex = 4
        Me.tsResponses.Text = "ToolStrip1"
        '
        'btnRefresh
        '
        Me.btnRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnRefresh.Image = My.Resources.Resources.Refresh_16x16
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(66, 22)
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.ToolTipText = "Refresh" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to refresh the responses"
        '
        'btnExport
        '
        Me.btnExport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlainTextToolStripMenuItem, Me.ExcelToolStripMenuItem})
        Me.btnExport.Image = My.Resources.Resources.Save
        Me.btnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(150, 22)
        Me.btnExport.Text = "Export the Responses"
        Me.btnExport.Visible = False
        '
        'PlainTextToolStripMenuItem
        '
        Me.PlainTextToolStripMenuItem.Name = "PlainTextToolStripMenuItem"
        Me.PlainTextToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PlainTextToolStripMenuItem.Text = "Plain Text"
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExcelToolStripMenuItem.Text = "Excel"
        '
        'btnPrint
        '
        Me.btnPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPrint.Image = My.Resources.Resources.fileprint
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(130, 22)
        Me.btnPrint.Text = "Print the Responses"
        '
        'lblResponses
        '
        Me.lblResponses.Name = "lblResponses"
        Me.lblResponses.Size = New System.Drawing.Size(62, 22)
        Me.lblResponses.Text = "Responses"
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 200)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(462, 3)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        Me.Splitter1.Visible = False
        '
        'msgMain
        '
        Me.msgMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.msgMain.Location = New System.Drawing.Point(0, 0)
        Me.msgMain.MinimumSize = New System.Drawing.Size(250, 200)
        Me.msgMain.Name = "msgMain"
        Me.msgMain.ShowQuestions = False
        Me.msgMain.Size = New System.Drawing.Size(462, 200)
        Me.msgMain.TabIndex = 11
        Me.msgMain.Visible = False
        '
        'ucResponses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlQuestions)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.msgMain)
        Me.MinimumSize = New System.Drawing.Size(0, 350)
        Me.Name = "ucResponses"
        Me.Size = New System.Drawing.Size(462, 600)
        Me.pnlQuestions.ResumeLayout(False)
        Me.pnlQuestions.PerformLayout()
        Me.tsResponses.ResumeLayout(False)
        Me.tsResponses.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstQuestions As System.Windows.Forms.ListView
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuestion As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstResponses As System.Windows.Forms.ListView
    Friend WithEvents txtQuestion As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlQuestions As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents tsResponses As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents PlainTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msgMain As MireVia.ucMessage
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblResponses As System.Windows.Forms.ToolStripLabel

End Class
