Partial Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        '
        'pnlTCP1
        '
        Me.pnlTCP1.Location = New System.Drawing.Point(50, 25)
        Me.pnlTCP1.Name = "pnlTCP1"
        Me.pnlTCP1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlTCP1.Size = New System.Drawing.Size(369, 25)
        Me.pnlTCP1.TabIndex = 16
        '
        'cbxPort
        '
        Me.cbxPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxPort.Location = New System.Drawing.Point(37, 2)
        Me.cbxPort.Name = "cbxPort"
        Me.cbxPort.Size = New System.Drawing.Size(109, 21)
        Me.cbxPort.TabIndex = 14
        '
        'Label31
        '
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label31.Location = New System.Drawing.Point(2, 2)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 21)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "Port"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label34.Location = New System.Drawing.Point(146, 2)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label34.Size = New System.Drawing.Size(221, 21)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "Text To Send on Connect"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTCPTitle
        '
        Me.lblTCPTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTCPTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTCPTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTCPTitle.Name = "lblTCPTitle"
        Me.lblTCPTitle.Size = New System.Drawing.Size(471, 22)
        Me.lblTCPTitle.TabIndex = 8
        Me.lblTCPTitle.Text = "Configure TCP/UDP Check..."
        '
        'pnlTCP_Bottom
        '
        Me.pnlTCP_Bottom.Controls.Add(Me.btnTCPBack)
        Me.pnlTCP_Bottom.Controls.Add(Me.Label53)
        Me.pnlTCP_Bottom.Controls.Add(Me.btnTCPNext)
        Me.pnlTCP_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTCP_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlTCP_Bottom.Name = "pnlTCP_Bottom"
        Me.pnlTCP_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlTCP_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlTCP_Bottom.TabIndex = 18
        '
        'btnTCPBack
        '
        Me.btnTCPBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTCPBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTCPBack.Location = New System.Drawing.Point(321, 5)
        Me.btnTCPBack.Name = "btnTCPBack"
        Me.btnTCPBack.Size = New System.Drawing.Size(75, 21)
        Me.btnTCPBack.TabIndex = 17
        Me.btnTCPBack.Text = "Back"
        '
        'Label53
        '
        Me.Label53.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label53.Location = New System.Drawing.Point(396, 5)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(10, 21)
        Me.Label53.TabIndex = 18
        '
        'btnTCPNext
        '
        Me.btnTCPNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnTCPNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTCPNext.Location = New System.Drawing.Point(406, 5)
        Me.btnTCPNext.Name = "btnTCPNext"
        Me.btnTCPNext.Size = New System.Drawing.Size(75, 21)
        Me.btnTCPNext.TabIndex = 16
        Me.btnTCPNext.Text = "Next"
        '
        'TabSNMP
        '
        Me.TabSNMP.Controls.Add(Me.pnlOID_Top)
        Me.TabSNMP.Controls.Add(Me.pnlOID_Bottom)
        Me.TabSNMP.Location = New System.Drawing.Point(4, 5)
        Me.TabSNMP.Name = "TabSNMP"
        Me.TabSNMP.Size = New System.Drawing.Size(491, 327)
        Me.TabSNMP.TabIndex = 15
        Me.TabSNMP.Text = "SNMP"
        Me.TabSNMP.UseVisualStyleBackColor = True
        '
        'pnlOID_Top
        '
        Me.pnlOID_Top.Controls.Add(Me.pnlOID_Mid)
        Me.pnlOID_Top.Controls.Add(Me.Label35)
        Me.pnlOID_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOID_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlOID_Top.Name = "pnlOID_Top"
        Me.pnlOID_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlOID_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlOID_Top.TabIndex = 18
        '
        'pnlOID_Mid
        '
        Me.pnlOID_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOID_Mid.Controls.Add(Me.GroupBox1)
        Me.pnlOID_Mid.Controls.Add(Me.txtNetOID)
        Me.pnlOID_Mid.Controls.Add(Me.pnlOID2)
        Me.pnlOID_Mid.Controls.Add(Me.pnlOID1)
        Me.pnlOID_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOID_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlOID_Mid.Name = "pnlOID_Mid"
        Me.pnlOID_Mid.Padding = New System.Windows.Forms.Padding(100, 25, 100, 25)
        Me.pnlOID_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlOID_Mid.TabIndex = 16
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel8)
        Me.GroupBox1.Controls.Add(Me.Panel7)
        Me.GroupBox1.Controls.Add(Me.Panel5)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Location = New System.Drawing.Point(45, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 120)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SNMP Checks"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cbxSNMPCheck)
        Me.Panel8.Controls.Add(Me.Label76)
        Me.Panel8.Location = New System.Drawing.Point(23, 86)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(317, 21)
        Me.Panel8.TabIndex = 3
        '
        'cbxSNMPCheck
        '
        Me.cbxSNMPCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSNMPCheck.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSNMPCheck.FormattingEnabled = True
        Me.cbxSNMPCheck.Location = New System.Drawing.Point(90, 0)
        Me.cbxSNMPCheck.Name = "cbxSNMPCheck"
        Me.cbxSNMPCheck.Size = New System.Drawing.Size(227, 21)
        Me.cbxSNMPCheck.TabIndex = 1
        '
        'Label76
        '
        Me.Label76.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label76.Location = New System.Drawing.Point(0, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(90, 21)
        Me.Label76.TabIndex = 0
        Me.Label76.Text = "Check "
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cbxSNMPModel)
        Me.Panel7.Controls.Add(Me.Label75)
        Me.Panel7.Location = New System.Drawing.Point(23, 64)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(317, 24)
        Me.Panel7.TabIndex = 2
        '
        'cbxSNMPModel
        '
        Me.cbxSNMPModel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSNMPModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSNMPModel.FormattingEnabled = True
        Me.cbxSNMPModel.Location = New System.Drawing.Point(90, 0)
        Me.cbxSNMPModel.Name = "cbxSNMPModel"
        Me.cbxSNMPModel.Size = New System.Drawing.Size(227, 21)
        Me.cbxSNMPModel.TabIndex = 1
        '
        'Label75
        '
        Me.Label75.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label75.Location = New System.Drawing.Point(0, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(90, 24)
        Me.Label75.TabIndex = 0
        Me.Label75.Text = "Model"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbxSNMPMan)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Location = New System.Drawing.Point(23, 42)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(317, 21)
        Me.Panel5.TabIndex = 1
        '
        'cbxSNMPMan
        '
        Me.cbxSNMPMan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSNMPMan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSNMPMan.FormattingEnabled = True
        Me.cbxSNMPMan.Location = New System.Drawing.Point(90, 0)
        Me.cbxSNMPMan.Name = "cbxSNMPMan"
        Me.cbxSNMPMan.Size = New System.Drawing.Size(227, 21)
        Me.cbxSNMPMan.TabIndex = 1
        '
        'Label74
        '
        Me.Label74.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label74.Location = New System.Drawing.Point(0, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(90, 21)
        Me.Label74.TabIndex = 0
        Me.Label74.Text = "Manufacturer"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbxSNMPGroup)
        Me.Panel4.Controls.Add(Me.Label73)
        Me.Panel4.Location = New System.Drawing.Point(23, 20)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(317, 21)
        Me.Panel4.TabIndex = 0
        '
        'cbxSNMPGroup
        '
        Me.cbxSNMPGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxSNMPGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSNMPGroup.FormattingEnabled = True
        Me.cbxSNMPGroup.Location = New System.Drawing.Point(90, 0)
        Me.cbxSNMPGroup.Name = "cbxSNMPGroup"
        Me.cbxSNMPGroup.Size = New System.Drawing.Size(227, 21)
        Me.cbxSNMPGroup.TabIndex = 1
        '
        'Label73
        '
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label73.Location = New System.Drawing.Point(0, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(90, 21)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Group"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNetOID
        '
        Me.txtNetOID.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtNetOID.Location = New System.Drawing.Point(100, 75)
        Me.txtNetOID.Name = "txtNetOID"
        Me.txtNetOID.Size = New System.Drawing.Size(269, 21)
        Me.txtNetOID.TabIndex = 1
        '
        'pnlOID2
        '
        Me.pnlOID2.Controls.Add(Me.LinkLabel1)
        Me.pnlOID2.Controls.Add(Me.Label37)
        Me.pnlOID2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOID2.Location = New System.Drawing.Point(100, 50)
        Me.pnlOID2.Name = "pnlOID2"
        Me.pnlOID2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOID2.Size = New System.Drawing.Size(269, 25)
        Me.pnlOID2.TabIndex = 17
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.LinkLabel1.Location = New System.Drawing.Point(199, 2)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(68, 21)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "OID Lookup"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label37.Location = New System.Drawing.Point(2, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(100, 21)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "OID"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOID1
        '
        Me.pnlOID1.Controls.Add(Me.txtNetCommunity)
        Me.pnlOID1.Controls.Add(Me.Label36)
        Me.pnlOID1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOID1.Location = New System.Drawing.Point(100, 25)
        Me.pnlOID1.Name = "pnlOID1"
        Me.pnlOID1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOID1.Size = New System.Drawing.Size(269, 25)
        Me.pnlOID1.TabIndex = 16
        '
        'txtNetCommunity
        '
        Me.txtNetCommunity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNetCommunity.Location = New System.Drawing.Point(102, 2)
        Me.txtNetCommunity.Name = "txtNetCommunity"
        Me.txtNetCommunity.Size = New System.Drawing.Size(165, 21)
        Me.txtNetCommunity.TabIndex = 0
        Me.txtNetCommunity.Text = "public"
        '
        'Label36
        '
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label36.Location = New System.Drawing.Point(2, 2)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 21)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "Community String"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(10, 10)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(471, 22)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "Select Object ID  to Check..."
        '
        'pnlOID_Bottom
        '
        Me.pnlOID_Bottom.Controls.Add(Me.btnSNMPBack)
        Me.pnlOID_Bottom.Controls.Add(Me.Label55)
        Me.pnlOID_Bottom.Controls.Add(Me.btnSNMPNext)
        Me.pnlOID_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOID_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlOID_Bottom.Name = "pnlOID_Bottom"
        Me.pnlOID_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlOID_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlOID_Bottom.TabIndex = 17
        '
        'btnSNMPBack
        '
        Me.btnSNMPBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSNMPBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSNMPBack.Location = New System.Drawing.Point(321, 5)
        Me.btnSNMPBack.Name = "btnSNMPBack"
        Me.btnSNMPBack.Size = New System.Drawing.Size(75, 21)
        Me.btnSNMPBack.TabIndex = 16
        Me.btnSNMPBack.Text = "Back"
        '
        'Label55
        '
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label55.Location = New System.Drawing.Point(396, 5)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(10, 21)
        Me.Label55.TabIndex = 17
        '
        'btnSNMPNext
        '
        Me.btnSNMPNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSNMPNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSNMPNext.Location = New System.Drawing.Point(406, 5)
        Me.btnSNMPNext.Name = "btnSNMPNext"
        Me.btnSNMPNext.Size = New System.Drawing.Size(75, 21)
        Me.btnSNMPNext.TabIndex = 12
        Me.btnSNMPNext.Text = "Next"
        '
        'TabCompare
        '
        Me.TabCompare.Controls.Add(Me.pnlCompare_Top)
        Me.TabCompare.Controls.Add(Me.pnlCompare_Bottom)
        Me.TabCompare.Location = New System.Drawing.Point(4, 5)
        Me.TabCompare.Name = "TabCompare"
        Me.TabCompare.Size = New System.Drawing.Size(491, 327)
        Me.TabCompare.TabIndex = 10
        Me.TabCompare.Text = "Compare"
        Me.TabCompare.UseVisualStyleBackColor = True
        '
        'pnlCompare_Top
        '
        Me.pnlCompare_Top.Controls.Add(Me.pnlCompare_Mid)
        Me.pnlCompare_Top.Controls.Add(Me.lblComparisonTitle)
        Me.pnlCompare_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCompare_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlCompare_Top.Name = "pnlCompare_Top"
        Me.pnlCompare_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlCompare_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlCompare_Top.TabIndex = 17
        '
        'pnlCompare_Mid
        '
        Me.pnlCompare_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCompare_Mid.Controls.Add(Me.pnlCompare2)
        Me.pnlCompare_Mid.Controls.Add(Me.pnlCompare1)
        Me.pnlCompare_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCompare_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlCompare_Mid.Name = "pnlCompare_Mid"
        Me.pnlCompare_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlCompare_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlCompare_Mid.TabIndex = 16
        '
        'pnlCompare2
        '
        Me.pnlCompare2.Controls.Add(Me.UcComparerData1)
        Me.pnlCompare2.Controls.Add(Me.lblCompareAgainst)
        Me.pnlCompare2.Controls.Add(Me.lblDescription)
        Me.pnlCompare2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCompare2.Location = New System.Drawing.Point(50, 50)
        Me.pnlCompare2.Name = "pnlCompare2"
        Me.pnlCompare2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlCompare2.Size = New System.Drawing.Size(369, 142)
        Me.pnlCompare2.TabIndex = 17
        '
        'lblCompareAgainst
        '
        Me.lblCompareAgainst.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCompareAgainst.Location = New System.Drawing.Point(2, 2)
        Me.lblCompareAgainst.Name = "lblCompareAgainst"
        Me.lblCompareAgainst.Size = New System.Drawing.Size(402, 21)
        Me.lblCompareAgainst.TabIndex = 12
        Me.lblCompareAgainst.Text = "Compare result against:"
        Me.lblCompareAgainst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(2, 129)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(402, 74)
        Me.lblDescription.TabIndex = 15
        Me.lblDescription.Text = "[Helper Text]"
        '
        'pnlCompare1
        '
        Me.pnlCompare1.Controls.Add(Me.cbxComparor)
        Me.pnlCompare1.Controls.Add(Me.Label32)
        Me.pnlCompare1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCompare1.Location = New System.Drawing.Point(50, 25)
        Me.pnlCompare1.Name = "pnlCompare1"
        Me.pnlCompare1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlCompare1.Size = New System.Drawing.Size(369, 25)
        Me.pnlCompare1.TabIndex = 16
        '
        'cbxComparor
        '
        Me.cbxComparor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxComparor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComparor.Location = New System.Drawing.Point(102, 2)
        Me.cbxComparor.Name = "cbxComparor"
        Me.cbxComparor.Size = New System.Drawing.Size(265, 21)
        Me.cbxComparor.TabIndex = 9
        '
        'Label32
        '
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label32.Location = New System.Drawing.Point(2, 2)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(123, 21)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Comparison Function"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComparisonTitle
        '
        Me.lblComparisonTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblComparisonTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComparisonTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblComparisonTitle.Name = "lblComparisonTitle"
        Me.lblComparisonTitle.Size = New System.Drawing.Size(508, 22)
        Me.lblComparisonTitle.TabIndex = 8
        Me.lblComparisonTitle.Text = "Select How to Evaluate Monitor Result"
        '
        'pnlCompare_Bottom
        '
        Me.pnlCompare_Bottom.Controls.Add(Me.btnCompareBack)
        Me.pnlCompare_Bottom.Controls.Add(Me.Label56)
        Me.pnlCompare_Bottom.Controls.Add(Me.btnCompareNext)
        Me.pnlCompare_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCompare_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlCompare_Bottom.Name = "pnlCompare_Bottom"
        Me.pnlCompare_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlCompare_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlCompare_Bottom.TabIndex = 16
        '
        'btnCompareBack
        '
        Me.btnCompareBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCompareBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCompareBack.Location = New System.Drawing.Point(321, 5)
        Me.btnCompareBack.Name = "btnCompareBack"
        Me.btnCompareBack.Size = New System.Drawing.Size(75, 21)
        Me.btnCompareBack.TabIndex = 14
        Me.btnCompareBack.Text = "Back"
        '
        'Label56
        '
        Me.Label56.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label56.Location = New System.Drawing.Point(396, 5)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(10, 21)
        Me.Label56.TabIndex = 15
        '
        'btnCompareNext
        '
        Me.btnCompareNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCompareNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCompareNext.Location = New System.Drawing.Point(406, 5)
        Me.btnCompareNext.Name = "btnCompareNext"
        Me.btnCompareNext.Size = New System.Drawing.Size(75, 21)
        Me.btnCompareNext.TabIndex = 13
        Me.btnCompareNext.Text = "Next"
        '
        'TabWhere
        '
        Me.TabWhere.Controls.Add(Me.pnlWhere_Top)
        Me.TabWhere.Controls.Add(Me.pnlWhere_Bottom)
        Me.TabWhere.Location = New System.Drawing.Point(4, 5)
        Me.TabWhere.Name = "TabWhere"
        Me.TabWhere.Size = New System.Drawing.Size(491, 327)
        Me.TabWhere.TabIndex = 8
        Me.TabWhere.Text = "Where"
        Me.TabWhere.UseVisualStyleBackColor = True
        '
        'pnlWhere_Top
        '
        Me.pnlWhere_Top.Controls.Add(Me.pnlWhere_Mid)
        Me.pnlWhere_Top.Controls.Add(Me.Label7)
        Me.pnlWhere_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWhere_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlWhere_Top.Name = "pnlWhere_Top"
        Me.pnlWhere_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlWhere_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlWhere_Top.TabIndex = 0
        '
        'pnlWhere_Mid
        '
        Me.pnlWhere_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWhere_Mid.Controls.Add(Me.pnlWhere3)
        Me.pnlWhere_Mid.Controls.Add(Me.pnlWhere2)
        Me.pnlWhere_Mid.Controls.Add(Me.pnlWhere1)
        Me.pnlWhere_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWhere_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlWhere_Mid.Name = "pnlWhere_Mid"
        Me.pnlWhere_Mid.Padding = New System.Windows.Forms.Padding(100, 25, 100, 25)
        Me.pnlWhere_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlWhere_Mid.TabIndex = 1
        '
        'pnlWhere3
        '
        Me.pnlWhere3.Controls.Add(Me.cbxComputers)
        Me.pnlWhere3.Controls.Add(Me.lblComputer)
        Me.pnlWhere3.Controls.Add(Me.cbxLocations)
        Me.pnlWhere3.Controls.Add(Me.Label4)
        Me.pnlWhere3.Controls.Add(Me.cbxClients)
        Me.pnlWhere3.Controls.Add(Me.Label5)
        Me.pnlWhere3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWhere3.Location = New System.Drawing.Point(100, 75)
        Me.pnlWhere3.Name = "pnlWhere3"
        Me.pnlWhere3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWhere3.Size = New System.Drawing.Size(269, 141)
        Me.pnlWhere3.TabIndex = 2
        '
        'cbxComputers
        '
        Me.cbxComputers.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxComputers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxComputers.Location = New System.Drawing.Point(2, 107)
        Me.cbxComputers.Name = "cbxComputers"
        Me.cbxComputers.Size = New System.Drawing.Size(265, 21)
        Me.cbxComputers.TabIndex = 5
        '
        'lblComputer
        '
        Me.lblComputer.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblComputer.Location = New System.Drawing.Point(2, 86)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.Size = New System.Drawing.Size(265, 21)
        Me.lblComputer.TabIndex = 4
        Me.lblComputer.Text = "Computer"
        Me.lblComputer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxLocations
        '
        Me.cbxLocations.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocations.Location = New System.Drawing.Point(2, 65)
        Me.cbxLocations.Name = "cbxLocations"
        Me.cbxLocations.Size = New System.Drawing.Size(265, 21)
        Me.cbxLocations.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(2, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(265, 21)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Location"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxClients
        '
        Me.cbxClients.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxClients.Location = New System.Drawing.Point(2, 23)
        Me.cbxClients.Name = "cbxClients"
        Me.cbxClients.Size = New System.Drawing.Size(265, 21)
        Me.cbxClients.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(265, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Client"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.AutoSize = True
        Me.Label5.MaximumSize = New System.Drawing.Size(265, 0)
        '
        'pnlWhere2
        '
        Me.pnlWhere2.Controls.Add(Me.cbxAgentGroup)
        Me.pnlWhere2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWhere2.Location = New System.Drawing.Point(100, 50)
        Me.pnlWhere2.Name = "pnlWhere2"
        Me.pnlWhere2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWhere2.Size = New System.Drawing.Size(269, 25)
        Me.pnlWhere2.TabIndex = 1
        '
        'cbxAgentGroup
        '
        Me.cbxAgentGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAgentGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAgentGroup.Location = New System.Drawing.Point(2, 2)
        Me.cbxAgentGroup.Name = "cbxAgentGroup"
        Me.cbxAgentGroup.Size = New System.Drawing.Size(265, 21)
        Me.cbxAgentGroup.TabIndex = 0
        Me.cbxAgentGroup.Visible = False
        '
        'pnlWhere1
        '
        Me.pnlWhere1.Controls.Add(Me.lblGroups)
        Me.pnlWhere1.Controls.Add(Me.btnGroupEd)
        Me.pnlWhere1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWhere1.Location = New System.Drawing.Point(100, 25)
        Me.pnlWhere1.Name = "pnlWhere1"
        Me.pnlWhere1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlWhere1.Size = New System.Drawing.Size(269, 25)
        Me.pnlWhere1.TabIndex = 0
        Me.pnlWhere1.Visible = False
        '
        'lblGroups
        '
        Me.lblGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGroups.Location = New System.Drawing.Point(2, 2)
        Me.lblGroups.Name = "lblGroups"
        Me.lblGroups.Size = New System.Drawing.Size(190, 21)
        Me.lblGroups.TabIndex = 0
        Me.lblGroups.Text = "Group"
        Me.lblGroups.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnGroupEd
        '
        Me.btnGroupEd.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnGroupEd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnGroupEd.Location = New System.Drawing.Point(192, 2)
        Me.btnGroupEd.Name = "btnGroupEd"
        Me.btnGroupEd.Size = New System.Drawing.Size(75, 21)
        Me.btnGroupEd.TabIndex = 1
        Me.btnGroupEd.Text = "Group Editor"
        Me.btnGroupEd.Visible = False
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(471, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Select where you would like to run this..."
        '
        'pnlWhere_Bottom
        '
        Me.pnlWhere_Bottom.Controls.Add(Me.btnWhereBack)
        Me.pnlWhere_Bottom.Controls.Add(Me.Label57)
        Me.pnlWhere_Bottom.Controls.Add(Me.btnWhereNext)
        Me.pnlWhere_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlWhere_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlWhere_Bottom.Name = "pnlWhere_Bottom"
        Me.pnlWhere_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlWhere_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlWhere_Bottom.TabIndex = 1
        '
        'btnWhereBack
        '
        Me.btnWhereBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWhereBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWhereBack.Location = New System.Drawing.Point(321, 5)
        Me.btnWhereBack.Name = "btnWhereBack"
        Me.btnWhereBack.Size = New System.Drawing.Size(75, 21)
        Me.btnWhereBack.TabIndex = 0
        Me.btnWhereBack.Text = "Back"
        '
        'Label57
        '
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label57.Location = New System.Drawing.Point(396, 5)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(10, 21)
        Me.Label57.TabIndex = 1
        '
        'btnWhereNext
        '
        Me.btnWhereNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnWhereNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWhereNext.Location = New System.Drawing.Point(406, 5)
        Me.btnWhereNext.Name = "btnWhereNext"
        Me.btnWhereNext.Size = New System.Drawing.Size(75, 21)
        Me.btnWhereNext.TabIndex = 2
        Me.btnWhereNext.Text = "Next"
        '
        'TabOften
        '
        Me.TabOften.Controls.Add(Me.pnlOften_Top)
        Me.TabOften.Controls.Add(Me.pnlOften_Bottom)
        Me.TabOften.Location = New System.Drawing.Point(4, 5)
        Me.TabOften.Name = "TabOften"
        Me.TabOften.Size = New System.Drawing.Size(491, 327)
        Me.TabOften.TabIndex = 12
        Me.TabOften.Text = "Often"
        Me.TabOften.UseVisualStyleBackColor = True
        '
        'pnlOften_Top
        '
        Me.pnlOften_Top.Controls.Add(Me.pnlOften_Mid)
        Me.pnlOften_Top.Controls.Add(Me.Label38)
        Me.pnlOften_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOften_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlOften_Top.Name = "pnlOften_Top"
        Me.pnlOften_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlOften_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlOften_Top.TabIndex = 36
        '
        'pnlOften_Mid
        '
        Me.pnlOften_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOften_Mid.Controls.Add(Me.pnlOften3)
        Me.pnlOften_Mid.Controls.Add(Me.gbxDaysOfWeek)
        Me.pnlOften_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOften_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlOften_Mid.Name = "pnlOften_Mid"
        Me.pnlOften_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlOften_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlOften_Mid.TabIndex = 35
        '
        'pnlOften3
        '
        Me.pnlOften3.Controls.Add(Me.pnlOften2)
        Me.pnlOften3.Controls.Add(Me.pnlOften1)
        Me.pnlOften3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOften3.Location = New System.Drawing.Point(50, 25)
        Me.pnlOften3.Name = "pnlOften3"
        Me.pnlOften3.Padding = New System.Windows.Forms.Padding(0, 20, 20, 0)
        Me.pnlOften3.Size = New System.Drawing.Size(246, 202)
        Me.pnlOften3.TabIndex = 37
        '
        'pnlOften2
        '
        Me.pnlOften2.Controls.Add(Me.TxtInterval)
        Me.pnlOften2.Controls.Add(Me.lblSeconds)
        Me.pnlOften2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOften2.Location = New System.Drawing.Point(0, 45)
        Me.pnlOften2.Name = "pnlOften2"
        Me.pnlOften2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOften2.Size = New System.Drawing.Size(226, 25)
        Me.pnlOften2.TabIndex = 36
        '
        'TxtInterval
        '
        Me.TxtInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtInterval.Location = New System.Drawing.Point(143, 2)
        Me.TxtInterval.Name = "TxtInterval"
        Me.TxtInterval.Size = New System.Drawing.Size(81, 21)
        Me.TxtInterval.TabIndex = 29
        Me.TxtInterval.Visible = False
        '
        'lblSeconds
        '
        Me.lblSeconds.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSeconds.Location = New System.Drawing.Point(2, 2)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.Size = New System.Drawing.Size(141, 21)
        Me.lblSeconds.TabIndex = 31
        Me.lblSeconds.Text = "Seconds between Checks"
        Me.lblSeconds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSeconds.Visible = False
        '
        'pnlOften1
        '
        Me.pnlOften1.Controls.Add(Me.cbxInterval)
        Me.pnlOften1.Controls.Add(Me.Label13)
        Me.pnlOften1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOften1.Location = New System.Drawing.Point(0, 20)
        Me.pnlOften1.Name = "pnlOften1"
        Me.pnlOften1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlOften1.Size = New System.Drawing.Size(226, 25)
        Me.pnlOften1.TabIndex = 35
        '
        'cbxInterval
        '
        Me.cbxInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxInterval.Items.AddRange(New Object() {"Monthly", "Weekly", "Daily", "Hourly", "5 Minutes", "1 Minute", "30 Seconds", "Custom"})
        Me.cbxInterval.Location = New System.Drawing.Point(86, 2)
        Me.cbxInterval.Name = "cbxInterval"
        Me.cbxInterval.Size = New System.Drawing.Size(138, 21)
        Me.cbxInterval.TabIndex = 28
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label13.Location = New System.Drawing.Point(2, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 21)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Frequency"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbxDaysOfWeek
        '
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay7)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay6)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay5)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay4)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay3)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay2)
        Me.gbxDaysOfWeek.Controls.Add(Me.chkDay1)
        Me.gbxDaysOfWeek.Dock = System.Windows.Forms.DockStyle.Right
        Me.gbxDaysOfWeek.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxDaysOfWeek.Location = New System.Drawing.Point(296, 25)
        Me.gbxDaysOfWeek.Name = "gbxDaysOfWeek"
        Me.gbxDaysOfWeek.Size = New System.Drawing.Size(123, 202)
        Me.gbxDaysOfWeek.TabIndex = 30
        Me.gbxDaysOfWeek.TabStop = False
        Me.gbxDaysOfWeek.Text = "Days To Run"
        Me.gbxDaysOfWeek.Visible = False
        '
        'chkDay7
        '
        Me.chkDay7.Checked = True
        Me.chkDay7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay7.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay7.Location = New System.Drawing.Point(3, 149)
        Me.chkDay7.Name = "chkDay7"
        Me.chkDay7.Size = New System.Drawing.Size(117, 22)
        Me.chkDay7.TabIndex = 6
        Me.chkDay7.Text = "Saturday"
        '
        'chkDay6
        '
        Me.chkDay6.Checked = True
        Me.chkDay6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay6.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay6.Location = New System.Drawing.Point(3, 127)
        Me.chkDay6.Name = "chkDay6"
        Me.chkDay6.Size = New System.Drawing.Size(117, 22)
        Me.chkDay6.TabIndex = 5
        Me.chkDay6.Text = "Friday"
        '
        'chkDay5
        '
        Me.chkDay5.Checked = True
        Me.chkDay5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay5.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay5.Location = New System.Drawing.Point(3, 105)
        Me.chkDay5.Name = "chkDay5"
        Me.chkDay5.Size = New System.Drawing.Size(117, 22)
        Me.chkDay5.TabIndex = 4
        Me.chkDay5.Text = "Thursday"
        '
        'chkDay4
        '
        Me.chkDay4.Checked = True
        Me.chkDay4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay4.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay4.Location = New System.Drawing.Point(3, 83)
        Me.chkDay4.Name = "chkDay4"
        Me.chkDay4.Size = New System.Drawing.Size(117, 22)
        Me.chkDay4.TabIndex = 3
        Me.chkDay4.Text = "Wednesday"
        '
        'chkDay3
        '
        Me.chkDay3.Checked = True
        Me.chkDay3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay3.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay3.Location = New System.Drawing.Point(3, 61)
        Me.chkDay3.Name = "chkDay3"
        Me.chkDay3.Size = New System.Drawing.Size(117, 22)
        Me.chkDay3.TabIndex = 2
        Me.chkDay3.Text = "Tuesday"
        '
        'chkDay2
        '
        Me.chkDay2.Checked = True
        Me.chkDay2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay2.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay2.Location = New System.Drawing.Point(3, 39)
        Me.chkDay2.Name = "chkDay2"
        Me.chkDay2.Size = New System.Drawing.Size(117, 22)
        Me.chkDay2.TabIndex = 0
        Me.chkDay2.Text = "Monday"
        '
        'chkDay1
        '
        Me.chkDay1.Checked = True
        Me.chkDay1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDay1.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDay1.Location = New System.Drawing.Point(3, 17)
        Me.chkDay1.Name = "chkDay1"
        Me.chkDay1.Size = New System.Drawing.Size(117, 22)
        Me.chkDay1.TabIndex = 1
        Me.chkDay1.Text = "Sunday"
        '
        'Label38
        '
        Me.Label38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(10, 10)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(471, 22)
        Me.Label38.TabIndex = 27
        Me.Label38.Text = "Select how often you would like this to run..."
        '
        'pnlOften_Bottom
        '
        Me.pnlOften_Bottom.Controls.Add(Me.btnOftenBack)
        Me.pnlOften_Bottom.Controls.Add(Me.Label58)
        Me.pnlOften_Bottom.Controls.Add(Me.btnOftenNext)
        Me.pnlOften_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOften_Bottom.Location = New System.Drawing.Point(0, 296)
        Me.pnlOften_Bottom.Name = "pnlOften_Bottom"
        Me.pnlOften_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlOften_Bottom.Size = New System.Drawing.Size(491, 31)
        Me.pnlOften_Bottom.TabIndex = 35
        '
        'btnOftenBack
        '
        Me.btnOftenBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOftenBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOftenBack.Location = New System.Drawing.Point(321, 5)
        Me.btnOftenBack.Name = "btnOftenBack"
        Me.btnOftenBack.Size = New System.Drawing.Size(75, 21)
        Me.btnOftenBack.TabIndex = 33
        Me.btnOftenBack.Text = "Back"
        '
        'Label58
        '
        Me.Label58.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label58.Location = New System.Drawing.Point(396, 5)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(10, 21)
        Me.Label58.TabIndex = 34
        '
        'btnOftenNext
        '
        Me.btnOftenNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOftenNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOftenNext.Location = New System.Drawing.Point(406, 5)
        Me.btnOftenNext.Name = "btnOftenNext"
        Me.btnOftenNext.Size = New System.Drawing.Size(75, 21)
        Me.btnOftenNext.TabIndex = 32
        Me.btnOftenNext.Text = "Next"
        '
        'TabContact
        '
        Me.TabContact.Controls.Add(Me.pnlContact_Top)
        Me.TabContact.Controls.Add(Me.pnlContact_Bottom)
        Me.TabContact.Location = New System.Drawing.Point(4, 5)
        Me.TabContact.Name = "TabContact"
        Me.TabContact.Size = New System.Drawing.Size(491, 327)
        Me.TabContact.TabIndex = 13
        Me.TabContact.Text = "Contact"
        Me.TabContact.UseVisualStyleBackColor = True
        '
        'pnlContact_Top
        '
        Me.pnlContact_Top.Controls.Add(Me.pnlContact_Mid)
        Me.pnlContact_Top.Controls.Add(Me.Label40)
        Me.pnlContact_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContact_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlContact_Top.Name = "pnlContact_Top"
        Me.pnlContact_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlContact_Top.Size = New System.Drawing.Size(491, 296)
        Me.pnlContact_Top.TabIndex = 34
        '
        'pnlContact_Mid
        '
        Me.pnlContact_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContact_Mid.Controls.Add(Me.Panel27)
        Me.pnlContact_Mid.Controls.Add(Me.PanelRemoteMonitorTicketCategory)
        Me.pnlContact_Mid.Controls.Add(Me.AlertTemplateSelector)
        Me.pnlContact_Mid.Controls.Add(Me.pnlAlertFreq)
        Me.pnlContact_Mid.Controls.Add(Me.pnlAlertStyle)
        Me.pnlContact_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContact_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlContact_Mid.Name = "pnlContact_Mid"
        Me.pnlContact_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlContact_Mid.Size = New System.Drawing.Size(471, 254)
        Me.pnlContact_Mid.TabIndex = 33
        '
        'AlertTemplateSelector
        '
        Me.AlertTemplateSelector.AlertTemplateID = 0
        Me.AlertTemplateSelector.AlignComment = System.Drawing.ContentAlignment.TopRight
        Me.AlertTemplateSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.AlertTemplateSelector.Location = New System.Drawing.Point(50, 75)
        Me.AlertTemplateSelector.Name = "AlertTemplateSelector"
        Me.AlertTemplateSelector.Size = New System.Drawing.Size(369, 89)
        Me.AlertTemplateSelector.TabIndex = 35
        '
        'pnlAlertFreq
        '
        Me.pnlAlertFreq.Controls.Add(Me.cbxAlertFreq)
        Me.pnlAlertFreq.Controls.Add(Me.Label72)
        Me.pnlAlertFreq.Controls.Add(Me.Label79)
        Me.pnlAlertFreq.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlertFreq.Location = New System.Drawing.Point(50, 50)
        Me.pnlAlertFreq.Name = "pnlAlertFreq"
        Me.pnlAlertFreq.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlAlertFreq.Size = New System.Drawing.Size(369, 25)
        Me.pnlAlertFreq.TabIndex = 36
        Me.pnlAlertFreq.Visible = False
        '
        'cbxAlertFreq
        '
        Me.cbxAlertFreq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAlertFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertFreq.Items.AddRange(New Object() {"Send Fail After Success", "Once Per Day", "Once Per 2 Days", "Once Per 3 Days", "Once Per 4 Days", "Once Per 5 Days", "Once Per 6 Days", "Once Per 7 Days", "Once Per 30 Days", "Once Per 60 Days", "Once Per 90 Days", "Once Per Year", "Once Per 5 Years"})
        Me.cbxAlertFreq.Location = New System.Drawing.Point(99, 2)
        Me.cbxAlertFreq.Name = "cbxAlertFreq"
        Me.cbxAlertFreq.Size = New System.Drawing.Size(168, 21)
        Me.cbxAlertFreq.TabIndex = 31
        '
        'Label72
        '
        Me.Label72.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label72.Location = New System.Drawing.Point(2, 2)
        Me.Label72.Name = "Label72"
        Me.Label72.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label72.Size = New System.Drawing.Size(97, 21)
        Me.Label72.TabIndex = 30
        Me.Label72.Text = "Alert Style"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label79
        '
        Me.Label79.Dock = System.Windows.Forms.DockStyle.Right
    End Sub
End Class
