<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewAlert))
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.txtAlert = New System.Windows.Forms.TextBox()
        Me.lblAlert_Source = New System.Windows.Forms.Label()
        Me.lblAlert_Header = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAlert_Ignore = New System.Windows.Forms.ToolStripButton()
        Me.btnAlert_Delete = New System.Windows.Forms.ToolStripButton()
        Me.btnAlert_CreateTicket = New System.Windows.Forms.ToolStripButton()
        Me.btnAlert_OpenComputer = New System.Windows.Forms.ToolStripButton()
        Me.btnAlert_OpenLocation = New System.Windows.Forms.ToolStripButton()
        Me.btnAlert_OpenClient = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain.Size = New System.Drawing.Size(498, 322)
        Me.pnlMain.TabIndex = 0
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.txtAlert)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblAlert_Source)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblAlert_Header)
        Me.ToolStripContainer1.ContentPanel.Padding = New System.Windows.Forms.Padding(2)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(498, 297)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(498, 322)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'txtAlert
        '
        Me.txtAlert.AcceptsReturn = True
        Me.txtAlert.AcceptsTab = True
        Me.txtAlert.BackColor = System.Drawing.SystemColors.Window
        Me.txtAlert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlert.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlert.Location = New System.Drawing.Point(2, 38)
        Me.txtAlert.Multiline = True
        Me.txtAlert.Name = "txtAlert"
        Me.txtAlert.ReadOnly = True
        Me.txtAlert.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAlert.Size = New System.Drawing.Size(494, 257)
        Me.txtAlert.TabIndex = 1
        '
        'lblAlert_Source
        '
        Me.lblAlert_Source.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlert_Source.Location = New System.Drawing.Point(2, 20)
        Me.lblAlert_Source.Name = "lblAlert_Source"
        Me.lblAlert_Source.Size = New System.Drawing.Size(494, 18)
        Me.lblAlert_Source.TabIndex = 2
        '
        'lblAlert_Header
        '
        Me.lblAlert_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlert_Header.Location = New System.Drawing.Point(2, 2)
        Me.lblAlert_Header.Name = "lblAlert_Header"
        Me.lblAlert_Header.Size = New System.Drawing.Size(494, 18)
        Me.lblAlert_Header.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAlert_Ignore, Me.btnAlert_Delete, Me.btnAlert_CreateTicket, Me.btnAlert_OpenComputer, Me.btnAlert_OpenLocation, Me.btnAlert_OpenClient})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(498, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 0
        '
        'btnAlert_Ignore
        '
        Me.btnAlert_Ignore.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_Ignore.Image = CType(resources.GetObject("btnAlert_Ignore.Image"), System.Drawing.Image)
        Me.btnAlert_Ignore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_Ignore.Name = "btnAlert_Ignore"
        Me.btnAlert_Ignore.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_Ignore.Text = "Ignore Alert"
        Me.btnAlert_Ignore.ToolTipText = "Ignore this Alert"
        '
        'btnAlert_Delete
        '
        Me.btnAlert_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_Delete.Image = CType(resources.GetObject("btnAlert_Delete.Image"), System.Drawing.Image)
        Me.btnAlert_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_Delete.Name = "btnAlert_Delete"
        Me.btnAlert_Delete.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_Delete.Text = "Delete Alert"
        Me.btnAlert_Delete.ToolTipText = "Delete this Alert"
        '
        'btnAlert_CreateTicket
        '
        Me.btnAlert_CreateTicket.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_CreateTicket.Enabled = False
        Me.btnAlert_CreateTicket.Image = Global.MireVia.My.Resources.Resources.Tickets_CreateNew
        Me.btnAlert_CreateTicket.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_CreateTicket.Name = "btnAlert_CreateTicket"
        Me.btnAlert_CreateTicket.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_CreateTicket.Text = "Create Ticket"
        Me.btnAlert_CreateTicket.ToolTipText = "Create a Ticket"
        '
        'btnAlert_OpenComputer
        '
        Me.btnAlert_OpenComputer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_OpenComputer.Enabled = False
        Me.btnAlert_OpenComputer.Image = CType(resources.GetObject("btnAlert_OpenComputer.Image"), System.Drawing.Image)
        Me.btnAlert_OpenComputer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_OpenComputer.Name = "btnAlert_OpenComputer"
        Me.btnAlert_OpenComputer.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_OpenComputer.Text = "Open Computer"
        Me.btnAlert_OpenComputer.ToolTipText = "Open the Computer"
        '
        'btnAlert_OpenLocation
        '
        Me.btnAlert_OpenLocation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_OpenLocation.Enabled = False
        Me.btnAlert_OpenLocation.Image = Global.MireVia.My.Resources.Resources.Location
        Me.btnAlert_OpenLocation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_OpenLocation.Name = "btnAlert_OpenLocation"
        Me.btnAlert_OpenLocation.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_OpenLocation.Text = "Open Location"
        Me.btnAlert_OpenLocation.ToolTipText = "Open the Location"
        '
        'btnAlert_OpenClient
        '
        Me.btnAlert_OpenClient.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAlert_OpenClient.Enabled = False
        Me.btnAlert_OpenClient.Image = Global.MireVia.My.Resources.Resources.Client
        Me.btnAlert_OpenClient.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlert_OpenClient.Name = "btnAlert_OpenClient"
        Me.btnAlert_OpenClient.Size = New System.Drawing.Size(23, 22)
        Me.btnAlert_OpenClient.Text = "Open Client"
        Me.btnAlert_OpenClient.ToolTipText = "Open the Client"
        '
        'frmViewAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(498, 322)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "frmViewAlert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alert"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAlert_Ignore As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlert_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlert_CreateTicket As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlert_OpenComputer As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtAlert As System.Windows.Forms.TextBox
    Friend WithEvents lblAlert_Header As System.Windows.Forms.Label
    Friend WithEvents lblAlert_Source As System.Windows.Forms.Label
    Friend WithEvents btnAlert_OpenLocation As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAlert_OpenClient As System.Windows.Forms.ToolStripButton

End Class
