Partial Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentWizard))
        Me.Label79.Location = New System.Drawing.Point(267, 2)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(100, 21)
        Me.Label79.TabIndex = 32
        Me.Label79.Text = "When send Fails"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlAlertStyle.Controls.Add(Me.cbxAlertStyle)
        Me.pnlAlertStyle.Controls.Add(Me.lblAlertStyle)
        Me.pnlAlertStyle.Controls.Add(Me.Label16)
        Me.pnlAlertStyle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlertStyle.Location = New System.Drawing.Point(50, 25)
        Me.pnlAlertStyle.Name = "pnlAlertStyle"
        Me.pnlAlertStyle.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertStyle.Size = New System.Drawing.Size(369, 25)
        Me.pnlAlertStyle.TabIndex = 34
        '
        'cbxAlertStyle
        '
        Me.cbxAlertStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlertStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertStyle.Location = New System.Drawing.Point(99, 2)
        Me.cbxAlertStyle.Name = "cbxAlertStyle"
        Me.cbxAlertStyle.Size = New System.Drawing.Size(168, 21)
        Me.cbxAlertStyle.TabIndex = 31
        '
        'lblAlertStyle
        '
        Me.lblAlertStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAlertStyle.Location = New System.Drawing.Point(2, 2)
        Me.lblAlertStyle.Name = "lblAlertStyle"
        Me.lblAlertStyle.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblAlertStyle.Size = New System.Drawing.Size(97, 21)
        Me.lblAlertStyle.TabIndex = 30
        Me.lblAlertStyle.Text = "Alert Style"
        Me.lblAlertStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label16.Location = New System.Drawing.Point(267, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 21)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "When send Fails"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(10, 10)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(471, 22)
        Me.Label40.TabIndex = 27
        Me.Label40.Text = "Select an Alert Template..."
        '
        'pnlContact_Bottom
        '
        Me.pnlContact_Bottom.Controls.Add(Me.btnContactBack)
        Me.pnlContact_Bottom.Controls.Add(Me.Label59)
        Me.pnlContact_Bottom.Controls.Add(Me.btnContactNext)
        Me.pnlContact_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlContact_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlContact_Bottom.Name = "pnlContact_Bottom"
        Me.pnlContact_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlContact_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlContact_Bottom.TabIndex = 33
        '
        'btnContactBack
        '
        Me.btnContactBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnContactBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnContactBack.Location = New System.Drawing.Point(321, 5)
        Me.btnContactBack.Name = "btnContactBack"
        Me.btnContactBack.Size = New System.Drawing.Size(75, 21)
        Me.btnContactBack.TabIndex = 29
        Me.btnContactBack.Text = "Back"
        '
        'Label59
        '
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label59.Location = New System.Drawing.Point(396, 5)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(10, 21)
        Me.Label59.TabIndex = 30
        '
        'btnContactNext
        '
        Me.btnContactNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnContactNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnContactNext.Location = New System.Drawing.Point(406, 5)
        Me.btnContactNext.Name = "btnContactNext"
        Me.btnContactNext.Size = New System.Drawing.Size(75, 21)
        Me.btnContactNext.TabIndex = 28
        Me.btnContactNext.Text = "Next"
        '
        'TabMessage
        '
        Me.TabMessage.Controls.Add(Me.pnlMessage_Top)
        Me.TabMessage.Controls.Add(Me.pnlMessage_Bottom)
        Me.TabMessage.Location = New System.Drawing.Point(4, 5)
        Me.TabMessage.Name = "TabMessage"
        Me.TabMessage.Size = New System.Drawing.Size(491, 327)
        Me.TabMessage.TabIndex = 14
        Me.TabMessage.Text = "Message"
        Me.TabMessage.UseVisualStyleBackColor = True
        '
        'pnlMessage_Top
        '
        Me.pnlMessage_Top.Controls.Add(Me.pnlMessage_Mid)
        Me.pnlMessage_Top.Controls.Add(Me.Label41)
        Me.pnlMessage_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMessage_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlMessage_Top.Name = "pnlMessage_Top"
        Me.pnlMessage_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMessage_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlMessage_Top.TabIndex = 34
        '
        'pnlMessage_Mid
        '
        Me.pnlMessage_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMessage_Mid.Controls.Add(Me.txtMessage)
        Me.pnlMessage_Mid.Controls.Add(Me.Label42)
        Me.pnlMessage_Mid.Controls.Add(Me.txtAlertMessageFailure)
        Me.pnlMessage_Mid.Controls.Add(Me.Label80)
        Me.pnlMessage_Mid.Controls.Add(Me.Panel26)
        Me.pnlMessage_Mid.Controls.Add(Me.txtAlertMessage)
        Me.pnlMessage_Mid.Controls.Add(Me.lblAlertMessage)
        Me.pnlMessage_Mid.Controls.Add(Me.Panel25)
        Me.pnlMessage_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMessage_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlMessage_Mid.Name = "pnlMessage_Mid"
        Me.pnlMessage_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlMessage_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlMessage_Mid.TabIndex = 31
        '
        'txtMessage
        '
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMessage.Location = New System.Drawing.Point(50, 235)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(369, 34)
        Me.txtMessage.TabIndex = 29
        Me.txtMessage.Text = "%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %FIELDNAME% " & _
    "result %RESULT%."
        Me.txtMessage.Visible = False
        '
        'Label42
        '
        Me.Label42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label42.Location = New System.Drawing.Point(50, 214)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(369, 21)
        Me.Label42.TabIndex = 30
        Me.Label42.Text = "Use F2 to insert custom replacement fields"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertMessageFailure
        '
        Me.txtAlertMessageFailure.BackColor = System.Drawing.SystemColors.Info
        Me.txtAlertMessageFailure.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessageFailure.Location = New System.Drawing.Point(50, 164)
        Me.txtAlertMessageFailure.Multiline = True
        Me.txtAlertMessageFailure.Name = "txtAlertMessageFailure"
        Me.txtAlertMessageFailure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessageFailure.Size = New System.Drawing.Size(369, 50)
        Me.txtAlertMessageFailure.TabIndex = 34
        Me.txtAlertMessageFailure.Text = "%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %FIELDNAME% " & _
    "result %RESULT%."
        '
        'Label80
        '
        Me.Label80.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label80.Location = New System.Drawing.Point(50, 144)
        Me.Label80.Name = "Label80"
        Me.Label80.Padding = New System.Windows.Forms.Padding(2)
        Me.Label80.Size = New System.Drawing.Size(369, 20)
        Me.Label80.TabIndex = 33
        Me.Label80.Text = "Alert Message on Failure"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txtSubjectFailure)
        Me.Panel26.Controls.Add(Me.Label81)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(50, 120)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel26.Size = New System.Drawing.Size(369, 24)
        Me.Panel26.TabIndex = 36
        '
        'txtSubjectFailure
        '
        Me.txtSubjectFailure.BackColor = System.Drawing.Color.White
        Me.txtSubjectFailure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectFailure.Location = New System.Drawing.Point(187, 2)
        Me.txtSubjectFailure.Name = "txtSubjectFailure"
        Me.txtSubjectFailure.Size = New System.Drawing.Size(182, 21)
        Me.txtSubjectFailure.TabIndex = 16
        '
        'Label81
        '
        Me.Label81.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label81.Location = New System.Drawing.Point(0, 2)
        Me.Label81.Name = "Label81"
        Me.Label81.Padding = New System.Windows.Forms.Padding(2)
        Me.Label81.Size = New System.Drawing.Size(187, 20)
        Me.Label81.TabIndex = 17
        Me.Label81.Text = "Alert Message Subject on Failure:"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertMessage
        '
        Me.txtAlertMessage.BackColor = System.Drawing.SystemColors.Info
        Me.txtAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAlertMessage.Location = New System.Drawing.Point(50, 70)
        Me.txtAlertMessage.Multiline = True
        Me.txtAlertMessage.Name = "txtAlertMessage"
        Me.txtAlertMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAlertMessage.Size = New System.Drawing.Size(369, 50)
        Me.txtAlertMessage.TabIndex = 32
        Me.txtAlertMessage.Text = "%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %FIELDNAME% " & _
    "result %RESULT%."
        '
        'lblAlertMessage
        '
        Me.lblAlertMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAlertMessage.Location = New System.Drawing.Point(50, 50)
        Me.lblAlertMessage.Name = "lblAlertMessage"
        Me.lblAlertMessage.Padding = New System.Windows.Forms.Padding(2)
        Me.lblAlertMessage.Size = New System.Drawing.Size(369, 20)
        Me.lblAlertMessage.TabIndex = 31
        Me.lblAlertMessage.Text = "Alert Message on Success"
        Me.lblAlertMessage.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txtSubjectSuccess)
        Me.Panel25.Controls.Add(Me.Label82)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(50, 25)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel25.Size = New System.Drawing.Size(369, 25)
        Me.Panel25.TabIndex = 35
        '
        'txtSubjectSuccess
        '
        Me.txtSubjectSuccess.BackColor = System.Drawing.Color.White
        Me.txtSubjectSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubjectSuccess.Location = New System.Drawing.Point(189, 2)
        Me.txtSubjectSuccess.Name = "txtSubjectSuccess"
        Me.txtSubjectSuccess.Size = New System.Drawing.Size(178, 21)
        Me.txtSubjectSuccess.TabIndex = 16
        '
        'Label82
        '
        Me.Label82.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label82.Location = New System.Drawing.Point(2, 2)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(187, 21)
        Me.Label82.TabIndex = 17
        Me.Label82.Text = "Alert Message Subject on Success:"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(10, 10)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(471, 22)
        Me.Label41.TabIndex = 28
        Me.Label41.Text = "Create your Alert Message"
        '
        'pnlMessage_Bottom
        '
        Me.pnlMessage_Bottom.Controls.Add(Me.btnMessageBack)
        Me.pnlMessage_Bottom.Controls.Add(Me.Label60)
        Me.pnlMessage_Bottom.Controls.Add(Me.btnMessageNext)
        Me.pnlMessage_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMessage_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlMessage_Bottom.Name = "pnlMessage_Bottom"
        Me.pnlMessage_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlMessage_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlMessage_Bottom.TabIndex = 33
        '
        'btnMessageBack
        '
        Me.btnMessageBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMessageBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMessageBack.Location = New System.Drawing.Point(321, 5)
        Me.btnMessageBack.Name = "btnMessageBack"
        Me.btnMessageBack.Size = New System.Drawing.Size(75, 21)
        Me.btnMessageBack.TabIndex = 32
        Me.btnMessageBack.Text = "Back"
        '
        'Label60
        '
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label60.Location = New System.Drawing.Point(396, 5)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(10, 21)
        Me.Label60.TabIndex = 33
        '
        'btnMessageNext
        '
        Me.btnMessageNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMessageNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMessageNext.Location = New System.Drawing.Point(406, 5)
        Me.btnMessageNext.Name = "btnMessageNext"
        Me.btnMessageNext.Size = New System.Drawing.Size(75, 21)
        Me.btnMessageNext.TabIndex = 31
        Me.btnMessageNext.Text = "Next"
        '
        'TabFinish
        '
        Me.TabFinish.Controls.Add(Me.pnlFinish_Top)
        Me.TabFinish.Controls.Add(Me.pnlFinish_Bottom)
        Me.TabFinish.Location = New System.Drawing.Point(4, 5)
        Me.TabFinish.Name = "TabFinish"
        Me.TabFinish.Size = New System.Drawing.Size(491, 327)
        Me.TabFinish.TabIndex = 16
        Me.TabFinish.Text = "Finish"
        Me.TabFinish.UseVisualStyleBackColor = True
        '
        'pnlFinish_Top
        '
        Me.pnlFinish_Top.Controls.Add(Me.Panel1)
        Me.pnlFinish_Top.Controls.Add(Me.lblFinishMessage)
        Me.pnlFinish_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFinish_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlFinish_Top.Name = "pnlFinish_Top"
        Me.pnlFinish_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlFinish_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlFinish_Top.TabIndex = 36
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblSummary)
        Me.Panel1.Controls.Add(Me.txtAgentName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(10, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.Panel1.Size = New System.Drawing.Size(471, 254)
        Me.Panel1.TabIndex = 35
        '
        'lblSummary
        '
        Me.lblSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSummary.Location = New System.Drawing.Point(50, 46)
        Me.lblSummary.Multiline = True
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.ReadOnly = True
        Me.lblSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblSummary.Size = New System.Drawing.Size(369, 181)
        Me.lblSummary.TabIndex = 33
        '
        'txtAgentName
        '
        Me.txtAgentName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAgentName.Location = New System.Drawing.Point(50, 25)
        Me.txtAgentName.Name = "txtAgentName"
        Me.txtAgentName.Size = New System.Drawing.Size(369, 21)
        Me.txtAgentName.TabIndex = 34
        Me.txtAgentName.Text = "AgentName"
        Me.txtAgentName.MaxLength = 100
        '
        'lblFinishMessage
        '
        Me.lblFinishMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFinishMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishMessage.Location = New System.Drawing.Point(10, 10)
        Me.lblFinishMessage.Name = "lblFinishMessage"
        Me.lblFinishMessage.Size = New System.Drawing.Size(471, 22)
        Me.lblFinishMessage.TabIndex = 31
        Me.lblFinishMessage.Text = "Finish New Monitor"
        '
        'pnlFinish_Bottom
        '
        Me.pnlFinish_Bottom.Controls.Add(Me.btnFinishBack)
        Me.pnlFinish_Bottom.Controls.Add(Me.Label61)
        Me.pnlFinish_Bottom.Controls.Add(Me.btnFinish)
        Me.pnlFinish_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFinish_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlFinish_Bottom.Name = "pnlFinish_Bottom"
        Me.pnlFinish_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlFinish_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlFinish_Bottom.TabIndex = 35
        '
        'btnFinishBack
        '
        Me.btnFinishBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFinishBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFinishBack.Location = New System.Drawing.Point(321, 5)
        Me.btnFinishBack.Name = "btnFinishBack"
        Me.btnFinishBack.Size = New System.Drawing.Size(75, 21)
        Me.btnFinishBack.TabIndex = 32
        Me.btnFinishBack.Text = "Back"
        '
        'Label61
        '
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label61.Location = New System.Drawing.Point(396, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(10, 21)
        Me.Label61.TabIndex = 33
        '
        'btnFinish
        '
        Me.btnFinish.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFinish.Location = New System.Drawing.Point(406, 5)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 21)
        Me.btnFinish.TabIndex = 29
        Me.btnFinish.Text = "Finish"
        '
        'tabWMI
        '
        Me.tabWMI.Controls.Add(Me.pnlWMI_Top)
        Me.tabWMI.Controls.Add(Me.pnlWMI_Bot)
        Me.tabWMI.Location = New System.Drawing.Point(4, 5)
        Me.tabWMI.Name = "tabWMI"
        Me.tabWMI.Size = New System.Drawing.Size(491, 327)
        Me.tabWMI.TabIndex = 17
        Me.tabWMI.UseVisualStyleBackColor = True
        '
        'pnlWMI_Top
        '
        Me.pnlWMI_Top.Controls.Add(Me.Panel3)
        Me.pnlWMI_Top.Controls.Add(Me.Label64)
        Me.pnlWMI_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWMI_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlWMI_Top.Name = "pnlWMI_Top"
        Me.pnlWMI_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlWMI_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlWMI_Top.TabIndex = 18
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnWMITest)
        Me.Panel3.Controls.Add(Me.Label62)
        Me.Panel3.Controls.Add(Me.cbxWMIQuery)
        Me.Panel3.Controls.Add(Me.Label63)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(10, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(50, 50, 50, 25)
        Me.Panel3.Size = New System.Drawing.Size(471, 254)
        Me.Panel3.TabIndex = 15
        '
        'btnWMITest
        '
        Me.btnWMITest.Location = New System.Drawing.Point(224, 148)
        Me.btnWMITest.Name = "btnWMITest"
        Me.btnWMITest.Size = New System.Drawing.Size(171, 25)
        Me.btnWMITest.TabIndex = 15
        Me.btnWMITest.Text = "Run Query on My Workstation"
        Me.btnWMITest.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label62.Location = New System.Drawing.Point(50, 87)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(369, 58)
        Me.Label62.TabIndex = 14
        Me.Label62.Text = "If the Query returns only one row then the first value of that row will be the te" & _
    "sted result. A Query that returns multiple rows the record count will be the test" & _
    "ed result."
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxWMIQuery
        '
        Me.cbxWMIQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxWMIQuery.FormattingEnabled = True
        Me.cbxWMIQuery.Items.AddRange(New Object() {"select DisplayName from Win32_Service Where StartMode='Auto' and State <> 'Running'"})
        Me.cbxWMIQuery.Location = New System.Drawing.Point(50, 66)
        Me.cbxWMIQuery.Name = "cbxWMIQuery"
        Me.cbxWMIQuery.Size = New System.Drawing.Size(369, 21)
        Me.cbxWMIQuery.TabIndex = 16
        '
        'Label63
        '
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label63.Location = New System.Drawing.Point(50, 50)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(369, 16)
        Me.Label63.TabIndex = 8
        Me.Label63.Text = "Windows Management Query"
        '
        'Label64
        '
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(10, 10)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(471, 22)
        Me.Label64.TabIndex = 7
        Me.Label64.Text = "Select WMI Query to run..."
        '
        'pnlWMI_Bot
        '
        Me.pnlWMI_Bot.Controls.Add(Me.btnWMIBack)
        Me.pnlWMI_Bot.Controls.Add(Me.Label65)
        Me.pnlWMI_Bot.Controls.Add(Me.btnWMINext)
        Me.pnlWMI_Bot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlWMI_Bot.Location = New System.Drawing.Point(0, 296)
        Me.pnlWMI_Bot.Name = "pnlWMI_Bot"
        Me.pnlWMI_Bot.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlWMI_Bot.Size = New System.Drawing.Size(491, 31)
        Me.pnlWMI_Bot.TabIndex = 17
        '
        'btnWMIBack
        '
        Me.btnWMIBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWMIBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWMIBack.Location = New System.Drawing.Point(321, 5)
        Me.btnWMIBack.Name = "btnWMIBack"
        Me.btnWMIBack.Size = New System.Drawing.Size(75, 21)
        Me.btnWMIBack.TabIndex = 13
        Me.btnWMIBack.Text = "Back"
        '
        'Label65
        '
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label65.Location = New System.Drawing.Point(396, 5)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(10, 21)
        Me.Label65.TabIndex = 14
        '
        'btnWMINext
        '
        Me.btnWMINext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWMINext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWMINext.Location = New System.Drawing.Point(406, 5)
        Me.btnWMINext.Name = "btnWMINext"
        Me.btnWMINext.Size = New System.Drawing.Size(75, 21)
        Me.btnWMINext.TabIndex = 12
        Me.btnWMINext.Text = "Next"
        '
        'tabEXE
        '
        Me.tabEXE.Controls.Add(Me.pnlEXE_Top)
        Me.tabEXE.Controls.Add(Me.pnlEXE_Bottom)
        Me.tabEXE.Location = New System.Drawing.Point(4, 5)
        Me.tabEXE.Name = "tabEXE"
        Me.tabEXE.Size = New System.Drawing.Size(491, 327)
        Me.tabEXE.TabIndex = 18
        Me.tabEXE.UseVisualStyleBackColor = True
        '
        'pnlEXE_Top
        '
        Me.pnlEXE_Top.Controls.Add(Me.Panel6)
        Me.pnlEXE_Top.Controls.Add(Me.Label68)
        Me.pnlEXE_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEXE_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlEXE_Top.Name = "pnlEXE_Top"
        Me.pnlEXE_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlEXE_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlEXE_Top.TabIndex = 18
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label66)
        Me.Panel6.Controls.Add(Me.txtEXEArgs)
        Me.Panel6.Controls.Add(Me.Label71)
        Me.Panel6.Controls.Add(Me.cbxExeToRun)
        Me.Panel6.Controls.Add(Me.Label67)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(10, 32)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(100, 25, 100, 25)
        Me.Panel6.Size = New System.Drawing.Size(471, 254)
        Me.Panel6.TabIndex = 15
        '
        'Label66
        '
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label66.Location = New System.Drawing.Point(100, 102)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(269, 86)
        Me.Label66.TabIndex = 14
        Me.Label66.Text = resources.GetString("Label66.Text")
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEXEArgs
        '
        Me.txtEXEArgs.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtEXEArgs.Location = New System.Drawing.Point(100, 81)
        Me.txtEXEArgs.Name = "txtEXEArgs"
        Me.txtEXEArgs.Size = New System.Drawing.Size(269, 21)
        Me.txtEXEArgs.TabIndex = 17
        '
        'Label71
        '
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label71.Location = New System.Drawing.Point(100, 62)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(269, 19)
        Me.Label71.TabIndex = 16
        Me.Label71.Text = "Arguments"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxExeToRun
        '
        Me.cbxExeToRun.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxExeToRun.FormattingEnabled = True
        Me.cbxExeToRun.Location = New System.Drawing.Point(100, 41)
        Me.cbxExeToRun.Name = "cbxExeToRun"
        Me.cbxExeToRun.Size = New System.Drawing.Size(269, 21)
        Me.cbxExeToRun.TabIndex = 15
        '
        'Label67
        '
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label67.Location = New System.Drawing.Point(100, 25)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(269, 16)
        Me.Label67.TabIndex = 8
        Me.Label67.Text = "Executable"
        '
        'Label68
        '
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(10, 10)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(471, 22)
        Me.Label68.TabIndex = 7
        Me.Label68.Text = "Select Executable to Run..."
        '
        'pnlEXE_Bottom
        '
        Me.pnlEXE_Bottom.Controls.Add(Me.btnEXEBack)
        Me.pnlEXE_Bottom.Controls.Add(Me.Label69)
        Me.pnlEXE_Bottom.Controls.Add(Me.btnEXENext)
        Me.pnlEXE_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEXE_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlEXE_Bottom.Name = "pnlEXE_Bottom"
        Me.pnlEXE_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlEXE_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlEXE_Bottom.TabIndex = 17
        '
        'btnEXEBack
        '
        Me.btnEXEBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEXEBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEXEBack.Location = New System.Drawing.Point(321, 5)
        Me.btnEXEBack.Name = "btnEXEBack"
        Me.btnEXEBack.Size = New System.Drawing.Size(75, 21)
        Me.btnEXEBack.TabIndex = 13
        Me.btnEXEBack.Text = "Back"
        '
        'Label69
        '
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label69.Location = New System.Drawing.Point(396, 5)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(10, 21)
        Me.Label69.TabIndex = 14
        '
        'btnEXENext
        '
        Me.btnEXENext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEXENext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEXENext.Location = New System.Drawing.Point(406, 5)
        Me.btnEXENext.Name = "btnEXENext"
        Me.btnEXENext.Size = New System.Drawing.Size(75, 21)
        Me.btnEXENext.TabIndex = 12
        Me.btnEXENext.Text = "Next"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cbxReportCategory)
        Me.Panel27.Controls.Add(Me.Label83)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(50, 186)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(369, 22)
        Me.Panel27.TabIndex = 37
        '
        'cbxReportCategory
        '
        Me.cbxReportCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxReportCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReportCategory.DropDownWidth = 300
        Me.cbxReportCategory.FormattingEnabled = True
        Me.cbxReportCategory.Location = New System.Drawing.Point(99, 0)
        Me.cbxReportCategory.Name = "cbxReportCategory"
        Me.cbxReportCategory.Size = New System.Drawing.Size(270, 21)
        Me.cbxReportCategory.TabIndex = 8
        '
        'Label83
        '
        Me.Label83.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label83.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(0, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(99, 22)
        Me.Label83.TabIndex = 0
        Me.Label83.Text = "Report Category"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelRemoteMonitorTicketCategory
        '
        Me.PanelRemoteMonitorTicketCategory.Controls.Add(Me.ComboBoxRemoteMonitorTicketCategory)
        Me.PanelRemoteMonitorTicketCategory.Controls.Add(Me.Label84)
        Me.PanelRemoteMonitorTicketCategory.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRemoteMonitorTicketCategory.Location = New System.Drawing.Point(50, 164)
        Me.PanelRemoteMonitorTicketCategory.Name = "PanelRemoteMonitorTicketCategory"
        Me.PanelRemoteMonitorTicketCategory.Size = New System.Drawing.Size(369, 22)
        Me.PanelRemoteMonitorTicketCategory.TabIndex = 38
        '
        'ComboBoxRemoteMonitorTicketCategory
        '
        Me.ComboBoxRemoteMonitorTicketCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxRemoteMonitorTicketCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRemoteMonitorTicketCategory.DropDownWidth = 300
        Me.ComboBoxRemoteMonitorTicketCategory.FormattingEnabled = True
        Me.ComboBoxRemoteMonitorTicketCategory.Location = New System.Drawing.Point(99, 0)
        Me.ComboBoxRemoteMonitorTicketCategory.Name = "ComboBoxRemoteMonitorTicketCategory"
        Me.ComboBoxRemoteMonitorTicketCategory.Size = New System.Drawing.Size(270, 21)
        Me.ComboBoxRemoteMonitorTicketCategory.TabIndex = 9
        '
        'UcComparerData1
        '
        Me.UcComparerData1.Location = New System.Drawing.Point(3, 26)
        Me.UcComparerData1.Name = "UcComparerData1"
        Me.UcComparerData1.ReadOnly = True
        Me.UcComparerData1.Size = New System.Drawing.Size(401, 100)
        Me.UcComparerData1.TabIndex = 16
        '
        'Label84
        '
        Me.Label84.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label84.Location = New System.Drawing.Point(0, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(99, 22)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "Ticket Category"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAgentWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(536, 336)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgentWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Monitor Wizard"
        Me.TabControl1.ResumeLayout(False)
        Me.TabStart.ResumeLayout(False)
        Me.pnlStart_Top.ResumeLayout(False)
        Me.pnlStart_Mid.ResumeLayout(False)
        Me.pnlStart_Bottom.ResumeLayout(False)
        Me.TabMaint.ResumeLayout(False)
        Me.pnlTask_Top.ResumeLayout(False)
        Me.pnlTask_Mid.ResumeLayout(False)
        Me.pnlTask_Mid.PerformLayout()
        Me.pnlTask_Bottom.ResumeLayout(False)
        Me.TabNet.ResumeLayout(False)
        Me.pnlNet_Top.ResumeLayout(False)
        Me.pnlNet_Mid.ResumeLayout(False)
        Me.pnlNet_Bottom.ResumeLayout(False)
        Me.TabEvent.ResumeLayout(False)
        Me.pnlEvent_Top.ResumeLayout(False)
        Me.pnlEvent_Mid.ResumeLayout(False)
        Me.pnlEvent5.ResumeLayout(False)
        Me.pnlEvent5.PerformLayout()
        Me.pnlEvent4.ResumeLayout(False)
        Me.pnlEvent4.PerformLayout()
        Me.pnlEvent3.ResumeLayout(False)
        Me.pnlEvent3.PerformLayout()
        Me.pnlEvent2.ResumeLayout(False)
        Me.pnlEvent1.ResumeLayout(False)
        Me.pnlEvent_Bottom.ResumeLayout(False)
        Me.TabSystemInfo.ResumeLayout(False)
        Me.pnlSystem_Top.ResumeLayout(False)
        Me.pnlSystem_Mid.ResumeLayout(False)
        Me.pnlSystem1.ResumeLayout(False)
        Me.pnlSystem_Bottom.ResumeLayout(False)
        Me.TabPerf.ResumeLayout(False)
        Me.pnlPerf_Top.ResumeLayout(False)
        Me.pnlPerf_Mid.ResumeLayout(False)
        Me.pnlPerf3.ResumeLayout(False)
        Me.pnlPerf2.ResumeLayout(False)
        Me.pnlPerf1.ResumeLayout(False)
        Me.pnlPerf_Bottom.ResumeLayout(False)
        Me.TabServices.ResumeLayout(False)
        Me.pnlSVC_Top.ResumeLayout(False)
        Me.pnlSVC_Mid.ResumeLayout(False)
        Me.pnlSVC3.ResumeLayout(False)
        Me.pnlSVC2.ResumeLayout(False)
        Me.pnlSVC1.ResumeLayout(False)
        Me.pnlSVC_Bottom.ResumeLayout(False)
        Me.TabFiles.ResumeLayout(False)
        Me.pnlFiles_Top.ResumeLayout(False)
        Me.pnlFiles_Mid.ResumeLayout(False)
        Me.pnlFiles_Mid.PerformLayout()
        Me.pnlFiles1.ResumeLayout(False)
        Me.gbxFDSize.ResumeLayout(False)
        Me.pnlgbxFDSize2.ResumeLayout(False)
        Me.pnlgbxFDSize2.PerformLayout()
        Me.pnlgbxFDSize1.ResumeLayout(False)
        Me.pnlgbxFDSize1.PerformLayout()
        Me.gbxFileOptions.ResumeLayout(False)
        Me.pnlFiles_Bottom.ResumeLayout(False)
        Me.TabHost.ResumeLayout(False)
        Me.pnlHost_Top.ResumeLayout(False)
        Me.pnlHost_Mid.ResumeLayout(False)
        Me.pnlHost_Bottom.ResumeLayout(False)
        Me.TabTCPUDP.ResumeLayout(False)
        Me.pnlTCP_Top.ResumeLayout(False)
        Me.pnlTCP_Mid.ResumeLayout(False)
        Me.pnlTCP_Mid.PerformLayout()
        Me.pnlTCP1.ResumeLayout(False)
        Me.pnlTCP_Bottom.ResumeLayout(False)
        Me.TabSNMP.ResumeLayout(False)
        Me.pnlOID_Top.ResumeLayout(False)
        Me.pnlOID_Mid.ResumeLayout(False)
        Me.pnlOID_Mid.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.pnlOID2.ResumeLayout(False)
        Me.pnlOID1.ResumeLayout(False)
        Me.pnlOID1.PerformLayout()
        Me.pnlOID_Bottom.ResumeLayout(False)
        Me.TabCompare.ResumeLayout(False)
        Me.pnlCompare_Top.ResumeLayout(False)
        Me.pnlCompare_Mid.ResumeLayout(False)
        Me.pnlCompare2.ResumeLayout(False)
        Me.pnlCompare2.PerformLayout()
        Me.pnlCompare1.ResumeLayout(False)
        Me.pnlCompare_Bottom.ResumeLayout(False)
        Me.TabWhere.ResumeLayout(False)
        Me.pnlWhere_Top.ResumeLayout(False)
        Me.pnlWhere_Mid.ResumeLayout(False)
        Me.pnlWhere3.ResumeLayout(False)
        Me.pnlWhere2.ResumeLayout(False)
        Me.pnlWhere1.ResumeLayout(False)
        Me.pnlWhere_Bottom.ResumeLayout(False)
        Me.TabOften.ResumeLayout(False)
        Me.pnlOften_Top.ResumeLayout(False)
        Me.pnlOften_Mid.ResumeLayout(False)
        Me.pnlOften3.ResumeLayout(False)
        Me.pnlOften2.ResumeLayout(False)
        Me.pnlOften2.PerformLayout()
        Me.pnlOften1.ResumeLayout(False)
        Me.gbxDaysOfWeek.ResumeLayout(False)
        Me.pnlOften_Bottom.ResumeLayout(False)
        Me.TabContact.ResumeLayout(False)
        Me.pnlContact_Top.ResumeLayout(False)
        Me.pnlContact_Mid.ResumeLayout(False)
        Me.pnlAlertFreq.ResumeLayout(False)
        Me.pnlAlertStyle.ResumeLayout(False)
        Me.pnlContact_Bottom.ResumeLayout(False)
        Me.TabMessage.ResumeLayout(False)
        Me.pnlMessage_Top.ResumeLayout(False)
        Me.pnlMessage_Mid.ResumeLayout(False)
        Me.pnlMessage_Mid.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.pnlMessage_Bottom.ResumeLayout(False)
        Me.TabFinish.ResumeLayout(False)
        Me.pnlFinish_Top.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlFinish_Bottom.ResumeLayout(False)
        Me.tabWMI.ResumeLayout(False)
        Me.pnlWMI_Top.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlWMI_Bot.ResumeLayout(False)
        Me.tabEXE.ResumeLayout(False)
        Me.pnlEXE_Top.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pnlEXE_Bottom.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.PanelRemoteMonitorTicketCategory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
