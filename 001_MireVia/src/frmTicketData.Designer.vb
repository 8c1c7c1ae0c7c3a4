Partial Class frmTicketData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHrs As System.Windows.Forms.TextBox
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents Editor As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents imlTicketData As System.Windows.Forms.ImageList
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents lblCCLabel As System.Windows.Forms.Label
    Friend WithEvents lblToLabel As System.Windows.Forms.Label
    Friend WithEvents lblFromLabel As System.Windows.Forms.Label
    Friend WithEvents lblAttachLabel As System.Windows.Forms.Label
    Friend WithEvents lblAttach As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents tbControl As System.Windows.Forms.ToolBar
    Friend WithEvents tbbSend As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbAttach As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtMins As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxTimeCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTicketData))
        Me.Editor = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHrs = New System.Windows.Forms.TextBox()
        Me.lblAttach = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMins = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxTimeCategory = New System.Windows.Forms.ComboBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.tbControl = New System.Windows.Forms.ToolBar()
        Me.tbbSend = New System.Windows.Forms.ToolBarButton()
        Me.tbbAttach = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.imlTicketData = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblAttachLabel = New System.Windows.Forms.Label()
        Me.lblSubjectLabel = New System.Windows.Forms.Label()
        Me.lblCCLabel = New System.Windows.Forms.Label()
        Me.lblToLabel = New System.Windows.Forms.Label()
        Me.lblFromLabel = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'Editor
        '
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Location = New System.Drawing.Point(0, 117)
        Me.Editor.MaxLength = 0
        Me.Editor.Multiline = True
        Me.Editor.Name = "Editor"
        Me.Editor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Editor.Size = New System.Drawing.Size(504, 230)
        Me.Editor.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblSubject)
        Me.Panel1.Controls.Add(Me.lblCC)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Controls.Add(Me.lblFrom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(56, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(448, 89)
        Me.Panel1.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.txtHrs)
        Me.Panel2.Controls.Add(Me.lblAttach)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtMins)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.cbxTimeCategory)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 64)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(448, 24)
        Me.Panel2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label3.Location = New System.Drawing.Point(143, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Time"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHrs
        '
        Me.txtHrs.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtHrs.Location = New System.Drawing.Point(199, 1)
        Me.txtHrs.Name = "txtHrs"
        Me.txtHrs.Size = New System.Drawing.Size(24, 20)
        Me.txtHrs.TabIndex = 1
        Me.txtHrs.Text = "0"
        Me.txtHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAttach
        '
        Me.lblAttach.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAttach.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAttach.Location = New System.Drawing.Point(0, 1)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(223, 23)
        Me.lblAttach.TabIndex = 0
        Me.lblAttach.Visible = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(223, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = ":"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMins
        '
        Me.txtMins.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtMins.Location = New System.Drawing.Point(238, 1)
        Me.txtMins.Name = "txtMins"
        Me.txtMins.Size = New System.Drawing.Size(24, 20)
        Me.txtMins.TabIndex = 2
        Me.txtMins.Text = "0"
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(262, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 23)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Status"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxTimeCategory
        '
        Me.cbxTimeCategory.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbxTimeCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTimeCategory.Location = New System.Drawing.Point(310, 1)
        Me.cbxTimeCategory.Name = "cbxTimeCategory"
        Me.cbxTimeCategory.Size = New System.Drawing.Size(138, 21)
        Me.cbxTimeCategory.TabIndex = 3
        '
        'lblSubject
        '
        Me.lblSubject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSubject.Location = New System.Drawing.Point(0, 48)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(448, 16)
        Me.lblSubject.TabIndex = 3
        '
        'lblCC
        '
        Me.lblCC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCC.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCC.Location = New System.Drawing.Point(0, 32)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(448, 16)
        Me.lblCC.TabIndex = 2
        '
        'lblTo
        '
        Me.lblTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTo.Location = New System.Drawing.Point(0, 16)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(448, 16)
        Me.lblTo.TabIndex = 1
        '
        'lblFrom
        '
        Me.lblFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFrom.Location = New System.Drawing.Point(0, 0)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(448, 16)
        Me.lblFrom.TabIndex = 0
        '
        'tbControl
        '
        Me.tbControl.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbSend, Me.tbbAttach, Me.ToolBarButton1})
        Me.tbControl.DropDownArrows = True
        Me.tbControl.ImageList = Me.imlTicketData
        Me.tbControl.Location = New System.Drawing.Point(0, 0)
        Me.tbControl.Name = "tbControl"
        Me.tbControl.ShowToolTips = True
        Me.tbControl.Size = New System.Drawing.Size(504, 28)
        Me.tbControl.TabIndex = 8
        Me.tbControl.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbbSend
        '
        Me.tbbSend.ImageIndex = 0
        Me.tbbSend.Name = "tbbSend"
        Me.tbbSend.Text = "Send"
        Me.tbbSend.ToolTipText = "Use F6 to Save."
        '
        'tbbAttach
        '
        Me.tbbAttach.ImageIndex = 2
        Me.tbbAttach.Name = "tbbAttach"
        Me.tbbAttach.Text = "Attach"
        Me.tbbAttach.ToolTipText = "Add Attachment to this message"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 3
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "Cancel"
        '
        'imlTicketData
        '
        Me.imlTicketData.ImageStream = CType(resources.GetObject("imlTicketData.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTicketData.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTicketData.Images.SetKeyName(0, "")
        Me.imlTicketData.Images.SetKeyName(1, "")
        Me.imlTicketData.Images.SetKeyName(2, "")
        Me.imlTicketData.Images.SetKeyName(3, "")
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblAttachLabel)
        Me.Panel3.Controls.Add(Me.lblSubjectLabel)
        Me.Panel3.Controls.Add(Me.lblCCLabel)
        Me.Panel3.Controls.Add(Me.lblToLabel)
        Me.Panel3.Controls.Add(Me.lblFromLabel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(56, 89)
        Me.Panel3.TabIndex = 8
        '
        'lblAttachLabel
        '
        Me.lblAttachLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAttachLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttachLabel.Location = New System.Drawing.Point(0, 64)
        Me.lblAttachLabel.Name = "lblAttachLabel"
        Me.lblAttachLabel.Size = New System.Drawing.Size(56, 24)
        Me.lblAttachLabel.TabIndex = 4
        Me.lblAttachLabel.Text = "Attach:"
        Me.lblAttachLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAttachLabel.Visible = False
        '
        'lblSubjectLabel
        '
        Me.lblSubjectLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSubjectLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectLabel.Location = New System.Drawing.Point(0, 48)
        Me.lblSubjectLabel.Name = "lblSubjectLabel"
        Me.lblSubjectLabel.Size = New System.Drawing.Size(56, 16)
        Me.lblSubjectLabel.TabIndex = 2
        Me.lblSubjectLabel.Text = "Subject:"
        '
        'lblCCLabel
        '
        Me.lblCCLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCCLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCLabel.Location = New System.Drawing.Point(0, 32)
        Me.lblCCLabel.Name = "lblCCLabel"
        Me.lblCCLabel.Size = New System.Drawing.Size(56, 16)
        Me.lblCCLabel.TabIndex = 1
        Me.lblCCLabel.Text = "CC:"
        '
        'lblToLabel
        '
        Me.lblToLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblToLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToLabel.Location = New System.Drawing.Point(0, 16)
        Me.lblToLabel.Name = "lblToLabel"
        Me.lblToLabel.Size = New System.Drawing.Size(56, 16)
        Me.lblToLabel.TabIndex = 3
        Me.lblToLabel.Text = "To:"
        '
        'lblFromLabel
        '
        Me.lblFromLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFromLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblFromLabel.Name = "lblFromLabel"
        Me.lblFromLabel.Size = New System.Drawing.Size(56, 16)
        Me.lblFromLabel.TabIndex = 0
        Me.lblFromLabel.Text = "From:"
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.Panel1)
        Me.pnlHeader.Controls.Add(Me.Panel3)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 28)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(504, 89)
        Me.pnlHeader.TabIndex = 9
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEmail.Checked = True
        Me.chkEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEmail.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chkEmail.Location = New System.Drawing.Point(0, 364)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(504, 17)
        Me.chkEmail.TabIndex = 10
        Me.chkEmail.Text = "Send Ticket Email Message"
        Me.chkEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEmail.UseVisualStyleBackColor = True
        Me.chkEmail.Visible = False
        '
        'lblWarning
        '
        Me.lblWarning.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblWarning.Location = New System.Drawing.Point(0, 347)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(504, 17)
        Me.lblWarning.TabIndex = 11
        Me.lblWarning.Text = "An Email Message will not be sent to the Customer."
        Me.lblWarning.Visible = False
        '
        'frmTicketData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.tbControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTicketData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ticket Data"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
