<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteParts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtEditField As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents PartsMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents QuotesMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lstPartQuotes As System.Windows.Forms.ListView
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblPageCount As System.Windows.Forms.Label
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents txtCurPage As System.Windows.Forms.TextBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblCurPage As System.Windows.Forms.Label
    Friend WithEvents chkComplete As System.Windows.Forms.CheckBox
    Friend WithEvents bntFilter As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuoteParts))
        Me.lstPartQuotes = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PartsMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkComplete = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.bntFilter = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblPageCount = New System.Windows.Forms.Label()
        Me.btnForward = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.txtCurPage = New System.Windows.Forms.TextBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblCurPage = New System.Windows.Forms.Label()
        Me.txtEditField = New System.Windows.Forms.TextBox()
        Me.QuotesMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstPartQuotes
        '
        Me.lstPartQuotes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstPartQuotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPartQuotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPartQuotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPartQuotes.FullRowSelect = True
        Me.lstPartQuotes.GridLines = True
        Me.lstPartQuotes.Location = New System.Drawing.Point(0, 0)
        Me.lstPartQuotes.MultiSelect = False
        Me.lstPartQuotes.Name = "lstPartQuotes"
        Me.lstPartQuotes.Size = New System.Drawing.Size(730, 383)
        Me.lstPartQuotes.SmallImageList = Me.ImageList1
        Me.lstPartQuotes.TabIndex = 1
        Me.lstPartQuotes.UseCompatibleStateImageBehavior = False
        Me.lstPartQuotes.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "parts.png")
        Me.ImageList1.Images.SetKeyName(1, "partonOrder.png")
        Me.ImageList1.Images.SetKeyName(2, "partarrived.png")
        Me.ImageList1.Images.SetKeyName(3, "partordered.png")
        Me.ImageList1.Images.SetKeyName(4, "quotes.png")
        Me.ImageList1.Images.SetKeyName(5, "QuoteSent.png")
        Me.ImageList1.Images.SetKeyName(6, "QuoteDenied.png")
        Me.ImageList1.Images.SetKeyName(7, "QuoteFinished.png")
        '
        'PartsMenu
        '
        Me.PartsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Text = "Refresh"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "Open Ticket"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "Comment"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "Parts on Order"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "Parts Arrived"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lstPartQuotes)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.txtEditField)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(730, 414)
        Me.Panel2.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkComplete)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtFromDate)
        Me.Panel1.Controls.Add(Me.bntFilter)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 383)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(730, 31)
        Me.Panel1.TabIndex = 3
        '
        'chkComplete
        '
        Me.chkComplete.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkComplete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkComplete.Location = New System.Drawing.Point(280, 5)
        Me.chkComplete.Name = "chkComplete"
        Me.chkComplete.Size = New System.Drawing.Size(126, 21)
        Me.chkComplete.TabIndex = 5
        Me.chkComplete.Text = "Show Completed"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(525, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 21)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "From:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFromDate
        '
        Me.txtFromDate.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtFromDate.Location = New System.Drawing.Point(561, 5)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFromDate.TabIndex = 9
        '
        'bntFilter
        '
        Me.bntFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.bntFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bntFilter.Location = New System.Drawing.Point(650, 5)
        Me.bntFilter.Name = "bntFilter"
        Me.bntFilter.Size = New System.Drawing.Size(75, 21)
        Me.bntFilter.TabIndex = 8
        Me.bntFilter.Text = "Refresh"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblPageCount)
        Me.Panel3.Controls.Add(Me.btnForward)
        Me.Panel3.Controls.Add(Me.Splitter1)
        Me.Panel3.Controls.Add(Me.txtCurPage)
        Me.Panel3.Controls.Add(Me.Splitter2)
        Me.Panel3.Controls.Add(Me.btnBack)
        Me.Panel3.Controls.Add(Me.lblCurPage)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(5, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(275, 21)
        Me.Panel3.TabIndex = 4
        '
        'lblPageCount
        '
        Me.lblPageCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPageCount.Location = New System.Drawing.Point(156, 0)
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(39, 21)
        Me.lblPageCount.TabIndex = 4
        Me.lblPageCount.Text = "99"
        Me.lblPageCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnForward
        '
        Me.btnForward.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnForward.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnForward.Location = New System.Drawing.Point(135, 0)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(21, 21)
        Me.btnForward.TabIndex = 2
        Me.btnForward.Text = ">"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(132, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 21)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'txtCurPage
        '
        Me.txtCurPage.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtCurPage.Location = New System.Drawing.Point(101, 0)
        Me.txtCurPage.Name = "txtCurPage"
        Me.txtCurPage.Size = New System.Drawing.Size(31, 20)
        Me.txtCurPage.TabIndex = 1
        Me.txtCurPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(98, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 21)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        '
        'btnBack
        '
        Me.btnBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Location = New System.Drawing.Point(77, 0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(21, 21)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "<"
        '
        'lblCurPage
        '
        Me.lblCurPage.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCurPage.Location = New System.Drawing.Point(0, 0)
        Me.lblCurPage.Name = "lblCurPage"
        Me.lblCurPage.Size = New System.Drawing.Size(77, 21)
        Me.lblCurPage.TabIndex = 3
        Me.lblCurPage.Text = "Current Page"
        Me.lblCurPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEditField
        '
        Me.txtEditField.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditField.Location = New System.Drawing.Point(420, 287)
        Me.txtEditField.Name = "txtEditField"
        Me.txtEditField.Size = New System.Drawing.Size(100, 13)
        Me.txtEditField.TabIndex = 2
        Me.txtEditField.Visible = False
        '
        'QuotesMenu
        '
        Me.QuotesMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem3, Me.MenuItem4, Me.MenuItem11})
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.Text = "Refresh"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "Open Ticket"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "Comment"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "Quote Sent"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "Quote Approved"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "Quote Declined"
        '
        'frmQuoteParts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(730, 414)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmQuoteParts"
        Me.Tag = "Config"
        Me.Text = "Config"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
