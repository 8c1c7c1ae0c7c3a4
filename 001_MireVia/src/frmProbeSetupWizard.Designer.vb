<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbeSetupWizard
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbeSetupWizard))
        Me.tcMainTabs = New System.Windows.Forms.TabControl()
        Me.tpWelcome = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tpDeploymentSettings = New System.Windows.Forms.TabPage()
        Me.btnRefreshAdminPasswords = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbxAdminPassword = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbxDeploymentTemplate = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tpDetectionSettings = New System.Windows.Forms.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkCollectionOn = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbxScanFrequency = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.txtScanningPorts = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCommunityStrings = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.tpConclusion = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pBackground = New System.Windows.Forms.Panel()
        Me.ttMainTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSkip = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkAutoPush = New System.Windows.Forms.CheckBox()
        Me.objPasswords = New MireVia.ucPasswords()
        Me.tcMainTabs.SuspendLayout()
        Me.tpWelcome.SuspendLayout()
        Me.tpDeploymentSettings.SuspendLayout()
        Me.tpDetectionSettings.SuspendLayout()
        Me.tpConclusion.SuspendLayout()
        Me.pBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMainTabs
        '
        Me.tcMainTabs.Controls.Add(Me.tpWelcome)
        Me.tcMainTabs.Controls.Add(Me.tpDeploymentSettings)
        Me.tcMainTabs.Controls.Add(Me.tpDetectionSettings)
        Me.tcMainTabs.Controls.Add(Me.tpConclusion)
        Me.tcMainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMainTabs.ItemSize = New System.Drawing.Size(0, 1)
        Me.tcMainTabs.Location = New System.Drawing.Point(0, 0)
        Me.tcMainTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.tcMainTabs.Name = "tcMainTabs"
        Me.tcMainTabs.Padding = New System.Drawing.Point(0, 0)
        Me.tcMainTabs.SelectedIndex = 0
        Me.tcMainTabs.Size = New System.Drawing.Size(742, 466)
        Me.tcMainTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcMainTabs.TabIndex = 0
        '
        'tpWelcome
        '
        Me.tpWelcome.BackColor = System.Drawing.Color.White
        Me.tpWelcome.Controls.Add(Me.Label13)
        Me.tpWelcome.Controls.Add(Me.Label12)
        Me.tpWelcome.Location = New System.Drawing.Point(4, 5)
        Me.tpWelcome.Name = "tpWelcome"
        Me.tpWelcome.Size = New System.Drawing.Size(734, 457)
        Me.tpWelcome.TabIndex = 2
        Me.tpWelcome.Text = "Welcome"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(19, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(643, 375)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Arial Rounded MT Bold", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(18, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(644, 33)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Probe Express Setup Wizard"
        '
        'tpDeploymentSettings
        '
        Me.tpDeploymentSettings.Controls.Add(Me.btnRefreshAdminPasswords)
        Me.tpDeploymentSettings.Controls.Add(Me.Label20)
        Me.tpDeploymentSettings.Controls.Add(Me.Label19)
        Me.tpDeploymentSettings.Controls.Add(Me.cbxAdminPassword)
        Me.tpDeploymentSettings.Controls.Add(Me.Label17)
        Me.tpDeploymentSettings.Controls.Add(Me.cbxDeploymentTemplate)
        Me.tpDeploymentSettings.Controls.Add(Me.Label18)
        Me.tpDeploymentSettings.Controls.Add(Me.Label6)
        Me.tpDeploymentSettings.Controls.Add(Me.Label1)
        Me.tpDeploymentSettings.Controls.Add(Me.Label21)
        Me.tpDeploymentSettings.Controls.Add(Me.Label7)
        Me.tpDeploymentSettings.Controls.Add(Me.objPasswords)
        Me.tpDeploymentSettings.Location = New System.Drawing.Point(4, 5)
        Me.tpDeploymentSettings.Name = "tpDeploymentSettings"
        Me.tpDeploymentSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDeploymentSettings.Size = New System.Drawing.Size(734, 457)
        Me.tpDeploymentSettings.TabIndex = 3
        Me.tpDeploymentSettings.Text = "Admin Defaults"
        Me.tpDeploymentSettings.UseVisualStyleBackColor = True
        '
        'btnRefreshAdminPasswords
        '
        Me.btnRefreshAdminPasswords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefreshAdminPasswords.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRefreshAdminPasswords.Image = My.Resources.Resources.Refresh_16x16
        Me.btnRefreshAdminPasswords.Location = New System.Drawing.Point(271, 363)
        Me.btnRefreshAdminPasswords.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRefreshAdminPasswords.Name = "btnRefreshAdminPasswords"
        Me.btnRefreshAdminPasswords.Padding = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnRefreshAdminPasswords.Size = New System.Drawing.Size(24, 22)
        Me.btnRefreshAdminPasswords.TabIndex = 2
        Me.ttMainTips.SetToolTip(Me.btnRefreshAdminPasswords, "Add to the list of passwords.")
        Me.btnRefreshAdminPasswords.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label20.Location = New System.Drawing.Point(327, 419)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(388, 22)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Click Next to continue."
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label19.Location = New System.Drawing.Point(327, 340)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(388, 73)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = resources.GetString("Label19.Text")
        '
        'cbxAdminPassword
        '
        Me.cbxAdminPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxAdminPassword.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAdminPassword.Location = New System.Drawing.Point(17, 362)
        Me.cbxAdminPassword.Name = "cbxAdminPassword"
        Me.cbxAdminPassword.Size = New System.Drawing.Size(251, 23)
        Me.cbxAdminPassword.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 342)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(209, 15)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Login to use for Administrator Access"
        '
        'cbxDeploymentTemplate
        '
        Me.cbxDeploymentTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxDeploymentTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDeploymentTemplate.Location = New System.Drawing.Point(17, 418)
        Me.cbxDeploymentTemplate.Name = "cbxDeploymentTemplate"
        Me.cbxDeploymentTemplate.Size = New System.Drawing.Size(251, 23)
        Me.cbxDeploymentTemplate.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 398)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(244, 15)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Template to include in deployment package"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Deployment Settings"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 150)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(701, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "IMPORTANT:  Username must include the domain name or period and a backslash '.\' f" & _
            "or local accounts." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Example:  ""domain\user""   or  "" .\user"""
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label21.Location = New System.Drawing.Point(14, 38)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(701, 55)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = resources.GetString("Label21.Text")
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label7.Location = New System.Drawing.Point(14, 102)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(701, 41)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Below is the list of passwords for the current client.  The probe requires an adm" & _
            "inistrative account for use in automatic EvvaLin deployment to workstations."
        '
        'tpDetectionSettings
        '
        Me.tpDetectionSettings.Controls.Add(Me.Label25)
        Me.tpDetectionSettings.Controls.Add(Me.Label26)
        Me.tpDetectionSettings.Controls.Add(Me.chkAutoPush)
        Me.tpDetectionSettings.Controls.Add(Me.Label27)
        Me.tpDetectionSettings.Controls.Add(Me.chkCollectionOn)
        Me.tpDetectionSettings.Controls.Add(Me.Label24)
        Me.tpDetectionSettings.Controls.Add(Me.Label11)
        Me.tpDetectionSettings.Controls.Add(Me.cbxScanFrequency)
        Me.tpDetectionSettings.Controls.Add(Me.Label52)
        Me.tpDetectionSettings.Controls.Add(Me.Label2)
        Me.tpDetectionSettings.Controls.Add(Me.Label15)
        Me.tpDetectionSettings.Controls.Add(Me.Label23)
        Me.tpDetectionSettings.Controls.Add(Me.Label22)
        Me.tpDetectionSettings.Controls.Add(Me.Label9)
        Me.tpDetectionSettings.Controls.Add(Me.Label10)
        Me.tpDetectionSettings.Controls.Add(Me.Label4)
        Me.tpDetectionSettings.Controls.Add(Me.Label3)
        Me.tpDetectionSettings.Controls.Add(Me.Label8)
        Me.tpDetectionSettings.Controls.Add(Me.Label114)
        Me.tpDetectionSettings.Controls.Add(Me.txtScanningPorts)
        Me.tpDetectionSettings.Controls.Add(Me.Label5)
        Me.tpDetectionSettings.Controls.Add(Me.txtCommunityStrings)
        Me.tpDetectionSettings.Controls.Add(Me.Label31)
        Me.tpDetectionSettings.Location = New System.Drawing.Point(4, 5)
        Me.tpDetectionSettings.Name = "tpDetectionSettings"
        Me.tpDetectionSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDetectionSettings.Size = New System.Drawing.Size(734, 457)
        Me.tpDetectionSettings.TabIndex = 0
        Me.tpDetectionSettings.Text = "Probe Settings"
        Me.tpDetectionSettings.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(171, 339)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(478, 24)
        Me.Label25.TabIndex = 25
        Me.Label25.Text = "Data collection will increase bandwidth usage and disk usage on your EvvaLin serv" & _
            "er. "
        '
        'Label26
        '
        Me.Label26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(129, 339)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 15)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "Note:"
        '
        'chkCollectionOn
        '
        Me.chkCollectionOn.AutoSize = True
        Me.chkCollectionOn.Location = New System.Drawing.Point(132, 317)
        Me.chkCollectionOn.Name = "chkCollectionOn"
        Me.chkCollectionOn.Size = New System.Drawing.Size(261, 19)
        Me.chkCollectionOn.TabIndex = 23
        Me.chkCollectionOn.Text = "Collect network device data for this location"
        Me.chkCollectionOn.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 318)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(62, 15)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Collection"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label11.Location = New System.Drawing.Point(14, 418)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(701, 22)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Click Next to continue."
        '
        'cbxScanFrequency
        '
        Me.cbxScanFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxScanFrequency.Items.AddRange(New Object() {"1 day", "12 hours", "6 hours", "4 hours", "1 hour", "30 minutes", "15 minutes", "5 minutes"})
        Me.cbxScanFrequency.Location = New System.Drawing.Point(132, 223)
        Me.cbxScanFrequency.Name = "cbxScanFrequency"
        Me.cbxScanFrequency.Size = New System.Drawing.Size(130, 23)
        Me.cbxScanFrequency.TabIndex = 5
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(14, 226)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(95, 15)
        Me.Label52.TabIndex = 19
        Me.Label52.Text = "Scan Frequency"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Detection Settings"
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(129, 249)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(520, 19)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "This value determines how often the network probe scans the network for new device" & _
            "s."
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(171, 273)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(478, 37)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "Scanning can be intensive on networks of more than a few devices; therefore it is" & _
            " recommended that you do not set the frequency for less than an hour."
        '
        'Label22
        '
        Me.Label22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(129, 273)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 15)
        Me.Label22.TabIndex = 18
        Me.Label22.Text = "Note:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(171, 178)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(478, 37)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Each additional port comes with non-negligible processing costs, so only add port" & _
            "s you know you will want to have scanned."
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(129, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 15)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Note:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(129, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(520, 15)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Community strings are used when scanning new devices on the network via SNMP."
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Label3.Location = New System.Drawing.Point(14, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(701, 41)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "These settings are used during the standard operation of the network probe.  You c" & _
            "an find these settings in the future by opening the probe from the client list a" & _
            "nd going to the Network Probe tab."
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(268, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(116, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "(comma separated)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label114
        '
        Me.Label114.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(508, 100)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(116, 15)
        Me.Label114.TabIndex = 16
        Me.Label114.Text = "(comma separated)"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtScanningPorts
        '
        Me.txtScanningPorts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScanningPorts.Location = New System.Drawing.Point(132, 154)
        Me.txtScanningPorts.Name = "txtScanningPorts"
        Me.txtScanningPorts.Size = New System.Drawing.Size(130, 21)
        Me.txtScanningPorts.TabIndex = 4
        Me.txtScanningPorts.Text = "80,21,23"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 157)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 15)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Scanning Ports"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCommunityStrings
        '
        Me.txtCommunityStrings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommunityStrings.Location = New System.Drawing.Point(132, 97)
        Me.txtCommunityStrings.Name = "txtCommunityStrings"
        Me.txtCommunityStrings.Size = New System.Drawing.Size(370, 21)
        Me.txtCommunityStrings.TabIndex = 3
        Me.txtCommunityStrings.Text = "public,private,admin"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 100)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(112, 15)
        Me.Label31.TabIndex = 14
        Me.Label31.Text = "Community Strings"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpConclusion
        '
        Me.tpConclusion.Controls.Add(Me.Label14)
        Me.tpConclusion.Controls.Add(Me.Label16)
        Me.tpConclusion.Location = New System.Drawing.Point(4, 5)
        Me.tpConclusion.Name = "tpConclusion"
        Me.tpConclusion.Size = New System.Drawing.Size(734, 457)
        Me.tpConclusion.TabIndex = 4
        Me.tpConclusion.Text = "Conclusion"
        Me.tpConclusion.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(690, 373)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = resources.GetString("Label14.Text")
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Font = New System.Drawing.Font("Arial Rounded MT Bold", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(18, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(691, 33)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Probe Setup Complete"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(548, 475)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(87, 27)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(362, 475)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(87, 27)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(643, 475)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pBackground
        '
        Me.pBackground.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBackground.BackColor = System.Drawing.Color.White
        Me.pBackground.Controls.Add(Me.tcMainTabs)
        Me.pBackground.Location = New System.Drawing.Point(2, 0)
        Me.pBackground.Name = "pBackground"
        Me.pBackground.Size = New System.Drawing.Size(742, 466)
        Me.pBackground.TabIndex = 2
        '
        'btnSkip
        '
        Me.btnSkip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSkip.Enabled = False
        Me.btnSkip.Location = New System.Drawing.Point(455, 475)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(87, 27)
        Me.btnSkip.TabIndex = 2
        Me.btnSkip.Text = "&Skip"
        Me.btnSkip.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 371)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(63, 15)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "Auto Push"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAutoPush
        '
        Me.chkAutoPush.AutoSize = True
        Me.chkAutoPush.Location = New System.Drawing.Point(132, 370)
        Me.chkAutoPush.Name = "chkAutoPush"
        Me.chkAutoPush.Size = New System.Drawing.Size(318, 19)
        Me.chkAutoPush.TabIndex = 23
        Me.chkAutoPush.Text = "Enable automatic agent installation on found devices."
        Me.chkAutoPush.UseVisualStyleBackColor = True
        '
        'objPasswords
        '
        Me.objPasswords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.objPasswords.Location = New System.Drawing.Point(17, 188)
        Me.objPasswords.Name = "objPasswords"
        Me.objPasswords.Size = New System.Drawing.Size(698, 137)
        Me.objPasswords.TabIndex = 0
        '
        'frmProbeSetupWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 512)
        Me.Controls.Add(Me.pBackground)
        Me.Controls.Add(Me.btnSkip)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(760, 550)
        Me.Name = "frmProbeSetupWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Probe Express Setup Wizard - EvvaLin Control Center"
        Me.tcMainTabs.ResumeLayout(False)
        Me.tpWelcome.ResumeLayout(False)
        Me.tpDeploymentSettings.ResumeLayout(False)
        Me.tpDeploymentSettings.PerformLayout()
        Me.tpDetectionSettings.ResumeLayout(False)
        Me.tpDetectionSettings.PerformLayout()
        Me.tpConclusion.ResumeLayout(False)
        Me.pBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcMainTabs As System.Windows.Forms.TabControl
    Friend WithEvents tpDetectionSettings As System.Windows.Forms.TabPage
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pBackground As System.Windows.Forms.Panel
    Friend WithEvents ttMainTips As System.Windows.Forms.ToolTip
    Friend WithEvents tpWelcome As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tpDeploymentSettings As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents objPasswords As ucPasswords
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbxAdminPassword As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbxDeploymentTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshAdminPasswords As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents txtCommunityStrings As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtScanningPorts As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxScanFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnSkip As System.Windows.Forms.Button
    Friend WithEvents tpConclusion As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents chkCollectionOn As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkAutoPush As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
End Class
