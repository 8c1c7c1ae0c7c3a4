<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeployWizard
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

    Friend WithEvents rbServerInstall As System.Windows.Forms.RadioButton
    Friend WithEvents rbLocalInstall As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents tp3 As System.Windows.Forms.TabPage
    Friend WithEvents tp6 As System.Windows.Forms.TabPage
    Friend WithEvents tp4 As System.Windows.Forms.TabPage
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents btnNext2 As System.Windows.Forms.Button
    Friend WithEvents btnBack3 As System.Windows.Forms.Button
    Friend WithEvents btnNext3 As System.Windows.Forms.Button
    Friend WithEvents btnBack6 As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents tp5 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnBack4 As System.Windows.Forms.Button
    Friend WithEvents btnNext4 As System.Windows.Forms.Button
    Friend WithEvents btnBack5 As System.Windows.Forms.Button
    Friend WithEvents btnNext5 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtParams As System.Windows.Forms.TextBox
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents cbxFileName As System.Windows.Forms.ComboBox
    Friend WithEvents txtScriptName As System.Windows.Forms.TextBox
    Friend WithEvents rbUserConsole As System.Windows.Forms.RadioButton
    Friend WithEvents cbxAppName As System.Windows.Forms.ComboBox
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkReboot As System.Windows.Forms.CheckBox
    Friend WithEvents rbCheckApp As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlwaysRun As System.Windows.Forms.RadioButton
    Friend WithEvents cbxISSFile As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkSendFile As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMain_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pnlMain_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlMain_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlFiles_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pnlFiles_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlFiles_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlFiles1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFiles2 As System.Windows.Forms.Panel
    Friend WithEvents pnlFiles3 As System.Windows.Forms.Panel
    Friend WithEvents pnlISS_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents pnlISS_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlISS_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlISS1 As System.Windows.Forms.Panel
    Friend WithEvents pnlISS2 As System.Windows.Forms.Panel
    Friend WithEvents pnlHow_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pnlHow_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlHow_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlChoice_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents pnlChoice_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlChoice_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlChoice1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFinish_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents pnlFinish_Top As System.Windows.Forms.Panel
    Friend WithEvents pnlFinish_Mid As System.Windows.Forms.Panel
    Friend WithEvents pnlFinish1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeployWizard))
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tp1 = New System.Windows.Forms.TabPage
        Me.pnlMain_Top = New System.Windows.Forms.Panel
        Me.pnlMain_Mid = New System.Windows.Forms.Panel
        Me.rbLocalInstall = New System.Windows.Forms.RadioButton
        Me.rbServerInstall = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnlMain_Bottom = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.tp2 = New System.Windows.Forms.TabPage
        Me.pnlFiles_Top = New System.Windows.Forms.Panel
        Me.pnlFiles_Mid = New System.Windows.Forms.Panel
        Me.chkCopy = New System.Windows.Forms.CheckBox
        Me.pnlFiles3 = New System.Windows.Forms.Panel
        Me.txtParams = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlFiles2 = New System.Windows.Forms.Panel
        Me.cbxType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlFiles1 = New System.Windows.Forms.Panel
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbxFileName = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlFiles_Bottom = New System.Windows.Forms.Panel
        Me.btnBack2 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnNext2 = New System.Windows.Forms.Button
        Me.tp3 = New System.Windows.Forms.TabPage
        Me.pnlISS_Top = New System.Windows.Forms.Panel
        Me.pnlISS_Mid = New System.Windows.Forms.Panel
        Me.pnlISS2 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkSendFile = New System.Windows.Forms.CheckBox
        Me.pnlISS1 = New System.Windows.Forms.Panel
        Me.cbxISSFile = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlISS_Bottom = New System.Windows.Forms.Panel
        Me.btnBack3 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnNext3 = New System.Windows.Forms.Button
        Me.tp4 = New System.Windows.Forms.TabPage
        Me.pnlHow_Top = New System.Windows.Forms.Panel
        Me.pnlHow_Mid = New System.Windows.Forms.Panel
        Me.chkReboot = New System.Windows.Forms.CheckBox
        Me.rbUserConsole = New System.Windows.Forms.RadioButton
        Me.rbCheckApp = New System.Windows.Forms.RadioButton
        Me.rbAlwaysRun = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.pnlHow_Bottom = New System.Windows.Forms.Panel
        Me.btnBack4 = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnNext4 = New System.Windows.Forms.Button
        Me.tp5 = New System.Windows.Forms.TabPage
        Me.pnlChoice_Top = New System.Windows.Forms.Panel
        Me.pnlChoice_Mid = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlChoice1 = New System.Windows.Forms.Panel
        Me.cbxAppName = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnlChoice_Bottom = New System.Windows.Forms.Panel
        Me.btnBack5 = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.btnNext5 = New System.Windows.Forms.Button
        Me.tp6 = New System.Windows.Forms.TabPage
        Me.pnlFinish_Top = New System.Windows.Forms.Panel
        Me.pnlFinish_Mid = New System.Windows.Forms.Panel
        Me.pnlFinish1 = New System.Windows.Forms.Panel
        Me.txtScriptName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnlFinish_Bottom = New System.Windows.Forms.Panel
        Me.btnBack6 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnFinish = New System.Windows.Forms.Button
        Me.tabMain.SuspendLayout()
        Me.tp1.SuspendLayout()
        Me.pnlMain_Top.SuspendLayout()
        Me.pnlMain_Mid.SuspendLayout()
        Me.pnlMain_Bottom.SuspendLayout()
        Me.tp2.SuspendLayout()
        Me.pnlFiles_Top.SuspendLayout()
        Me.pnlFiles_Mid.SuspendLayout()
        Me.pnlFiles3.SuspendLayout()
        Me.pnlFiles2.SuspendLayout()
        Me.pnlFiles1.SuspendLayout()
        Me.pnlFiles_Bottom.SuspendLayout()
        Me.tp3.SuspendLayout()
        Me.pnlISS_Top.SuspendLayout()
        Me.pnlISS_Mid.SuspendLayout()
        Me.pnlISS2.SuspendLayout()
        Me.pnlISS1.SuspendLayout()
        Me.pnlISS_Bottom.SuspendLayout()
        Me.tp4.SuspendLayout()
        Me.pnlHow_Top.SuspendLayout()
        Me.pnlHow_Mid.SuspendLayout()
        Me.pnlHow_Bottom.SuspendLayout()
        Me.tp5.SuspendLayout()
        Me.pnlChoice_Top.SuspendLayout()
        Me.pnlChoice_Mid.SuspendLayout()
        Me.pnlChoice1.SuspendLayout()
        Me.pnlChoice_Bottom.SuspendLayout()
        Me.tp6.SuspendLayout()
        Me.pnlFinish_Top.SuspendLayout()
        Me.pnlFinish_Mid.SuspendLayout()
        Me.pnlFinish1.SuspendLayout()
        Me.pnlFinish_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tabMain.Controls.Add(Me.tp1)
        Me.tabMain.Controls.Add(Me.tp2)
        Me.tabMain.Controls.Add(Me.tp3)
        Me.tabMain.Controls.Add(Me.tp4)
        Me.tabMain.Controls.Add(Me.tp5)
        Me.tabMain.Controls.Add(Me.tp6)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tabMain.ItemSize = New System.Drawing.Size(0, 1)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(381, 238)
        Me.tabMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabStop = False
        '
        'tp1
        '
        Me.tp1.Controls.Add(Me.pnlMain_Top)
        Me.tp1.Controls.Add(Me.pnlMain_Bottom)
        Me.tp1.Location = New System.Drawing.Point(4, 5)
        Me.tp1.Name = "tp1"
        Me.tp1.Size = New System.Drawing.Size(373, 229)
        Me.tp1.TabIndex = 0
        Me.tp1.Text = "Main"
        '
        'pnlMain_Top
        '
        Me.pnlMain_Top.Controls.Add(Me.pnlMain_Mid)
        Me.pnlMain_Top.Controls.Add(Me.Label9)
        Me.pnlMain_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain_Top.Name = "pnlMain_Top"
        Me.pnlMain_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMain_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlMain_Top.TabIndex = 18
        '
        'pnlMain_Mid
        '
        Me.pnlMain_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain_Mid.Controls.Add(Me.rbLocalInstall)
        Me.pnlMain_Mid.Controls.Add(Me.rbServerInstall)
        Me.pnlMain_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlMain_Mid.Name = "pnlMain_Mid"
        Me.pnlMain_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 10)
        Me.pnlMain_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlMain_Mid.TabIndex = 5
        '
        'rbLocalInstall
        '
        Me.rbLocalInstall.Checked = True
        Me.rbLocalInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbLocalInstall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbLocalInstall.Location = New System.Drawing.Point(50, 46)
        Me.rbLocalInstall.Name = "rbLocalInstall"
        Me.rbLocalInstall.Size = New System.Drawing.Size(251, 21)
        Me.rbLocalInstall.TabIndex = 1
        Me.rbLocalInstall.TabStop = True
        Me.rbLocalInstall.Text = "Install from a local network share(UNC)."
        '
        'rbServerInstall
        '
        Me.rbServerInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbServerInstall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbServerInstall.Location = New System.Drawing.Point(50, 25)
        Me.rbServerInstall.Name = "rbServerInstall"
        Me.rbServerInstall.Size = New System.Drawing.Size(251, 21)
        Me.rbServerInstall.TabIndex = 0
        Me.rbServerInstall.Text = "Install from the EvvaLin Server."
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(353, 22)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "How do you want to deploy the application? "
        '
        'pnlMain_Bottom
        '
        Me.pnlMain_Bottom.Controls.Add(Me.btnCancel)
        Me.pnlMain_Bottom.Controls.Add(Me.Label15)
        Me.pnlMain_Bottom.Controls.Add(Me.btnNext1)
        Me.pnlMain_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMain_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlMain_Bottom.Name = "pnlMain_Bottom"
        Me.pnlMain_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlMain_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlMain_Bottom.TabIndex = 17
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(203, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 21)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label15.Location = New System.Drawing.Point(278, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(10, 21)
        Me.Label15.TabIndex = 17
        '
        'btnNext1
        '
        Me.btnNext1.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext1.Location = New System.Drawing.Point(288, 5)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(75, 21)
        Me.btnNext1.TabIndex = 16
        Me.btnNext1.Text = "Next"
        '
        'tp2
        '
        Me.tp2.Controls.Add(Me.pnlFiles_Top)
        Me.tp2.Controls.Add(Me.pnlFiles_Bottom)
        Me.tp2.Location = New System.Drawing.Point(4, 5)
        Me.tp2.Name = "tp2"
        Me.tp2.Size = New System.Drawing.Size(373, 229)
        Me.tp2.TabIndex = 1
        Me.tp2.Text = "Files"
        '
        'pnlFiles_Top
        '
        Me.pnlFiles_Top.Controls.Add(Me.pnlFiles_Mid)
        Me.pnlFiles_Top.Controls.Add(Me.Label10)
        Me.pnlFiles_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiles_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlFiles_Top.Name = "pnlFiles_Top"
        Me.pnlFiles_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlFiles_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlFiles_Top.TabIndex = 19
        '
        'pnlFiles_Mid
        '
        Me.pnlFiles_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiles_Mid.Controls.Add(Me.chkCopy)
        Me.pnlFiles_Mid.Controls.Add(Me.pnlFiles3)
        Me.pnlFiles_Mid.Controls.Add(Me.pnlFiles2)
        Me.pnlFiles_Mid.Controls.Add(Me.pnlFiles1)
        Me.pnlFiles_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiles_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlFiles_Mid.Name = "pnlFiles_Mid"
        Me.pnlFiles_Mid.Padding = New System.Windows.Forms.Padding(25, 25, 25, 10)
        Me.pnlFiles_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlFiles_Mid.TabIndex = 18
        '
        'chkCopy
        '
        Me.chkCopy.Checked = True
        Me.chkCopy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCopy.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCopy.Location = New System.Drawing.Point(25, 100)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCopy.Size = New System.Drawing.Size(301, 21)
        Me.chkCopy.TabIndex = 17
        Me.chkCopy.Text = "Copy Installer to Local Machine"
        '
        'pnlFiles3
        '
        Me.pnlFiles3.Controls.Add(Me.txtParams)
        Me.pnlFiles3.Controls.Add(Me.Label3)
        Me.pnlFiles3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiles3.Location = New System.Drawing.Point(25, 75)
        Me.pnlFiles3.Name = "pnlFiles3"
        Me.pnlFiles3.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFiles3.Size = New System.Drawing.Size(301, 25)
        Me.pnlFiles3.TabIndex = 20
        '
        'txtParams
        '
        Me.txtParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtParams.Location = New System.Drawing.Point(102, 2)
        Me.txtParams.Name = "txtParams"
        Me.txtParams.Size = New System.Drawing.Size(197, 21)
        Me.txtParams.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(2, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 21)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Install Parameters"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFiles2
        '
        Me.pnlFiles2.Controls.Add(Me.cbxType)
        Me.pnlFiles2.Controls.Add(Me.Label2)
        Me.pnlFiles2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiles2.Location = New System.Drawing.Point(25, 50)
        Me.pnlFiles2.Name = "pnlFiles2"
        Me.pnlFiles2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFiles2.Size = New System.Drawing.Size(301, 25)
        Me.pnlFiles2.TabIndex = 19
        '
        'cbxType
        '
        Me.cbxType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxType.Items.AddRange(New Object() {"Windows Installer (MSI)", "Wise Installer", "InstallShield", "Other"})
        Me.cbxType.Location = New System.Drawing.Point(102, 2)
        Me.cbxType.Name = "cbxType"
        Me.cbxType.Size = New System.Drawing.Size(197, 21)
        Me.cbxType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Installer Type"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFiles1
        '
        Me.pnlFiles1.Controls.Add(Me.txtFileName)
        Me.pnlFiles1.Controls.Add(Me.Label1)
        Me.pnlFiles1.Controls.Add(Me.cbxFileName)
        Me.pnlFiles1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiles1.Location = New System.Drawing.Point(25, 25)
        Me.pnlFiles1.Name = "pnlFiles1"
        Me.pnlFiles1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFiles1.Size = New System.Drawing.Size(301, 25)
        Me.pnlFiles1.TabIndex = 18
        '
        'txtFileName
        '
        Me.txtFileName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFileName.Location = New System.Drawing.Point(102, 2)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(197, 21)
        Me.txtFileName.TabIndex = 6
        Me.txtFileName.Text = "\\Server\Share\office.msi"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Installer File"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxFileName
        '
        Me.cbxFileName.IntegralHeight = False
        Me.cbxFileName.ItemHeight = 13
        Me.cbxFileName.Location = New System.Drawing.Point(105, 1)
        Me.cbxFileName.Name = "cbxFileName"
        Me.cbxFileName.Size = New System.Drawing.Size(193, 21)
        Me.cbxFileName.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(353, 22)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Location and Parameters of the Installer File."
        '
        'pnlFiles_Bottom
        '
        Me.pnlFiles_Bottom.Controls.Add(Me.btnBack2)
        Me.pnlFiles_Bottom.Controls.Add(Me.Label16)
        Me.pnlFiles_Bottom.Controls.Add(Me.btnNext2)
        Me.pnlFiles_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFiles_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlFiles_Bottom.Name = "pnlFiles_Bottom"
        Me.pnlFiles_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlFiles_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlFiles_Bottom.TabIndex = 18
        '
        'btnBack2
        '
        Me.btnBack2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack2.Location = New System.Drawing.Point(203, 5)
        Me.btnBack2.Name = "btnBack2"
        Me.btnBack2.Size = New System.Drawing.Size(75, 21)
        Me.btnBack2.TabIndex = 8
        Me.btnBack2.Text = "Back"
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label16.Location = New System.Drawing.Point(278, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(10, 21)
        Me.Label16.TabIndex = 9
        '
        'btnNext2
        '
        Me.btnNext2.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext2.Location = New System.Drawing.Point(288, 5)
        Me.btnNext2.Name = "btnNext2"
        Me.btnNext2.Size = New System.Drawing.Size(75, 21)
        Me.btnNext2.TabIndex = 7
        Me.btnNext2.Text = "Next"
        '
        'tp3
        '
        Me.tp3.Controls.Add(Me.pnlISS_Top)
        Me.tp3.Controls.Add(Me.pnlISS_Bottom)
        Me.tp3.Location = New System.Drawing.Point(4, 5)
        Me.tp3.Name = "tp3"
        Me.tp3.Size = New System.Drawing.Size(373, 229)
        Me.tp3.TabIndex = 2
        Me.tp3.Text = "ISS"
        '
        'pnlISS_Top
        '
        Me.pnlISS_Top.Controls.Add(Me.pnlISS_Mid)
        Me.pnlISS_Top.Controls.Add(Me.Label5)
        Me.pnlISS_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlISS_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlISS_Top.Name = "pnlISS_Top"
        Me.pnlISS_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlISS_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlISS_Top.TabIndex = 18
        '
        'pnlISS_Mid
        '
        Me.pnlISS_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlISS_Mid.Controls.Add(Me.pnlISS2)
        Me.pnlISS_Mid.Controls.Add(Me.pnlISS1)
        Me.pnlISS_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlISS_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlISS_Mid.Name = "pnlISS_Mid"
        Me.pnlISS_Mid.Padding = New System.Windows.Forms.Padding(25, 25, 25, 10)
        Me.pnlISS_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlISS_Mid.TabIndex = 17
        '
        'pnlISS2
        '
        Me.pnlISS2.Controls.Add(Me.Label6)
        Me.pnlISS2.Controls.Add(Me.chkSendFile)
        Me.pnlISS2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlISS2.Location = New System.Drawing.Point(25, 50)
        Me.pnlISS2.Name = "pnlISS2"
        Me.pnlISS2.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlISS2.Size = New System.Drawing.Size(301, 94)
        Me.pnlISS2.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(2, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(297, 69)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "InstallShield provides the capability to record all clicks and key strokes into a Silent Setup (.iss) file. Silent installs use this file, instead of a user interface, to run the installation."
        '
        'chkSendFile
        '
        Me.chkSendFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkSendFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSendFile.Location = New System.Drawing.Point(2, 2)
        Me.chkSendFile.Name = "chkSendFile"
        Me.chkSendFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSendFile.Size = New System.Drawing.Size(297, 21)
        Me.chkSendFile.TabIndex = 16
        Me.chkSendFile.Text = "Send File"
        '
        'pnlISS1
        '
        Me.pnlISS1.Controls.Add(Me.cbxISSFile)
        Me.pnlISS1.Controls.Add(Me.Label4)
        Me.pnlISS1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlISS1.Location = New System.Drawing.Point(25, 25)
        Me.pnlISS1.Name = "pnlISS1"
        Me.pnlISS1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlISS1.Size = New System.Drawing.Size(301, 25)
        Me.pnlISS1.TabIndex = 17
        '
        'cbxISSFile
        '
        Me.cbxISSFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxISSFile.Location = New System.Drawing.Point(102, 2)
        Me.cbxISSFile.Name = "cbxISSFile"
        Me.cbxISSFile.Size = New System.Drawing.Size(197, 21)
        Me.cbxISSFile.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 21)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "ISS File Path"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(10, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(353, 22)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Specify the InstallShield Silent Setup file for this install."
        '
        'pnlISS_Bottom
        '
        Me.pnlISS_Bottom.Controls.Add(Me.btnBack3)
        Me.pnlISS_Bottom.Controls.Add(Me.Label17)
        Me.pnlISS_Bottom.Controls.Add(Me.btnNext3)
        Me.pnlISS_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlISS_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlISS_Bottom.Name = "pnlISS_Bottom"
        Me.pnlISS_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlISS_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlISS_Bottom.TabIndex = 17
        '
        'btnBack3
        '
        Me.btnBack3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack3.Location = New System.Drawing.Point(203, 5)
        Me.btnBack3.Name = "btnBack3"
        Me.btnBack3.Size = New System.Drawing.Size(75, 21)
        Me.btnBack3.TabIndex = 14
        Me.btnBack3.Text = "Back"
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label17.Location = New System.Drawing.Point(278, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(10, 21)
        Me.Label17.TabIndex = 15
        '
        'btnNext3
        '
        Me.btnNext3.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext3.Location = New System.Drawing.Point(288, 5)
        Me.btnNext3.Name = "btnNext3"
        Me.btnNext3.Size = New System.Drawing.Size(75, 21)
        Me.btnNext3.TabIndex = 13
        Me.btnNext3.TabStop = False
        Me.btnNext3.Text = "Next"
        '
        'tp4
        '
        Me.tp4.Controls.Add(Me.pnlHow_Top)
        Me.tp4.Controls.Add(Me.pnlHow_Bottom)
        Me.tp4.Location = New System.Drawing.Point(4, 5)
        Me.tp4.Name = "tp4"
        Me.tp4.Size = New System.Drawing.Size(373, 229)
        Me.tp4.TabIndex = 4
        Me.tp4.Text = "How"
        '
        'pnlHow_Top
        '
        Me.pnlHow_Top.Controls.Add(Me.pnlHow_Mid)
        Me.pnlHow_Top.Controls.Add(Me.Label11)
        Me.pnlHow_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHow_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlHow_Top.Name = "pnlHow_Top"
        Me.pnlHow_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlHow_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlHow_Top.TabIndex = 21
        '
        'pnlHow_Mid
        '
        Me.pnlHow_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHow_Mid.Controls.Add(Me.chkReboot)
        Me.pnlHow_Mid.Controls.Add(Me.rbUserConsole)
        Me.pnlHow_Mid.Controls.Add(Me.rbCheckApp)
        Me.pnlHow_Mid.Controls.Add(Me.rbAlwaysRun)
        Me.pnlHow_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHow_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlHow_Mid.Name = "pnlHow_Mid"
        Me.pnlHow_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlHow_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlHow_Mid.TabIndex = 20
        '
        'chkReboot
        '
        Me.chkReboot.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkReboot.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkReboot.Location = New System.Drawing.Point(50, 73)
        Me.chkReboot.Name = "chkReboot"
        Me.chkReboot.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkReboot.Size = New System.Drawing.Size(251, 24)
        Me.chkReboot.TabIndex = 18
        Me.chkReboot.Text = "Reboot after install"
        '
        'rbUserConsole
        '
        Me.rbUserConsole.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbUserConsole.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbUserConsole.Location = New System.Drawing.Point(50, 57)
        Me.rbUserConsole.Name = "rbUserConsole"
        Me.rbUserConsole.Size = New System.Drawing.Size(251, 16)
        Me.rbUserConsole.TabIndex = 0
        Me.rbUserConsole.Text = "Run installer in a User Console"
        '
        'rbCheckApp
        '
        Me.rbCheckApp.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbCheckApp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCheckApp.Location = New System.Drawing.Point(50, 41)
        Me.rbCheckApp.Name = "rbCheckApp"
        Me.rbCheckApp.Size = New System.Drawing.Size(251, 16)
        Me.rbCheckApp.TabIndex = 1
        Me.rbCheckApp.Text = "Check if application is installed"
        '
        'rbAlwaysRun
        '
        Me.rbAlwaysRun.Checked = True
        Me.rbAlwaysRun.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbAlwaysRun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAlwaysRun.Location = New System.Drawing.Point(50, 25)
        Me.rbAlwaysRun.Name = "rbAlwaysRun"
        Me.rbAlwaysRun.Size = New System.Drawing.Size(251, 16)
        Me.rbAlwaysRun.TabIndex = 19
        Me.rbAlwaysRun.TabStop = True
        Me.rbAlwaysRun.Text = "Always run the installer"
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(353, 22)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Script Installer Conditions"
        '
        'pnlHow_Bottom
        '
        Me.pnlHow_Bottom.Controls.Add(Me.btnBack4)
        Me.pnlHow_Bottom.Controls.Add(Me.Label18)
        Me.pnlHow_Bottom.Controls.Add(Me.btnNext4)
        Me.pnlHow_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlHow_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlHow_Bottom.Name = "pnlHow_Bottom"
        Me.pnlHow_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlHow_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlHow_Bottom.TabIndex = 20
        '
        'btnBack4
        '
        Me.btnBack4.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack4.Location = New System.Drawing.Point(203, 5)
        Me.btnBack4.Name = "btnBack4"
        Me.btnBack4.Size = New System.Drawing.Size(75, 21)
        Me.btnBack4.TabIndex = 16
        Me.btnBack4.Text = "Back"
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label18.Location = New System.Drawing.Point(278, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(10, 21)
        Me.Label18.TabIndex = 17
        '
        'btnNext4
        '
        Me.btnNext4.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext4.Location = New System.Drawing.Point(288, 5)
        Me.btnNext4.Name = "btnNext4"
        Me.btnNext4.Size = New System.Drawing.Size(75, 21)
        Me.btnNext4.TabIndex = 15
        Me.btnNext4.Text = "Next"
        '
        'tp5
        '
        Me.tp5.Controls.Add(Me.pnlChoice_Top)
        Me.tp5.Controls.Add(Me.pnlChoice_Bottom)
        Me.tp5.Location = New System.Drawing.Point(4, 5)
        Me.tp5.Name = "tp5"
        Me.tp5.Size = New System.Drawing.Size(373, 229)
        Me.tp5.TabIndex = 5
        Me.tp5.Text = "Choice"
        '
        'pnlChoice_Top
        '
        Me.pnlChoice_Top.Controls.Add(Me.pnlChoice_Mid)
        Me.pnlChoice_Top.Controls.Add(Me.Label12)
        Me.pnlChoice_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChoice_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlChoice_Top.Name = "pnlChoice_Top"
        Me.pnlChoice_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlChoice_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlChoice_Top.TabIndex = 20
        '
        'pnlChoice_Mid
        '
        Me.pnlChoice_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlChoice_Mid.Controls.Add(Me.Label14)
        Me.pnlChoice_Mid.Controls.Add(Me.pnlChoice1)
        Me.pnlChoice_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChoice_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlChoice_Mid.Name = "pnlChoice_Mid"
        Me.pnlChoice_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 10)
        Me.pnlChoice_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlChoice_Mid.TabIndex = 19
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(50, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(251, 94)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "This name will be searched for in the add remove programs list. For wildcard replacement, use % and ? at beginning and end of the search string."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlChoice1
        '
        Me.pnlChoice1.Controls.Add(Me.cbxAppName)
        Me.pnlChoice1.Controls.Add(Me.Label8)
        Me.pnlChoice1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChoice1.Location = New System.Drawing.Point(50, 25)
        Me.pnlChoice1.Name = "pnlChoice1"
        Me.pnlChoice1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlChoice1.Size = New System.Drawing.Size(251, 25)
        Me.pnlChoice1.TabIndex = 19
        '
        'cbxAppName
        '
        Me.cbxAppName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxAppName.Location = New System.Drawing.Point(97, 2)
        Me.cbxAppName.Name = "cbxAppName"
        Me.cbxAppName.Size = New System.Drawing.Size(152, 21)
        Me.cbxAppName.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Location = New System.Drawing.Point(2, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 21)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Application Name"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(353, 22)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Enter the name of the application to search for"
        '
        'pnlChoice_Bottom
        '
        Me.pnlChoice_Bottom.Controls.Add(Me.btnBack5)
        Me.pnlChoice_Bottom.Controls.Add(Me.Label19)
        Me.pnlChoice_Bottom.Controls.Add(Me.btnNext5)
        Me.pnlChoice_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlChoice_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlChoice_Bottom.Name = "pnlChoice_Bottom"
        Me.pnlChoice_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlChoice_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlChoice_Bottom.TabIndex = 19
        '
        'btnBack5
        '
        Me.btnBack5.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack5.Location = New System.Drawing.Point(203, 5)
        Me.btnBack5.Name = "btnBack5"
        Me.btnBack5.Size = New System.Drawing.Size(75, 21)
        Me.btnBack5.TabIndex = 16
        Me.btnBack5.Text = "Back"
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label19.Location = New System.Drawing.Point(278, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(10, 21)
        Me.Label19.TabIndex = 17
        '
        'btnNext5
        '
        Me.btnNext5.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext5.Location = New System.Drawing.Point(288, 5)
        Me.btnNext5.Name = "btnNext5"
        Me.btnNext5.Size = New System.Drawing.Size(75, 21)
        Me.btnNext5.TabIndex = 15
        Me.btnNext5.Text = "Next"
        '
        'tp6
        '
        Me.tp6.Controls.Add(Me.pnlFinish_Top)
        Me.tp6.Controls.Add(Me.pnlFinish_Bottom)
        Me.tp6.Location = New System.Drawing.Point(4, 5)
        Me.tp6.Name = "tp6"
        Me.tp6.Size = New System.Drawing.Size(373, 229)
        Me.tp6.TabIndex = 3
        Me.tp6.Text = "Finish"
        '
        'pnlFinish_Top
        '
        Me.pnlFinish_Top.Controls.Add(Me.pnlFinish_Mid)
        Me.pnlFinish_Top.Controls.Add(Me.Label13)
        Me.pnlFinish_Top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFinish_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlFinish_Top.Name = "pnlFinish_Top"
        Me.pnlFinish_Top.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlFinish_Top.Size = New System.Drawing.Size(373, 198)
        Me.pnlFinish_Top.TabIndex = 18
        '
        'pnlFinish_Mid
        '
        Me.pnlFinish_Mid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFinish_Mid.Controls.Add(Me.pnlFinish1)
        Me.pnlFinish_Mid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFinish_Mid.Location = New System.Drawing.Point(10, 32)
        Me.pnlFinish_Mid.Name = "pnlFinish_Mid"
        Me.pnlFinish_Mid.Padding = New System.Windows.Forms.Padding(50, 25, 50, 25)
        Me.pnlFinish_Mid.Size = New System.Drawing.Size(353, 156)
        Me.pnlFinish_Mid.TabIndex = 17
        '
        'pnlFinish1
        '
        Me.pnlFinish1.Controls.Add(Me.txtScriptName)
        Me.pnlFinish1.Controls.Add(Me.Label7)
        Me.pnlFinish1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFinish1.Location = New System.Drawing.Point(50, 25)
        Me.pnlFinish1.Name = "pnlFinish1"
        Me.pnlFinish1.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlFinish1.Size = New System.Drawing.Size(251, 25)
        Me.pnlFinish1.TabIndex = 13
        '
        'txtScriptName
        '
        Me.txtScriptName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScriptName.Location = New System.Drawing.Point(102, 2)
        Me.txtScriptName.Name = "txtScriptName"
        Me.txtScriptName.Size = New System.Drawing.Size(147, 21)
        Me.txtScriptName.TabIndex = 11
        Me.txtScriptName.Text = "Deploy App"
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(2, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 21)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Script Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(353, 22)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Finish Wizard and Create Script"
        '
        'pnlFinish_Bottom
        '
        Me.pnlFinish_Bottom.Controls.Add(Me.btnBack6)
        Me.pnlFinish_Bottom.Controls.Add(Me.Label20)
        Me.pnlFinish_Bottom.Controls.Add(Me.btnFinish)
        Me.pnlFinish_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFinish_Bottom.Location = New System.Drawing.Point(0, 198)
        Me.pnlFinish_Bottom.Name = "pnlFinish_Bottom"
        Me.pnlFinish_Bottom.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.pnlFinish_Bottom.Size = New System.Drawing.Size(373, 31)
        Me.pnlFinish_Bottom.TabIndex = 17
        '
        'btnBack6
        '
        Me.btnBack6.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack6.Location = New System.Drawing.Point(203, 5)
        Me.btnBack6.Name = "btnBack6"
        Me.btnBack6.Size = New System.Drawing.Size(75, 21)
        Me.btnBack6.TabIndex = 15
        Me.btnBack6.Text = "Back"
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label20.Location = New System.Drawing.Point(278, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(10, 21)
        Me.Label20.TabIndex = 16
        '
        'btnFinish
        '
        Me.btnFinish.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFinish.Location = New System.Drawing.Point(288, 5)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 21)
        Me.btnFinish.TabIndex = 14
        Me.btnFinish.Text = "Create"
        '
        'frmDeployWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(381, 238)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmDeployWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Application Deployment Wizard"
        Me.tabMain.ResumeLayout(False)
        Me.tp1.ResumeLayout(False)
        Me.pnlMain_Top.ResumeLayout(False)
        Me.pnlMain_Mid.ResumeLayout(False)
        Me.pnlMain_Bottom.ResumeLayout(False)
        Me.tp2.ResumeLayout(False)
        Me.pnlFiles_Top.ResumeLayout(False)
        Me.pnlFiles_Mid.ResumeLayout(False)
        Me.pnlFiles3.ResumeLayout(False)
        Me.pnlFiles3.PerformLayout()
        Me.pnlFiles2.ResumeLayout(False)
        Me.pnlFiles1.ResumeLayout(False)
        Me.pnlFiles1.PerformLayout()
        Me.pnlFiles_Bottom.ResumeLayout(False)
        Me.tp3.ResumeLayout(False)
        Me.pnlISS_Top.ResumeLayout(False)
        Me.pnlISS_Mid.ResumeLayout(False)
        Me.pnlISS2.ResumeLayout(False)
        Me.pnlISS1.ResumeLayout(False)
        Me.pnlISS_Bottom.ResumeLayout(False)
        Me.tp4.ResumeLayout(False)
        Me.pnlHow_Top.ResumeLayout(False)
        Me.pnlHow_Mid.ResumeLayout(False)
        Me.pnlHow_Bottom.ResumeLayout(False)
        Me.tp5.ResumeLayout(False)
        Me.pnlChoice_Top.ResumeLayout(False)
        Me.pnlChoice_Mid.ResumeLayout(False)
        Me.pnlChoice1.ResumeLayout(False)
        Me.pnlChoice_Bottom.ResumeLayout(False)
        Me.tp6.ResumeLayout(False)
        Me.pnlFinish_Top.ResumeLayout(False)
        Me.pnlFinish_Mid.ResumeLayout(False)
        Me.pnlFinish1.ResumeLayout(False)
        Me.pnlFinish1.PerformLayout()
        Me.pnlFinish_Bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
