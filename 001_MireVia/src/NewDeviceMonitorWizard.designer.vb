Partial Class NewDeviceMonitorWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.WizardControl1 = New DevExpress.XtraWizard.WizardControl()
		Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		Me.PingRadio = New System.Windows.Forms.RadioButton()
		Me.TCPRadio = New System.Windows.Forms.RadioButton()
		Me.UDPRadio = New System.Windows.Forms.RadioButton()
		Me.SNMPRadio = New System.Windows.Forms.RadioButton()
		Me.WBEMRadio = New System.Windows.Forms.RadioButton()
		Me.IntervalPage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.GroupLabel = New System.Windows.Forms.Label()
		Me.CheckTypeLabel = New System.Windows.Forms.Label()
		Me.GROUPNAME_Label = New System.Windows.Forms.Label()
		Me.MONITORTYPE_Label = New System.Windows.Forms.Label()
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
		Me.IntervalUnitCombo = New System.Windows.Forms.ComboBox()
		Me.IntervalRunEveryLabel = New System.Windows.Forms.Label()
		Me.IntervalTextBox = New System.Windows.Forms.TextBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.IntervalWarningLabel = New System.Windows.Forms.Label()
		Me.CompletionPage = New DevExpress.XtraWizard.CompletionWizardPage()
		Me.ComparisonPage = New DevExpress.XtraWizard.WizardPage()
		Me.ResultEvalTableLayout = New System.Windows.Forms.TableLayoutPanel()
		Me.UcComparerData1 = New MireVia.ucComparerData()
		Me.ComparisonCombo = New System.Windows.Forms.ComboBox()
		Me.CheckTypeValueLabel = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.ComparisonDescriptionLabel = New System.Windows.Forms.Label()
		Me.ConfigurationPage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
		Me.ConfigPortLabel = New System.Windows.Forms.Label()
		Me.ConfigDataLabel = New System.Windows.Forms.Label()
		Me.ConfigurationSendTextBox = New System.Windows.Forms.TextBox()
		Me.PortCombo = New System.Windows.Forms.ComboBox()
		Me.NamespaceLabel = New System.Windows.Forms.Label()
		Me.NamespaceTextbox = New System.Windows.Forms.TextBox()
		Me.SNMPConfigurationPage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.SNMPOIDTextBox = New System.Windows.Forms.TextBox()
		Me.OIDLookupLinkLabel = New System.Windows.Forms.LinkLabel()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.SNMPGroupCombo = New System.Windows.Forms.ComboBox()
		Me.SNMPManufacturerCombo = New System.Windows.Forms.ComboBox()
		Me.SNMPModelCombo = New System.Windows.Forms.ComboBox()
		Me.SNMPCheckCombo = New System.Windows.Forms.ComboBox()
		Me.AlertsPage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.AlertStyleCombo = New System.Windows.Forms.ComboBox()
		Me.UcAlertTemplateSelector1 = New MireVia.ucAlertTemplateSelector()
		Me.TicketCategoryLabel = New System.Windows.Forms.Label()
		Me.ReportCategoryLabel = New System.Windows.Forms.Label()
		Me.TicketCategoryCombo = New System.Windows.Forms.ComboBox()
		Me.ReportCategoryCombo = New System.Windows.Forms.ComboBox()
		Me.AlertMessagePage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
		Me.OnSuccessGroupbox = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
		Me.SubjectSuccessLabel = New System.Windows.Forms.Label()
		Me.MessageSuccessLabel = New System.Windows.Forms.Label()
		Me.SubjectSuccessTextbox = New System.Windows.Forms.TextBox()
		Me.MessageSuccessTextbox = New System.Windows.Forms.TextBox()
		Me.OnFailureGroupbox = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
		Me.MessageSubjectFailureLabel = New System.Windows.Forms.Label()
		Me.MessageOnFailureLabel = New System.Windows.Forms.Label()
		Me.SubjectFailureTextBox = New System.Windows.Forms.TextBox()
		Me.MessageFailureTextbox = New System.Windows.Forms.TextBox()
		Me.CustomReplacementReminderLabel = New System.Windows.Forms.Label()
		Me.NameAndSummaryPage = New DevExpress.XtraWizard.WizardPage()
		Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
		Me.MonitorNameLabel = New System.Windows.Forms.Label()
		Me.MonitorNameTextbox = New System.Windows.Forms.TextBox()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
		Me.SummaryMonitorTypeLabel = New System.Windows.Forms.Label()
		Me.SummaryPortLabel = New System.Windows.Forms.Label()
		Me.SummaryDataToSendLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareWithLabel = New System.Windows.Forms.Label()
		Me.SummaryCheckIntervalLabel = New System.Windows.Forms.Label()
		Me.SummaryGroupLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertTemplateLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertSubjectSuccessLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertMessageSuccessLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertSubjectFailureLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertMessageFailureLabel = New System.Windows.Forms.Label()
		Me.SummaryComareMethodLabel = New System.Windows.Forms.Label()
		Me.SummaryMonitorTypeValueLabel = New System.Windows.Forms.Label()
		Me.SummaryPortValueLabel = New System.Windows.Forms.Label()
		Me.SummaryDataToSendValueLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareMethodValueLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareWithValueLabel = New System.Windows.Forms.Label()
		Me.SummaryMonitorIntervalValueLabel = New System.Windows.Forms.Label()
		Me.SummaryGroupValueLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertTemplateValueLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertSubjectSuccessValueLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertMessageSuccessValueLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertSubjectFailureValueLabel = New System.Windows.Forms.Label()
		Me.SummaryAlertMessageFailureValueLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateNormalLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateWarningLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateErrorLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateNormalValueLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateWarningValueLabel = New System.Windows.Forms.Label()
		Me.SummaryCompareStateErrorValueLabel = New System.Windows.Forms.Label()
		CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WizardControl1.SuspendLayout()
		Me.WelcomeWizardPage1.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.IntervalPage.SuspendLayout()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.TableLayoutPanel3.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.ComparisonPage.SuspendLayout()
		Me.ResultEvalTableLayout.SuspendLayout()
		Me.ConfigurationPage.SuspendLayout()
		Me.TableLayoutPanel4.SuspendLayout()
		Me.SNMPConfigurationPage.SuspendLayout()
		Me.TableLayoutPanel5.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.TableLayoutPanel6.SuspendLayout()
		Me.AlertsPage.SuspendLayout()
		Me.TableLayoutPanel7.SuspendLayout()
		Me.AlertMessagePage.SuspendLayout()
		Me.TableLayoutPanel8.SuspendLayout()
		Me.OnSuccessGroupbox.SuspendLayout()
		Me.TableLayoutPanel9.SuspendLayout()
		Me.OnFailureGroupbox.SuspendLayout()
		Me.TableLayoutPanel10.SuspendLayout()
		Me.NameAndSummaryPage.SuspendLayout()
		Me.TableLayoutPanel11.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.TableLayoutPanel12.SuspendLayout()
		Me.SuspendLayout()
		'
		'WizardControl1
		'
		Me.WizardControl1.Controls.Add(Me.WelcomeWizardPage1)
		Me.WizardControl1.Controls.Add(Me.IntervalPage)
		Me.WizardControl1.Controls.Add(Me.CompletionPage)
		Me.WizardControl1.Controls.Add(Me.ComparisonPage)
		Me.WizardControl1.Controls.Add(Me.ConfigurationPage)
		Me.WizardControl1.Controls.Add(Me.SNMPConfigurationPage)
		Me.WizardControl1.Controls.Add(Me.AlertsPage)
		Me.WizardControl1.Controls.Add(Me.AlertMessagePage)
		Me.WizardControl1.Controls.Add(Me.NameAndSummaryPage)
		Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WizardControl1.Location = New System.Drawing.Point(0, 0)
		Me.WizardControl1.Name = "WizardControl1"
		Me.WizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.ConfigurationPage, Me.IntervalPage, Me.ComparisonPage, Me.SNMPConfigurationPage, Me.AlertsPage, Me.AlertMessagePage, Me.NameAndSummaryPage, Me.CompletionPage})
		Me.WizardControl1.Size = New System.Drawing.Size(647, 434)
		Me.WizardControl1.Text = "Fabulous"
		'
		'WelcomeWizardPage1
		'
		Me.WelcomeWizardPage1.Controls.Add(Me.TableLayoutPanel2)
		Me.WelcomeWizardPage1.IntroductionText = ""
		Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
		Me.WelcomeWizardPage1.ProceedText = ""
		Me.WelcomeWizardPage1.Size = New System.Drawing.Size(430, 301)
		Me.WelcomeWizardPage1.Text = "What would you like to monitor?"
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
		Me.TableLayoutPanel2.ColumnCount = 1
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.PingRadio, 0, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.TCPRadio, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.UDPRadio, 0, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.SNMPRadio, 0, 3)
		Me.TableLayoutPanel2.Controls.Add(Me.WBEMRadio, 0, 4)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 30)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 5
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(430, 161)
		Me.TableLayoutPanel2.TabIndex = 9
		'
		'PingRadio
		'
		Me.PingRadio.AutoSize = True
		Me.PingRadio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PingRadio.Location = New System.Drawing.Point(10, 3)
		Me.PingRadio.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.PingRadio.Name = "PingRadio"
		Me.PingRadio.Size = New System.Drawing.Size(417, 26)
		Me.PingRadio.TabIndex = 0
		Me.PingRadio.TabStop = True
		Me.PingRadio.Text = "Ping  -  Latency and simple connectivity"
		Me.PingRadio.UseVisualStyleBackColor = True
		'
		'TCPRadio
		'
		Me.TCPRadio.AutoSize = True
		Me.TCPRadio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TCPRadio.Location = New System.Drawing.Point(10, 35)
		Me.TCPRadio.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.TCPRadio.Name = "TCPRadio"
		Me.TCPRadio.Size = New System.Drawing.Size(417, 26)
		Me.TCPRadio.TabIndex = 1
		Me.TCPRadio.TabStop = True
		Me.TCPRadio.Text = "TCP  -  POP, SNMP, HTTP and others"
		Me.TCPRadio.UseVisualStyleBackColor = True
		'
		'UDPRadio
		'
		Me.UDPRadio.AutoSize = True
		Me.UDPRadio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.UDPRadio.Location = New System.Drawing.Point(10, 67)
		Me.UDPRadio.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.UDPRadio.Name = "UDPRadio"
		Me.UDPRadio.Size = New System.Drawing.Size(417, 26)
		Me.UDPRadio.TabIndex = 2
		Me.UDPRadio.TabStop = True
		Me.UDPRadio.Text = "UDP  -  Radius, DNS and others"
		Me.UDPRadio.UseVisualStyleBackColor = True
		'
		'SNMPRadio
		'
		Me.SNMPRadio.AutoSize = True
		Me.SNMPRadio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPRadio.Location = New System.Drawing.Point(10, 99)
		Me.SNMPRadio.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.SNMPRadio.Name = "SNMPRadio"
		Me.SNMPRadio.Size = New System.Drawing.Size(417, 26)
		Me.SNMPRadio.TabIndex = 3
		Me.SNMPRadio.TabStop = True
		Me.SNMPRadio.Text = "SNMP  -  Simple Network Management Protocol"
		Me.SNMPRadio.UseVisualStyleBackColor = True
		'
		'WBEMRadio
		'
		Me.WBEMRadio.AutoSize = True
		Me.WBEMRadio.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WBEMRadio.Location = New System.Drawing.Point(10, 131)
		Me.WBEMRadio.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.WBEMRadio.Name = "WBEMRadio"
		Me.WBEMRadio.Size = New System.Drawing.Size(417, 27)
		Me.WBEMRadio.TabIndex = 4
		Me.WBEMRadio.TabStop = True
		Me.WBEMRadio.Text = "WBEM  -  Web-Based Enterprise Management"
		Me.WBEMRadio.UseVisualStyleBackColor = True
		'
		'IntervalPage
		'
		Me.IntervalPage.Controls.Add(Me.TableLayoutPanel1)
		Me.IntervalPage.DescriptionText = "How often should this monitor run?"
		Me.IntervalPage.Name = "IntervalPage"
		Me.IntervalPage.Size = New System.Drawing.Size(615, 289)
		Me.IntervalPage.Text = "Monitor Interval"
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
		Me.TableLayoutPanel1.ColumnCount = 3
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.24985!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.01511!))
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.73505!))
		Me.TableLayoutPanel1.Controls.Add(Me.GroupLabel, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.CheckTypeLabel, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.GROUPNAME_Label, 1, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.MONITORTYPE_Label, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 3)
		Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 4
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'GroupLabel
		'
		Me.GroupLabel.AutoSize = True
		Me.GroupLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupLabel.Location = New System.Drawing.Point(3, 0)
		Me.GroupLabel.Name = "GroupLabel"
		Me.GroupLabel.Size = New System.Drawing.Size(106, 28)
		Me.GroupLabel.TabIndex = 3
		Me.GroupLabel.Text = "Group:"
		Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.GroupLabel.Visible = False
		'
		'CheckTypeLabel
		'
		Me.CheckTypeLabel.AutoSize = True
		Me.CheckTypeLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CheckTypeLabel.Location = New System.Drawing.Point(3, 28)
		Me.CheckTypeLabel.Name = "CheckTypeLabel"
		Me.CheckTypeLabel.Size = New System.Drawing.Size(106, 28)
		Me.CheckTypeLabel.TabIndex = 4
		Me.CheckTypeLabel.Text = "Check Type:"
		Me.CheckTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CheckTypeLabel.Visible = False
		'
		'GROUPNAME_Label
		'
		Me.GROUPNAME_Label.AutoSize = True
		Me.GROUPNAME_Label.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GROUPNAME_Label.Location = New System.Drawing.Point(115, 0)
		Me.GROUPNAME_Label.Name = "GROUPNAME_Label"
		Me.GROUPNAME_Label.Size = New System.Drawing.Size(393, 28)
		Me.GROUPNAME_Label.TabIndex = 5
		Me.GROUPNAME_Label.Text = "GROUPNAME"
		Me.GROUPNAME_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.GROUPNAME_Label.Visible = False
		'
		'MONITORTYPE_Label
		'
		Me.MONITORTYPE_Label.AutoSize = True
		Me.MONITORTYPE_Label.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MONITORTYPE_Label.Location = New System.Drawing.Point(115, 28)
		Me.MONITORTYPE_Label.Name = "MONITORTYPE_Label"
		Me.MONITORTYPE_Label.Size = New System.Drawing.Size(393, 28)
		Me.MONITORTYPE_Label.TabIndex = 6
		Me.MONITORTYPE_Label.Text = "MONITORTYPE"
		Me.MONITORTYPE_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.MONITORTYPE_Label.Visible = False
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.ColumnCount = 5
		Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 3)
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel3.Controls.Add(Me.IntervalUnitCombo, 3, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.IntervalRunEveryLabel, 1, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.IntervalTextBox, 2, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 1, 1)
		Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 116)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 2
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(609, 170)
		Me.TableLayoutPanel3.TabIndex = 9
		'
		'IntervalUnitCombo
		'
		Me.IntervalUnitCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.IntervalUnitCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.IntervalUnitCombo.FormattingEnabled = True
		Me.IntervalUnitCombo.Items.AddRange(New Object() {"Days", "Hours", "Minutes", "Seconds"})
		Me.IntervalUnitCombo.Location = New System.Drawing.Point(300, 3)
		Me.IntervalUnitCombo.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.IntervalUnitCombo.Name = "IntervalUnitCombo"
		Me.IntervalUnitCombo.Size = New System.Drawing.Size(137, 21)
		Me.IntervalUnitCombo.TabIndex = 2
		'
		'IntervalRunEveryLabel
		'
		Me.IntervalRunEveryLabel.AutoSize = True
		Me.IntervalRunEveryLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.IntervalRunEveryLabel.Location = New System.Drawing.Point(171, 0)
		Me.IntervalRunEveryLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 8)
		Me.IntervalRunEveryLabel.Name = "IntervalRunEveryLabel"
		Me.IntervalRunEveryLabel.Size = New System.Drawing.Size(56, 19)
		Me.IntervalRunEveryLabel.TabIndex = 0
		Me.IntervalRunEveryLabel.Text = "Run every"
		Me.IntervalRunEveryLabel.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'IntervalTextBox
		'
		Me.IntervalTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.IntervalTextBox.Location = New System.Drawing.Point(235, 3)
		Me.IntervalTextBox.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
		Me.IntervalTextBox.MaxLength = 5
		Me.IntervalTextBox.Name = "IntervalTextBox"
		Me.IntervalTextBox.Size = New System.Drawing.Size(50, 20)
		Me.IntervalTextBox.TabIndex = 1
		Me.IntervalTextBox.Text = "5"
		Me.IntervalTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Panel1
		'
		Me.TableLayoutPanel3.SetColumnSpan(Me.Panel1, 3)
		Me.Panel1.Controls.Add(Me.IntervalWarningLabel)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(171, 30)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(266, 137)
		Me.Panel1.TabIndex = 3
		'
		'IntervalWarningLabel
		'
		Me.IntervalWarningLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.IntervalWarningLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.IntervalWarningLabel.ForeColor = System.Drawing.Color.Red
		Me.IntervalWarningLabel.Location = New System.Drawing.Point(0, 0)
		Me.IntervalWarningLabel.Name = "IntervalWarningLabel"
		Me.IntervalWarningLabel.Size = New System.Drawing.Size(266, 137)
		Me.IntervalWarningLabel.TabIndex = 8
		Me.IntervalWarningLabel.Text = "WARNING: device monitors will add processing and network overhead to probe compu" &
	"ters.  Be careful creating monitors that repeat rapidly."
		Me.IntervalWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.IntervalWarningLabel.Visible = False
		'
		'CompletionPage
		'
		Me.CompletionPage.FinishText = "Your new group monitor is ready."
		Me.CompletionPage.Name = "CompletionPage"
		Me.CompletionPage.ProceedText = "To save this monitor, click Finish"
		Me.CompletionPage.Size = New System.Drawing.Size(430, 301)
		Me.CompletionPage.Text = "New Device Monitor Complete"
		'
		'ComparisonPage
		'
		Me.ComparisonPage.Controls.Add(Me.ResultEvalTableLayout)
		Me.ComparisonPage.DescriptionText = "How should the result of the check be evaluated?"
		Me.ComparisonPage.Name = "ComparisonPage"
		Me.ComparisonPage.Size = New System.Drawing.Size(615, 289)
		Me.ComparisonPage.Text = "Result Evaluation"
		'
		'ResultEvalTableLayout
		'
		Me.ResultEvalTableLayout.BackColor = System.Drawing.Color.Transparent
		Me.ResultEvalTableLayout.ColumnCount = 3
		Me.ResultEvalTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.ResultEvalTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.ResultEvalTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.ResultEvalTableLayout.Controls.Add(Me.UcComparerData1, 1, 4)
		Me.ResultEvalTableLayout.Controls.Add(Me.ComparisonCombo, 1, 2)
		Me.ResultEvalTableLayout.Controls.Add(Me.CheckTypeValueLabel, 1, 1)
		Me.ResultEvalTableLayout.Controls.Add(Me.Label2, 1, 0)
		Me.ResultEvalTableLayout.Controls.Add(Me.ComparisonDescriptionLabel, 2, 2)
		Me.ResultEvalTableLayout.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ResultEvalTableLayout.Location = New System.Drawing.Point(0, 0)
		Me.ResultEvalTableLayout.Name = "ResultEvalTableLayout"
		Me.ResultEvalTableLayout.RowCount = 5
		Me.ResultEvalTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.09241!))
		Me.ResultEvalTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.ResultEvalTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.31931!))
		Me.ResultEvalTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.68647!))
		Me.ResultEvalTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 51.90182!))
		Me.ResultEvalTableLayout.Size = New System.Drawing.Size(615, 289)
		Me.ResultEvalTableLayout.TabIndex = 1
		'
		'UcComparerData1
		'
		Me.ResultEvalTableLayout.SetColumnSpan(Me.UcComparerData1, 2)
		Me.UcComparerData1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.UcComparerData1.Location = New System.Drawing.Point(156, 157)
		Me.UcComparerData1.Name = "UcComparerData1"
		Me.UcComparerData1.ReadOnly = True
		Me.UcComparerData1.Size = New System.Drawing.Size(456, 129)
		Me.UcComparerData1.TabIndex = 7
		'
		'ComparisonCombo
		'
		Me.ComparisonCombo.Dock = System.Windows.Forms.DockStyle.Top
		Me.ComparisonCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComparisonCombo.FormattingEnabled = True
		Me.ComparisonCombo.Location = New System.Drawing.Point(203, 84)
		Me.ComparisonCombo.Margin = New System.Windows.Forms.Padding(50, 3, 50, 3)
		Me.ComparisonCombo.Name = "ComparisonCombo"
		Me.ComparisonCombo.Size = New System.Drawing.Size(207, 21)
		Me.ComparisonCombo.TabIndex = 10
		'
		'CheckTypeValueLabel
		'
		Me.CheckTypeValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CheckTypeValueLabel.Location = New System.Drawing.Point(156, 48)
		Me.CheckTypeValueLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 15)
		Me.CheckTypeValueLabel.Name = "CheckTypeValueLabel"
		Me.CheckTypeValueLabel.Size = New System.Drawing.Size(301, 18)
		Me.CheckTypeValueLabel.TabIndex = 8
		Me.CheckTypeValueLabel.Text = "[Ping Latency]"
		Me.CheckTypeValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Label2.Location = New System.Drawing.Point(156, 35)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(301, 13)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "The monitor  is normal (no alert) when:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ComparisonDescriptionLabel
		'
		Me.ComparisonDescriptionLabel.AutoSize = True
		Me.ComparisonDescriptionLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ComparisonDescriptionLabel.Location = New System.Drawing.Point(463, 81)
		Me.ComparisonDescriptionLabel.Name = "ComparisonDescriptionLabel"
		Me.ResultEvalTableLayout.SetRowSpan(Me.ComparisonDescriptionLabel, 2)
		Me.ComparisonDescriptionLabel.Size = New System.Drawing.Size(149, 73)
		Me.ComparisonDescriptionLabel.TabIndex = 14
		Me.ComparisonDescriptionLabel.Text = "Comparison Description"
		'
		'ConfigurationPage
		'
		Me.ConfigurationPage.Controls.Add(Me.TableLayoutPanel4)
		Me.ConfigurationPage.DescriptionText = "Enter settings for this monitor action"
		Me.ConfigurationPage.Name = "ConfigurationPage"
		Me.ConfigurationPage.Size = New System.Drawing.Size(615, 289)
		Me.ConfigurationPage.Text = "Configuration"
		'
		'TableLayoutPanel4
		'
		Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Transparent
		Me.TableLayoutPanel4.ColumnCount = 1
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel4.Controls.Add(Me.ConfigPortLabel, 0, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.ConfigDataLabel, 0, 4)
		Me.TableLayoutPanel4.Controls.Add(Me.ConfigurationSendTextBox, 0, 5)
		Me.TableLayoutPanel4.Controls.Add(Me.PortCombo, 0, 1)
		Me.TableLayoutPanel4.Controls.Add(Me.NamespaceLabel, 0, 2)
		Me.TableLayoutPanel4.Controls.Add(Me.NamespaceTextbox, 0, 3)
		Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(25)
		Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
		Me.TableLayoutPanel4.Padding = New System.Windows.Forms.Padding(125, 50, 125, 50)
		Me.TableLayoutPanel4.RowCount = 6
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel4.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel4.TabIndex = 2
		'
		'ConfigPortLabel
		'
		Me.ConfigPortLabel.AutoSize = True
		Me.ConfigPortLabel.Location = New System.Drawing.Point(128, 60)
		Me.ConfigPortLabel.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
		Me.ConfigPortLabel.Name = "ConfigPortLabel"
		Me.ConfigPortLabel.Size = New System.Drawing.Size(29, 13)
		Me.ConfigPortLabel.TabIndex = 1
		Me.ConfigPortLabel.Text = "Port:"
		'
		'ConfigDataLabel
		'
		Me.ConfigDataLabel.AutoSize = True
		Me.ConfigDataLabel.Location = New System.Drawing.Point(128, 149)
		Me.ConfigDataLabel.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
		Me.ConfigDataLabel.Name = "ConfigDataLabel"
		Me.ConfigDataLabel.Size = New System.Drawing.Size(126, 13)
		Me.ConfigDataLabel.TabIndex = 2
		Me.ConfigDataLabel.Text = "Text to send on connect:"
		'
		'ConfigurationSendTextBox
		'
		Me.ConfigurationSendTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ConfigurationSendTextBox.Location = New System.Drawing.Point(128, 165)
		Me.ConfigurationSendTextBox.Multiline = True
		Me.ConfigurationSendTextBox.Name = "ConfigurationSendTextBox"
		Me.ConfigurationSendTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.ConfigurationSendTextBox.Size = New System.Drawing.Size(359, 71)
		Me.ConfigurationSendTextBox.TabIndex = 1
		'
		'PortCombo
		'
		Me.PortCombo.FormattingEnabled = True
		Me.PortCombo.Location = New System.Drawing.Point(128, 76)
		Me.PortCombo.Name = "PortCombo"
		Me.PortCombo.Size = New System.Drawing.Size(184, 21)
		Me.PortCombo.TabIndex = 0
		'
		'NamespaceLabel
		'
		Me.NamespaceLabel.AutoSize = True
		Me.NamespaceLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NamespaceLabel.Location = New System.Drawing.Point(128, 100)
		Me.NamespaceLabel.Name = "NamespaceLabel"
		Me.NamespaceLabel.Size = New System.Drawing.Size(359, 13)
		Me.NamespaceLabel.TabIndex = 3
		Me.NamespaceLabel.Text = "Namespace:"
		'
		'NamespaceTextbox
		'
		Me.NamespaceTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.NamespaceTextbox.Location = New System.Drawing.Point(128, 116)
		Me.NamespaceTextbox.Name = "NamespaceTextbox"
		Me.NamespaceTextbox.Size = New System.Drawing.Size(359, 20)
		Me.NamespaceTextbox.TabIndex = 4
		'
		'SNMPConfigurationPage
		'
		Me.SNMPConfigurationPage.Controls.Add(Me.TableLayoutPanel5)
		Me.SNMPConfigurationPage.DescriptionText = "Enter the SNMP monitor settings"
		Me.SNMPConfigurationPage.Name = "SNMPConfigurationPage"
		Me.SNMPConfigurationPage.Size = New System.Drawing.Size(615, 289)
		Me.SNMPConfigurationPage.Text = "Configuration"
		'
		'TableLayoutPanel5
		'
		Me.TableLayoutPanel5.BackColor = System.Drawing.Color.Transparent
		Me.TableLayoutPanel5.ColumnCount = 6
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
		Me.TableLayoutPanel5.Controls.Add(Me.Label1, 2, 1)
		Me.TableLayoutPanel5.Controls.Add(Me.SNMPOIDTextBox, 2, 2)
		Me.TableLayoutPanel5.Controls.Add(Me.OIDLookupLinkLabel, 3, 1)
		Me.TableLayoutPanel5.Controls.Add(Me.GroupBox1, 1, 4)
		Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 6
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.59919!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.835341!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 61.84739!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.55061!))
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel5.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label1.Location = New System.Drawing.Point(156, 41)
		Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 1)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(147, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "OID:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'SNMPOIDTextBox
		'
		Me.TableLayoutPanel5.SetColumnSpan(Me.SNMPOIDTextBox, 2)
		Me.SNMPOIDTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPOIDTextBox.Location = New System.Drawing.Point(156, 58)
		Me.SNMPOIDTextBox.Name = "SNMPOIDTextBox"
		Me.SNMPOIDTextBox.Size = New System.Drawing.Size(300, 20)
		Me.SNMPOIDTextBox.TabIndex = 2
		'
		'OIDLookupLinkLabel
		'
		Me.OIDLookupLinkLabel.AutoSize = True
		Me.OIDLookupLinkLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.OIDLookupLinkLabel.Location = New System.Drawing.Point(309, 41)
		Me.OIDLookupLinkLabel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 1)
		Me.OIDLookupLinkLabel.Name = "OIDLookupLinkLabel"
		Me.OIDLookupLinkLabel.Size = New System.Drawing.Size(147, 13)
		Me.OIDLookupLinkLabel.TabIndex = 3
		Me.OIDLookupLinkLabel.TabStop = True
		Me.OIDLookupLinkLabel.Text = "OID Lookup"
		Me.OIDLookupLinkLabel.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'GroupBox1
		'
		Me.TableLayoutPanel5.SetColumnSpan(Me.GroupBox1, 4)
		Me.GroupBox1.Controls.Add(Me.TableLayoutPanel6)
		Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox1.Location = New System.Drawing.Point(126, 106)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(360, 148)
		Me.GroupBox1.TabIndex = 4
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Known SNMP Checks"
		'
		'TableLayoutPanel6
		'
		Me.TableLayoutPanel6.ColumnCount = 4
		Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
		Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 71.42857!))
		Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
		Me.TableLayoutPanel6.Controls.Add(Me.Label3, 1, 1)
		Me.TableLayoutPanel6.Controls.Add(Me.Label4, 1, 2)
		Me.TableLayoutPanel6.Controls.Add(Me.Label5, 1, 3)
		Me.TableLayoutPanel6.Controls.Add(Me.Label7, 1, 4)
		Me.TableLayoutPanel6.Controls.Add(Me.SNMPGroupCombo, 2, 1)
		Me.TableLayoutPanel6.Controls.Add(Me.SNMPManufacturerCombo, 2, 2)
		Me.TableLayoutPanel6.Controls.Add(Me.SNMPModelCombo, 2, 3)
		Me.TableLayoutPanel6.Controls.Add(Me.SNMPCheckCombo, 2, 4)
		Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 16)
		Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
		Me.TableLayoutPanel6.RowCount = 6
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel6.Size = New System.Drawing.Size(354, 129)
		Me.TableLayoutPanel6.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label3.Location = New System.Drawing.Point(42, 10)
		Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 7)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(73, 20)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "Group:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label4.Location = New System.Drawing.Point(42, 37)
		Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 7)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(73, 20)
		Me.Label4.TabIndex = 1
		Me.Label4.Text = "Manufacturer:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label5.Location = New System.Drawing.Point(42, 64)
		Me.Label5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 7)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(73, 20)
		Me.Label5.TabIndex = 2
		Me.Label5.Text = "Model:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label7.Location = New System.Drawing.Point(42, 91)
		Me.Label7.Margin = New System.Windows.Forms.Padding(3, 0, 3, 7)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(73, 20)
		Me.Label7.TabIndex = 3
		Me.Label7.Text = "Check:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomRight
		'
		'SNMPGroupCombo
		'
		Me.SNMPGroupCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPGroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SNMPGroupCombo.FormattingEnabled = True
		Me.SNMPGroupCombo.Location = New System.Drawing.Point(121, 13)
		Me.SNMPGroupCombo.Name = "SNMPGroupCombo"
		Me.SNMPGroupCombo.Size = New System.Drawing.Size(190, 21)
		Me.SNMPGroupCombo.TabIndex = 4
		'
		'SNMPManufacturerCombo
		'
		Me.SNMPManufacturerCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPManufacturerCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SNMPManufacturerCombo.FormattingEnabled = True
		Me.SNMPManufacturerCombo.Location = New System.Drawing.Point(121, 40)
		Me.SNMPManufacturerCombo.Name = "SNMPManufacturerCombo"
		Me.SNMPManufacturerCombo.Size = New System.Drawing.Size(190, 21)
		Me.SNMPManufacturerCombo.TabIndex = 5
		'
		'SNMPModelCombo
		'
		Me.SNMPModelCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPModelCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SNMPModelCombo.FormattingEnabled = True
		Me.SNMPModelCombo.Location = New System.Drawing.Point(121, 67)
		Me.SNMPModelCombo.Name = "SNMPModelCombo"
		Me.SNMPModelCombo.Size = New System.Drawing.Size(190, 21)
		Me.SNMPModelCombo.TabIndex = 6
		'
		'SNMPCheckCombo
		'
		Me.SNMPCheckCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SNMPCheckCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.SNMPCheckCombo.FormattingEnabled = True
		Me.SNMPCheckCombo.Location = New System.Drawing.Point(121, 94)
		Me.SNMPCheckCombo.Name = "SNMPCheckCombo"
		Me.SNMPCheckCombo.Size = New System.Drawing.Size(190, 21)
		Me.SNMPCheckCombo.TabIndex = 7
		'
		'AlertsPage
		'
		Me.AlertsPage.Controls.Add(Me.TableLayoutPanel7)
		Me.AlertsPage.DescriptionText = "What happens when your monitor fails?"
		Me.AlertsPage.Name = "AlertsPage"
		Me.AlertsPage.Size = New System.Drawing.Size(615, 289)
		Me.AlertsPage.Text = "Configure Alerting"
		'
		'TableLayoutPanel7
		'
		Me.TableLayoutPanel7.ColumnCount = 5
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.7318!))
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.09962!))
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.37165!))
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.41379!))
		Me.TableLayoutPanel7.Controls.Add(Me.Label6, 1, 1)
		Me.TableLayoutPanel7.Controls.Add(Me.Label8, 3, 1)
		Me.TableLayoutPanel7.Controls.Add(Me.AlertStyleCombo, 2, 1)
		Me.TableLayoutPanel7.Controls.Add(Me.UcAlertTemplateSelector1, 1, 2)
		Me.TableLayoutPanel7.Controls.Add(Me.TicketCategoryLabel, 1, 3)
		Me.TableLayoutPanel7.Controls.Add(Me.ReportCategoryLabel, 1, 4)
		Me.TableLayoutPanel7.Controls.Add(Me.TicketCategoryCombo, 2, 3)
		Me.TableLayoutPanel7.Controls.Add(Me.ReportCategoryCombo, 2, 4)
		Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
		Me.TableLayoutPanel7.RowCount = 6
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.28571!))
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 51.42857!))
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.28572!))
		Me.TableLayoutPanel7.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel7.TabIndex = 0
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label6.Location = New System.Drawing.Point(106, 50)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(87, 27)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "When to Alert:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label8.Location = New System.Drawing.Point(377, 50)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(116, 27)
		Me.Label8.TabIndex = 1
		Me.Label8.Text = "That Monitor Fails"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AlertStyleCombo
		'
		Me.AlertStyleCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.AlertStyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AlertStyleCombo.FormattingEnabled = True
		Me.AlertStyleCombo.Location = New System.Drawing.Point(199, 53)
		Me.AlertStyleCombo.Name = "AlertStyleCombo"
		Me.AlertStyleCombo.Size = New System.Drawing.Size(172, 21)
		Me.AlertStyleCombo.TabIndex = 2
		'
		'UcAlertTemplateSelector1
		'
		Me.UcAlertTemplateSelector1.AlertTemplateID = 0
		Me.UcAlertTemplateSelector1.AlignComment = System.Drawing.ContentAlignment.TopLeft
		Me.TableLayoutPanel7.SetColumnSpan(Me.UcAlertTemplateSelector1, 3)
		Me.UcAlertTemplateSelector1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.UcAlertTemplateSelector1.Location = New System.Drawing.Point(106, 80)
		Me.UcAlertTemplateSelector1.Name = "UcAlertTemplateSelector1"
		Me.UcAlertTemplateSelector1.Size = New System.Drawing.Size(387, 100)
		Me.UcAlertTemplateSelector1.TabIndex = 3
		'
		'TicketCategoryLabel
		'
		Me.TicketCategoryLabel.AutoSize = True
		Me.TicketCategoryLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TicketCategoryLabel.Location = New System.Drawing.Point(106, 183)
		Me.TicketCategoryLabel.Name = "TicketCategoryLabel"
		Me.TicketCategoryLabel.Size = New System.Drawing.Size(87, 27)
		Me.TicketCategoryLabel.TabIndex = 4
		Me.TicketCategoryLabel.Text = "Ticket Category:"
		Me.TicketCategoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ReportCategoryLabel
		'
		Me.ReportCategoryLabel.AutoSize = True
		Me.ReportCategoryLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ReportCategoryLabel.Location = New System.Drawing.Point(106, 210)
		Me.ReportCategoryLabel.Name = "ReportCategoryLabel"
		Me.ReportCategoryLabel.Size = New System.Drawing.Size(87, 27)
		Me.ReportCategoryLabel.TabIndex = 5
		Me.ReportCategoryLabel.Text = "Report Category:"
		Me.ReportCategoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TicketCategoryCombo
		'
		Me.TableLayoutPanel7.SetColumnSpan(Me.TicketCategoryCombo, 2)
		Me.TicketCategoryCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TicketCategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.TicketCategoryCombo.FormattingEnabled = True
		Me.TicketCategoryCombo.Location = New System.Drawing.Point(199, 186)
		Me.TicketCategoryCombo.Name = "TicketCategoryCombo"
		Me.TicketCategoryCombo.Size = New System.Drawing.Size(294, 21)
		Me.TicketCategoryCombo.TabIndex = 6
		'
		'ReportCategoryCombo
		'
		Me.TableLayoutPanel7.SetColumnSpan(Me.ReportCategoryCombo, 2)
		Me.ReportCategoryCombo.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ReportCategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ReportCategoryCombo.FormattingEnabled = True
		Me.ReportCategoryCombo.Location = New System.Drawing.Point(199, 213)
		Me.ReportCategoryCombo.Name = "ReportCategoryCombo"
		Me.ReportCategoryCombo.Size = New System.Drawing.Size(294, 21)
		Me.ReportCategoryCombo.TabIndex = 7
		'
		'AlertMessagePage
		'
		Me.AlertMessagePage.Controls.Add(Me.TableLayoutPanel8)
		Me.AlertMessagePage.DescriptionText = "Customize the alert message that will be generated for this monitor"
		Me.AlertMessagePage.Name = "AlertMessagePage"
		Me.AlertMessagePage.Size = New System.Drawing.Size(615, 289)
		Me.AlertMessagePage.Text = "Alert Message"
		'
		'TableLayoutPanel8
		'
		Me.TableLayoutPanel8.ColumnCount = 3
		Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.47231!))
		Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.26385!))
		Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.26384!))
		Me.TableLayoutPanel8.Controls.Add(Me.OnSuccessGroupbox, 1, 1)
		Me.TableLayoutPanel8.Controls.Add(Me.OnFailureGroupbox, 1, 3)
		Me.TableLayoutPanel8.Controls.Add(Me.CustomReplacementReminderLabel, 1, 4)
		Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
		Me.TableLayoutPanel8.RowCount = 5
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
		Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
		Me.TableLayoutPanel8.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel8.TabIndex = 0
		'
		'OnSuccessGroupbox
		'
		Me.OnSuccessGroupbox.Controls.Add(Me.TableLayoutPanel9)
		Me.OnSuccessGroupbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.OnSuccessGroupbox.Location = New System.Drawing.Point(98, 23)
		Me.OnSuccessGroupbox.Name = "OnSuccessGroupbox"
		Me.OnSuccessGroupbox.Size = New System.Drawing.Size(407, 104)
		Me.OnSuccessGroupbox.TabIndex = 5
		Me.OnSuccessGroupbox.TabStop = False
		Me.OnSuccessGroupbox.Text = "On Success"
		'
		'TableLayoutPanel9
		'
		Me.TableLayoutPanel9.ColumnCount = 2
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel9.Controls.Add(Me.SubjectSuccessLabel, 0, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.MessageSuccessLabel, 0, 1)
		Me.TableLayoutPanel9.Controls.Add(Me.SubjectSuccessTextbox, 1, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.MessageSuccessTextbox, 1, 1)
		Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 16)
		Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
		Me.TableLayoutPanel9.RowCount = 2
		Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel9.Size = New System.Drawing.Size(401, 85)
		Me.TableLayoutPanel9.TabIndex = 0
		'
		'SubjectSuccessLabel
		'
		Me.SubjectSuccessLabel.AutoSize = True
		Me.SubjectSuccessLabel.Location = New System.Drawing.Point(3, 6)
		Me.SubjectSuccessLabel.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
		Me.SubjectSuccessLabel.Name = "SubjectSuccessLabel"
		Me.SubjectSuccessLabel.Size = New System.Drawing.Size(46, 13)
		Me.SubjectSuccessLabel.TabIndex = 0
		Me.SubjectSuccessLabel.Text = "Subject:"
		'
		'MessageSuccessLabel
		'
		Me.MessageSuccessLabel.AutoSize = True
		Me.MessageSuccessLabel.Location = New System.Drawing.Point(3, 32)
		Me.MessageSuccessLabel.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
		Me.MessageSuccessLabel.Name = "MessageSuccessLabel"
		Me.MessageSuccessLabel.Size = New System.Drawing.Size(53, 13)
		Me.MessageSuccessLabel.TabIndex = 1
		Me.MessageSuccessLabel.Text = "Message:"
		'
		'SubjectSuccessTextbox
		'
		Me.SubjectSuccessTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SubjectSuccessTextbox.Location = New System.Drawing.Point(62, 3)
		Me.SubjectSuccessTextbox.Name = "SubjectSuccessTextbox"
		Me.SubjectSuccessTextbox.Size = New System.Drawing.Size(336, 20)
		Me.SubjectSuccessTextbox.TabIndex = 2
		'
		'MessageSuccessTextbox
		'
		Me.MessageSuccessTextbox.BackColor = System.Drawing.SystemColors.Info
		Me.MessageSuccessTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MessageSuccessTextbox.Location = New System.Drawing.Point(62, 29)
		Me.MessageSuccessTextbox.Multiline = True
		Me.MessageSuccessTextbox.Name = "MessageSuccessTextbox"
		Me.MessageSuccessTextbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.MessageSuccessTextbox.Size = New System.Drawing.Size(336, 53)
		Me.MessageSuccessTextbox.TabIndex = 3
		Me.MessageSuccessTextbox.Text = "%NAME% %STATUS% on Device: %CLIENTNAME%\%DEVICENAME% at %LOCATIONNAME% for %FIELDN" &
	"AME% result %RESULT%."
		'
		'OnFailureGroupbox
		'
		Me.OnFailureGroupbox.Controls.Add(Me.TableLayoutPanel10)
		Me.OnFailureGroupbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.OnFailureGroupbox.Location = New System.Drawing.Point(98, 141)
		Me.OnFailureGroupbox.Name = "OnFailureGroupbox"
		Me.OnFailureGroupbox.Size = New System.Drawing.Size(407, 104)
		Me.OnFailureGroupbox.TabIndex = 6
		Me.OnFailureGroupbox.TabStop = False
		Me.OnFailureGroupbox.Text = "On Failure"
		'
		'TableLayoutPanel10
		'
		Me.TableLayoutPanel10.ColumnCount = 2
		Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel10.Controls.Add(Me.MessageSubjectFailureLabel, 0, 0)
		Me.TableLayoutPanel10.Controls.Add(Me.MessageOnFailureLabel, 0, 1)
		Me.TableLayoutPanel10.Controls.Add(Me.SubjectFailureTextBox, 1, 0)
		Me.TableLayoutPanel10.Controls.Add(Me.MessageFailureTextbox, 1, 1)
		Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 16)
		Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
		Me.TableLayoutPanel10.RowCount = 2
		Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel10.Size = New System.Drawing.Size(401, 85)
		Me.TableLayoutPanel10.TabIndex = 0
		'
		'MessageSubjectFailureLabel
		'
		Me.MessageSubjectFailureLabel.AutoSize = True
		Me.MessageSubjectFailureLabel.Location = New System.Drawing.Point(3, 6)
		Me.MessageSubjectFailureLabel.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
		Me.MessageSubjectFailureLabel.Name = "MessageSubjectFailureLabel"
		Me.MessageSubjectFailureLabel.Size = New System.Drawing.Size(46, 13)
		Me.MessageSubjectFailureLabel.TabIndex = 2
		Me.MessageSubjectFailureLabel.Text = "Subject:"
		'
		'MessageOnFailureLabel
		'
		Me.MessageOnFailureLabel.AutoSize = True
		Me.MessageOnFailureLabel.Location = New System.Drawing.Point(3, 32)
		Me.MessageOnFailureLabel.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
		Me.MessageOnFailureLabel.Name = "MessageOnFailureLabel"
		Me.MessageOnFailureLabel.Size = New System.Drawing.Size(53, 13)
		Me.MessageOnFailureLabel.TabIndex = 3
		Me.MessageOnFailureLabel.Text = "Message:"
		'
		'SubjectFailureTextBox
		'
		Me.SubjectFailureTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SubjectFailureTextBox.Location = New System.Drawing.Point(62, 3)
		Me.SubjectFailureTextBox.Name = "SubjectFailureTextBox"
		Me.SubjectFailureTextBox.Size = New System.Drawing.Size(336, 20)
		Me.SubjectFailureTextBox.TabIndex = 4
		'
		'MessageFailureTextbox
		'
		Me.MessageFailureTextbox.AcceptsReturn = True
		Me.MessageFailureTextbox.BackColor = System.Drawing.SystemColors.Info
		Me.MessageFailureTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MessageFailureTextbox.Location = New System.Drawing.Point(62, 29)
		Me.MessageFailureTextbox.Multiline = True
		Me.MessageFailureTextbox.Name = "MessageFailureTextbox"
		Me.MessageFailureTextbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.MessageFailureTextbox.Size = New System.Drawing.Size(336, 53)
		Me.MessageFailureTextbox.TabIndex = 5
		Me.MessageFailureTextbox.Text = "%NAME% %STATUS% on Device: %CLIENTNAME%\%DEVICENAME% at %LOCATIONNAME% for %FIELDN" &
	"AME% result %RESULT%."
		'
		'CustomReplacementReminderLabel
		'
		Me.CustomReplacementReminderLabel.AutoSize = True
		Me.CustomReplacementReminderLabel.Location = New System.Drawing.Point(98, 248)
		Me.CustomReplacementReminderLabel.Name = "CustomReplacementReminderLabel"
		Me.CustomReplacementReminderLabel.Size = New System.Drawing.Size(206, 13)
		Me.CustomReplacementReminderLabel.TabIndex = 4
		Me.CustomReplacementReminderLabel.Text = "Use F2 to insert custom replacement fields"
		Me.CustomReplacementReminderLabel.Visible = False
		'
		'NameAndSummaryPage
		'
		Me.NameAndSummaryPage.Controls.Add(Me.TableLayoutPanel11)
		Me.NameAndSummaryPage.DescriptionText = "Enter a name for the new monitor"
		Me.NameAndSummaryPage.Name = "NameAndSummaryPage"
		Me.NameAndSummaryPage.Size = New System.Drawing.Size(615, 289)
		Me.NameAndSummaryPage.Text = "Monitor Name"
		'
		'TableLayoutPanel11
		'
		Me.TableLayoutPanel11.ColumnCount = 3
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.79675!))
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.31707!))
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.88618!))
		Me.TableLayoutPanel11.Controls.Add(Me.MonitorNameLabel, 1, 1)
		Me.TableLayoutPanel11.Controls.Add(Me.MonitorNameTextbox, 1, 2)
		Me.TableLayoutPanel11.Controls.Add(Me.GroupBox4, 1, 3)
		Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel11.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
		Me.TableLayoutPanel11.RowCount = 5
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel11.Size = New System.Drawing.Size(615, 289)
		Me.TableLayoutPanel11.TabIndex = 0
		'
		'MonitorNameLabel
		'
		Me.MonitorNameLabel.AutoSize = True
		Me.MonitorNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MonitorNameLabel.Location = New System.Drawing.Point(94, 12)
		Me.MonitorNameLabel.Name = "MonitorNameLabel"
		Me.MonitorNameLabel.Size = New System.Drawing.Size(407, 13)
		Me.MonitorNameLabel.TabIndex = 0
		Me.MonitorNameLabel.Text = "Monitor Name:"
		'
		'MonitorNameTextbox
		'
		Me.MonitorNameTextbox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MonitorNameTextbox.Location = New System.Drawing.Point(94, 28)
		Me.MonitorNameTextbox.Name = "MonitorNameTextbox"
		Me.MonitorNameTextbox.Size = New System.Drawing.Size(407, 20)
		Me.MonitorNameTextbox.TabIndex = 1
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.Panel2)
		Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox4.Location = New System.Drawing.Point(94, 54)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(407, 212)
		Me.GroupBox4.TabIndex = 2
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Summary"
		'
		'Panel2
		'
		Me.Panel2.AutoScroll = True
		Me.Panel2.Controls.Add(Me.TableLayoutPanel12)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(3, 16)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(401, 193)
		Me.Panel2.TabIndex = 1
		'
		'TableLayoutPanel12
		'
		Me.TableLayoutPanel12.ColumnCount = 2
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryMonitorTypeLabel, 0, 0)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryPortLabel, 0, 1)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryDataToSendLabel, 0, 2)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareWithLabel, 0, 4)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCheckIntervalLabel, 0, 8)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryGroupLabel, 0, 9)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertTemplateLabel, 0, 10)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertSubjectSuccessLabel, 0, 11)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertMessageSuccessLabel, 0, 12)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertSubjectFailureLabel, 0, 13)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertMessageFailureLabel, 0, 14)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryComareMethodLabel, 0, 3)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryMonitorTypeValueLabel, 1, 0)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryPortValueLabel, 1, 1)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryDataToSendValueLabel, 1, 2)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareMethodValueLabel, 1, 3)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareWithValueLabel, 1, 4)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryMonitorIntervalValueLabel, 1, 8)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryGroupValueLabel, 1, 9)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertTemplateValueLabel, 1, 10)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertSubjectSuccessValueLabel, 1, 11)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertMessageSuccessValueLabel, 1, 12)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertSubjectFailureValueLabel, 1, 13)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryAlertMessageFailureValueLabel, 1, 14)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateNormalLabel, 0, 5)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateWarningLabel, 0, 6)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateErrorLabel, 0, 7)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateNormalValueLabel, 1, 5)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateWarningValueLabel, 1, 6)
		Me.TableLayoutPanel12.Controls.Add(Me.SummaryCompareStateErrorValueLabel, 1, 7)
		Me.TableLayoutPanel12.Location = New System.Drawing.Point(0, 0)
		Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
		Me.TableLayoutPanel12.RowCount = 15
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel12.Size = New System.Drawing.Size(375, 318)
		Me.TableLayoutPanel12.TabIndex = 0
		'
		'SummaryMonitorTypeLabel
		'
		Me.SummaryMonitorTypeLabel.AutoSize = True
		Me.SummaryMonitorTypeLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryMonitorTypeLabel.Location = New System.Drawing.Point(3, 2)
		Me.SummaryMonitorTypeLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryMonitorTypeLabel.Name = "SummaryMonitorTypeLabel"
		Me.SummaryMonitorTypeLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryMonitorTypeLabel.TabIndex = 0
		Me.SummaryMonitorTypeLabel.Text = "Monitor Type:"
		'
		'SummaryPortLabel
		'
		Me.SummaryPortLabel.AutoSize = True
		Me.SummaryPortLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryPortLabel.Location = New System.Drawing.Point(3, 19)
		Me.SummaryPortLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryPortLabel.Name = "SummaryPortLabel"
		Me.SummaryPortLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryPortLabel.TabIndex = 1
		Me.SummaryPortLabel.Text = "Port:"
		'
		'SummaryDataToSendLabel
		'
		Me.SummaryDataToSendLabel.AutoSize = True
		Me.SummaryDataToSendLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryDataToSendLabel.Location = New System.Drawing.Point(3, 36)
		Me.SummaryDataToSendLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryDataToSendLabel.Name = "SummaryDataToSendLabel"
		Me.SummaryDataToSendLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryDataToSendLabel.TabIndex = 2
		Me.SummaryDataToSendLabel.Text = "Data to send:"
		'
		'SummaryCompareWithLabel
		'
		Me.SummaryCompareWithLabel.AutoSize = True
		Me.SummaryCompareWithLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareWithLabel.Location = New System.Drawing.Point(3, 70)
		Me.SummaryCompareWithLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareWithLabel.Name = "SummaryCompareWithLabel"
		Me.SummaryCompareWithLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryCompareWithLabel.TabIndex = 4
		Me.SummaryCompareWithLabel.Text = "Compare with:"
		'
		'SummaryCheckIntervalLabel
		'
		Me.SummaryCheckIntervalLabel.AutoSize = True
		Me.SummaryCheckIntervalLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCheckIntervalLabel.Location = New System.Drawing.Point(3, 138)
		Me.SummaryCheckIntervalLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCheckIntervalLabel.Name = "SummaryCheckIntervalLabel"
		Me.SummaryCheckIntervalLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryCheckIntervalLabel.TabIndex = 5
		Me.SummaryCheckIntervalLabel.Text = "Monitor Interval:"
		'
		'SummaryGroupLabel
		'
		Me.SummaryGroupLabel.AutoSize = True
		Me.SummaryGroupLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryGroupLabel.Location = New System.Drawing.Point(3, 155)
		Me.SummaryGroupLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryGroupLabel.Name = "SummaryGroupLabel"
		Me.SummaryGroupLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryGroupLabel.TabIndex = 6
		Me.SummaryGroupLabel.Text = "Group:"
		'
		'SummaryAlertTemplateLabel
		'
		Me.SummaryAlertTemplateLabel.AutoSize = True
		Me.SummaryAlertTemplateLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertTemplateLabel.Location = New System.Drawing.Point(3, 172)
		Me.SummaryAlertTemplateLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertTemplateLabel.Name = "SummaryAlertTemplateLabel"
		Me.SummaryAlertTemplateLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryAlertTemplateLabel.TabIndex = 7
		Me.SummaryAlertTemplateLabel.Text = "Alert Template:"
		'
		'SummaryAlertSubjectSuccessLabel
		'
		Me.SummaryAlertSubjectSuccessLabel.AutoSize = True
		Me.SummaryAlertSubjectSuccessLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertSubjectSuccessLabel.Location = New System.Drawing.Point(3, 189)
		Me.SummaryAlertSubjectSuccessLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertSubjectSuccessLabel.Name = "SummaryAlertSubjectSuccessLabel"
		Me.SummaryAlertSubjectSuccessLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryAlertSubjectSuccessLabel.TabIndex = 8
		Me.SummaryAlertSubjectSuccessLabel.Text = "Alert Subject on SUCCESS:"
		'
		'SummaryAlertMessageSuccessLabel
		'
		Me.SummaryAlertMessageSuccessLabel.AutoSize = True
		Me.SummaryAlertMessageSuccessLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertMessageSuccessLabel.Location = New System.Drawing.Point(3, 206)
		Me.SummaryAlertMessageSuccessLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertMessageSuccessLabel.Name = "SummaryAlertMessageSuccessLabel"
		Me.SummaryAlertMessageSuccessLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryAlertMessageSuccessLabel.TabIndex = 9
		Me.SummaryAlertMessageSuccessLabel.Text = "AlertMessage on SUCCESS:"
		'
		'SummaryAlertSubjectFailureLabel
		'
		Me.SummaryAlertSubjectFailureLabel.AutoSize = True
		Me.SummaryAlertSubjectFailureLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertSubjectFailureLabel.Location = New System.Drawing.Point(3, 223)
		Me.SummaryAlertSubjectFailureLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertSubjectFailureLabel.Name = "SummaryAlertSubjectFailureLabel"
		Me.SummaryAlertSubjectFailureLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryAlertSubjectFailureLabel.TabIndex = 10
		Me.SummaryAlertSubjectFailureLabel.Text = "Alert Subject on FAILURE:"
		'
		'SummaryAlertMessageFailureLabel
		'
		Me.SummaryAlertMessageFailureLabel.AutoSize = True
		Me.SummaryAlertMessageFailureLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertMessageFailureLabel.Location = New System.Drawing.Point(3, 240)
		Me.SummaryAlertMessageFailureLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertMessageFailureLabel.Name = "SummaryAlertMessageFailureLabel"
		Me.SummaryAlertMessageFailureLabel.Size = New System.Drawing.Size(142, 76)
		Me.SummaryAlertMessageFailureLabel.TabIndex = 11
		Me.SummaryAlertMessageFailureLabel.Text = "Alert Message on FAILURE:"
		'
		'SummaryComareMethodLabel
		'
		Me.SummaryComareMethodLabel.AutoSize = True
		Me.SummaryComareMethodLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryComareMethodLabel.Location = New System.Drawing.Point(3, 53)
		Me.SummaryComareMethodLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryComareMethodLabel.Name = "SummaryComareMethodLabel"
		Me.SummaryComareMethodLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryComareMethodLabel.TabIndex = 3
		Me.SummaryComareMethodLabel.Text = "Compare Method:"
		'
		'SummaryMonitorTypeValueLabel
		'
		Me.SummaryMonitorTypeValueLabel.AutoSize = True
		Me.SummaryMonitorTypeValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryMonitorTypeValueLabel.Location = New System.Drawing.Point(151, 2)
		Me.SummaryMonitorTypeValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryMonitorTypeValueLabel.Name = "SummaryMonitorTypeValueLabel"
		Me.SummaryMonitorTypeValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryMonitorTypeValueLabel.TabIndex = 12
		Me.SummaryMonitorTypeValueLabel.Text = "UDP"
		'
		'SummaryPortValueLabel
		'
		Me.SummaryPortValueLabel.AutoSize = True
		Me.SummaryPortValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryPortValueLabel.Location = New System.Drawing.Point(151, 19)
		Me.SummaryPortValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryPortValueLabel.Name = "SummaryPortValueLabel"
		Me.SummaryPortValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryPortValueLabel.TabIndex = 13
		Me.SummaryPortValueLabel.Text = "1234"
		'
		'SummaryDataToSendValueLabel
		'
		Me.SummaryDataToSendValueLabel.AutoSize = True
		Me.SummaryDataToSendValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryDataToSendValueLabel.Location = New System.Drawing.Point(151, 36)
		Me.SummaryDataToSendValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryDataToSendValueLabel.Name = "SummaryDataToSendValueLabel"
		Me.SummaryDataToSendValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryDataToSendValueLabel.TabIndex = 14
		Me.SummaryDataToSendValueLabel.Text = "xxyyzz"
		'
		'SummaryCompareMethodValueLabel
		'
		Me.SummaryCompareMethodValueLabel.AutoSize = True
		Me.SummaryCompareMethodValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareMethodValueLabel.Location = New System.Drawing.Point(151, 53)
		Me.SummaryCompareMethodValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareMethodValueLabel.Name = "SummaryCompareMethodValueLabel"
		Me.SummaryCompareMethodValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryCompareMethodValueLabel.TabIndex = 15
		Me.SummaryCompareMethodValueLabel.Text = "Greater Than"
		'
		'SummaryCompareWithValueLabel
		'
		Me.SummaryCompareWithValueLabel.AutoSize = True
		Me.SummaryCompareWithValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareWithValueLabel.Location = New System.Drawing.Point(151, 70)
		Me.SummaryCompareWithValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareWithValueLabel.Name = "SummaryCompareWithValueLabel"
		Me.SummaryCompareWithValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryCompareWithValueLabel.TabIndex = 16
		Me.SummaryCompareWithValueLabel.Text = "-9"
		'
		'SummaryMonitorIntervalValueLabel
		'
		Me.SummaryMonitorIntervalValueLabel.AutoSize = True
		Me.SummaryMonitorIntervalValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryMonitorIntervalValueLabel.Location = New System.Drawing.Point(151, 138)
		Me.SummaryMonitorIntervalValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryMonitorIntervalValueLabel.Name = "SummaryMonitorIntervalValueLabel"
		Me.SummaryMonitorIntervalValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryMonitorIntervalValueLabel.TabIndex = 17
		Me.SummaryMonitorIntervalValueLabel.Text = "300 (seconds)"
		'
		'SummaryGroupValueLabel
		'
		Me.SummaryGroupValueLabel.AutoSize = True
		Me.SummaryGroupValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryGroupValueLabel.Location = New System.Drawing.Point(151, 155)
		Me.SummaryGroupValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryGroupValueLabel.Name = "SummaryGroupValueLabel"
		Me.SummaryGroupValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryGroupValueLabel.TabIndex = 18
		Me.SummaryGroupValueLabel.Text = "n/a"
		'
		'SummaryAlertTemplateValueLabel
		'
		Me.SummaryAlertTemplateValueLabel.AutoSize = True
		Me.SummaryAlertTemplateValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertTemplateValueLabel.Location = New System.Drawing.Point(151, 172)
		Me.SummaryAlertTemplateValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertTemplateValueLabel.Name = "SummaryAlertTemplateValueLabel"
		Me.SummaryAlertTemplateValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryAlertTemplateValueLabel.TabIndex = 19
		Me.SummaryAlertTemplateValueLabel.Text = "Email The Boss"
		'
		'SummaryAlertSubjectSuccessValueLabel
		'
		Me.SummaryAlertSubjectSuccessValueLabel.AutoSize = True
		Me.SummaryAlertSubjectSuccessValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertSubjectSuccessValueLabel.Location = New System.Drawing.Point(151, 189)
		Me.SummaryAlertSubjectSuccessValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertSubjectSuccessValueLabel.Name = "SummaryAlertSubjectSuccessValueLabel"
		Me.SummaryAlertSubjectSuccessValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryAlertSubjectSuccessValueLabel.TabIndex = 20
		Me.SummaryAlertSubjectSuccessValueLabel.Text = "ABCDE Is Alive!"
		'
		'SummaryAlertMessageSuccessValueLabel
		'
		Me.SummaryAlertMessageSuccessValueLabel.AutoSize = True
		Me.SummaryAlertMessageSuccessValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertMessageSuccessValueLabel.Location = New System.Drawing.Point(151, 206)
		Me.SummaryAlertMessageSuccessValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertMessageSuccessValueLabel.Name = "SummaryAlertMessageSuccessValueLabel"
		Me.SummaryAlertMessageSuccessValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryAlertMessageSuccessValueLabel.TabIndex = 21
		Me.SummaryAlertMessageSuccessValueLabel.Text = "Viva la ABCDE"
		'
		'SummaryAlertSubjectFailureValueLabel
		'
		Me.SummaryAlertSubjectFailureValueLabel.AutoSize = True
		Me.SummaryAlertSubjectFailureValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertSubjectFailureValueLabel.Location = New System.Drawing.Point(151, 223)
		Me.SummaryAlertSubjectFailureValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertSubjectFailureValueLabel.Name = "SummaryAlertSubjectFailureValueLabel"
		Me.SummaryAlertSubjectFailureValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryAlertSubjectFailureValueLabel.TabIndex = 22
		Me.SummaryAlertSubjectFailureValueLabel.Text = "ABCDE Is Dead!"
		'
		'SummaryAlertMessageFailureValueLabel
		'
		Me.SummaryAlertMessageFailureValueLabel.AutoSize = True
		Me.SummaryAlertMessageFailureValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryAlertMessageFailureValueLabel.Location = New System.Drawing.Point(151, 240)
		Me.SummaryAlertMessageFailureValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryAlertMessageFailureValueLabel.Name = "SummaryAlertMessageFailureValueLabel"
		Me.SummaryAlertMessageFailureValueLabel.Size = New System.Drawing.Size(221, 76)
		Me.SummaryAlertMessageFailureValueLabel.TabIndex = 23
		Me.SummaryAlertMessageFailureValueLabel.Text = "Poor ABCDE"
		'
		'SummaryCompareStateNormalLabel
		'
		Me.SummaryCompareStateNormalLabel.AutoSize = True
		Me.SummaryCompareStateNormalLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateNormalLabel.Location = New System.Drawing.Point(3, 87)
		Me.SummaryCompareStateNormalLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateNormalLabel.Name = "SummaryCompareStateNormalLabel"
		Me.SummaryCompareStateNormalLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryCompareStateNormalLabel.TabIndex = 24
		Me.SummaryCompareStateNormalLabel.Text = "Normal State Comparison:"
		'
		'SummaryCompareStateWarningLabel
		'
		Me.SummaryCompareStateWarningLabel.AutoSize = True
		Me.SummaryCompareStateWarningLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateWarningLabel.Location = New System.Drawing.Point(3, 104)
		Me.SummaryCompareStateWarningLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateWarningLabel.Name = "SummaryCompareStateWarningLabel"
		Me.SummaryCompareStateWarningLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryCompareStateWarningLabel.TabIndex = 25
		Me.SummaryCompareStateWarningLabel.Text = "Warning State Comparison:"
		'
		'SummaryCompareStateErrorLabel
		'
		Me.SummaryCompareStateErrorLabel.AutoSize = True
		Me.SummaryCompareStateErrorLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateErrorLabel.Location = New System.Drawing.Point(3, 121)
		Me.SummaryCompareStateErrorLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateErrorLabel.Name = "SummaryCompareStateErrorLabel"
		Me.SummaryCompareStateErrorLabel.Size = New System.Drawing.Size(142, 13)
		Me.SummaryCompareStateErrorLabel.TabIndex = 26
		Me.SummaryCompareStateErrorLabel.Text = "Error State Comparison:"
		'
		'SummaryCompareStateNormalValueLabel
		'
		Me.SummaryCompareStateNormalValueLabel.AutoSize = True
		Me.SummaryCompareStateNormalValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateNormalValueLabel.Location = New System.Drawing.Point(151, 87)
		Me.SummaryCompareStateNormalValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateNormalValueLabel.Name = "SummaryCompareStateNormalValueLabel"
		Me.SummaryCompareStateNormalValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryCompareStateNormalValueLabel.TabIndex = 27
		Me.SummaryCompareStateNormalValueLabel.Text = "[Equal To] 5"
		'
		'SummaryCompareStateWarningValueLabel
		'
		Me.SummaryCompareStateWarningValueLabel.AutoSize = True
		Me.SummaryCompareStateWarningValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateWarningValueLabel.Location = New System.Drawing.Point(151, 104)
		Me.SummaryCompareStateWarningValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateWarningValueLabel.Name = "SummaryCompareStateWarningValueLabel"
		Me.SummaryCompareStateWarningValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryCompareStateWarningValueLabel.TabIndex = 28
		Me.SummaryCompareStateWarningValueLabel.Text = "[Less Than] 4"
		'
		'SummaryCompareStateErrorValueLabel
		'
		Me.SummaryCompareStateErrorValueLabel.AutoSize = True
		Me.SummaryCompareStateErrorValueLabel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SummaryCompareStateErrorValueLabel.Location = New System.Drawing.Point(151, 121)
		Me.SummaryCompareStateErrorValueLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
		Me.SummaryCompareStateErrorValueLabel.Name = "SummaryCompareStateErrorValueLabel"
		Me.SummaryCompareStateErrorValueLabel.Size = New System.Drawing.Size(221, 13)
		Me.SummaryCompareStateErrorValueLabel.TabIndex = 29
		Me.SummaryCompareStateErrorValueLabel.Text = "[Less Than] 1"
		'
		'NewDeviceMonitorWizard
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(647, 434)
		Me.Controls.Add(Me.WizardControl1)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "NewDeviceMonitorWizard"
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Create Network Device Monitor"
		CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WizardControl1.ResumeLayout(False)
		Me.WelcomeWizardPage1.ResumeLayout(False)
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel2.PerformLayout()
		Me.IntervalPage.ResumeLayout(False)
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.TableLayoutPanel3.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ComparisonPage.ResumeLayout(False)
		Me.ResultEvalTableLayout.ResumeLayout(False)
		Me.ResultEvalTableLayout.PerformLayout()
		Me.ConfigurationPage.ResumeLayout(False)
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.TableLayoutPanel4.PerformLayout()
		Me.SNMPConfigurationPage.ResumeLayout(False)
		Me.TableLayoutPanel5.ResumeLayout(False)
		Me.TableLayoutPanel5.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.TableLayoutPanel6.ResumeLayout(False)
		Me.TableLayoutPanel6.PerformLayout()
		Me.AlertsPage.ResumeLayout(False)
		Me.TableLayoutPanel7.ResumeLayout(False)
		Me.TableLayoutPanel7.PerformLayout()
		Me.AlertMessagePage.ResumeLayout(False)
		Me.TableLayoutPanel8.ResumeLayout(False)
		Me.TableLayoutPanel8.PerformLayout()
		Me.OnSuccessGroupbox.ResumeLayout(False)
		Me.TableLayoutPanel9.ResumeLayout(False)
		Me.TableLayoutPanel9.PerformLayout()
		Me.OnFailureGroupbox.ResumeLayout(False)
		Me.TableLayoutPanel10.ResumeLayout(False)
		Me.TableLayoutPanel10.PerformLayout()
		Me.NameAndSummaryPage.ResumeLayout(False)
		Me.TableLayoutPanel11.ResumeLayout(False)
		Me.TableLayoutPanel11.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.TableLayoutPanel12.ResumeLayout(False)
		Me.TableLayoutPanel12.PerformLayout()
		Me.ResumeLayout(False)

	End Sub

End Class
