Imports MySql.Data.MySqlClient

''' <summary>
''' The system Dashboard (configuration): the server's settings. tcMain holds one page per area
''' ("tpMgmt": in TabControl2 the config row, the system properties with their mail subset, the
''' alert templates, the default AV policy and the single sign-on page; "Redirectors": the
''' redirector definitions); editable tables are saved with "Save". SetTabs opens it on a given
''' page.
''' </summary>
Public Class frmMainDash
    Inherits System.Windows.Forms.Form

    Public Delegate Sub SetTabsDelegate(ByVal mainTab As TabPage, ByVal subTab As TabPage)

    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents tpMgmt As System.Windows.Forms.TabPage
    Friend WithEvents tpRedirectors As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpProperties As System.Windows.Forms.TabPage
    Friend WithEvents tpMail As System.Windows.Forms.TabPage
    Friend WithEvents grdGeneral As System.Windows.Forms.DataGridView
    Friend WithEvents grdProperties As System.Windows.Forms.DataGridView
    Friend WithEvents grdMail As System.Windows.Forms.DataGridView
    Friend WithEvents grdRedirectors As System.Windows.Forms.DataGridView
    Friend WithEvents tpgAlertTemplates As System.Windows.Forms.TabPage
    Friend WithEvents UcAlert_Templates1 As ucAlert_Templates
    Friend WithEvents tpgAvPolicy As System.Windows.Forms.TabPage
    Friend WithEvents DashboardAvConfigControl1 As DashboardAvConfigControl
    Friend WithEvents tpgAuthentication As SSO.Controls.AuthenticationTabPage
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton

    ' Each editable grid with the adapter that reads and writes its table.
    Private ReadOnly m_Adapters As New Dictionary(Of DataGridView, MySqlDataAdapter)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpMgmt = New System.Windows.Forms.TabPage()
        Me.tpRedirectors = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.tpProperties = New System.Windows.Forms.TabPage()
        Me.tpMail = New System.Windows.Forms.TabPage()
        Me.grdGeneral = New System.Windows.Forms.DataGridView()
        Me.grdProperties = New System.Windows.Forms.DataGridView()
        Me.grdMail = New System.Windows.Forms.DataGridView()
        Me.grdRedirectors = New System.Windows.Forms.DataGridView()
        Me.tpgAlertTemplates = New System.Windows.Forms.TabPage()
        Me.UcAlert_Templates1 = New ucAlert_Templates()
        Me.tpgAvPolicy = New System.Windows.Forms.TabPage()
        Me.DashboardAvConfigControl1 = New DashboardAvConfigControl()
        Me.tpgAuthentication = New SSO.Controls.AuthenticationTabPage()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnRefresh})
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Text = "Save"
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        For Each grd As System.Windows.Forms.DataGridView In New System.Windows.Forms.DataGridView() {Me.grdGeneral, Me.grdProperties, Me.grdMail, Me.grdRedirectors}
            grd.Dock = System.Windows.Forms.DockStyle.Fill
            grd.RowHeadersVisible = False
        Next
        Me.grdGeneral.Name = "grdGeneral"
        Me.grdGeneral.ReadOnly = True
        Me.grdGeneral.AllowUserToAddRows = False
        Me.grdProperties.Name = "grdProperties"
        Me.grdMail.Name = "grdMail"
        Me.grdMail.AllowUserToAddRows = False
        Me.grdRedirectors.Name = "grdRedirectors"
        Me.tpGeneral.Controls.Add(Me.grdGeneral)
        Me.tpGeneral.Name = "General"
        Me.tpGeneral.Text = "General"
        Me.tpProperties.Controls.Add(Me.grdProperties)
        Me.tpProperties.Name = "Properties"
        Me.tpProperties.Text = "Properties"
        Me.tpMail.Controls.Add(Me.grdMail)
        Me.tpMail.Name = "Mail"
        Me.tpMail.Text = "Mail"
        Me.UcAlert_Templates1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcAlert_Templates1.Name = "UcAlert_Templates1"
        Me.tpgAlertTemplates.Controls.Add(Me.UcAlert_Templates1)
        Me.tpgAlertTemplates.Name = "tpgAlertTemplates"
        Me.tpgAlertTemplates.Text = "Alert Templates"
        Me.DashboardAvConfigControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DashboardAvConfigControl1.Name = "DashboardAvConfigControl1"
        Me.tpgAvPolicy.Controls.Add(Me.DashboardAvConfigControl1)
        Me.tpgAvPolicy.Name = "tpgAvPolicy"
        Me.tpgAvPolicy.Text = "AV Policy"
        Me.tpgAuthentication.Name = "tpgAuthentication"
        Me.TabControl2.Controls.Add(Me.tpGeneral)
        Me.TabControl2.Controls.Add(Me.tpProperties)
        Me.TabControl2.Controls.Add(Me.tpMail)
        Me.TabControl2.Controls.Add(Me.tpgAlertTemplates)
        Me.TabControl2.Controls.Add(Me.tpgAvPolicy)
        Me.TabControl2.Controls.Add(Me.tpgAuthentication)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Name = "TabControl2"
        Me.tpMgmt.Controls.Add(Me.TabControl2)
        Me.tpMgmt.Name = "tpMgmt"
        Me.tpMgmt.Text = "Configuration"
        Me.tpRedirectors.Controls.Add(Me.grdRedirectors)
        Me.tpRedirectors.Name = "Redirectors"
        Me.tpRedirectors.Text = "Redirectors"
        Me.tcMain.Controls.Add(Me.tpMgmt)
        Me.tcMain.Controls.Add(Me.tpRedirectors)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Name = "tcMain"
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.tcMain)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmMainDash"
        Me.Text = "Dashboard"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub frmMainDash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadAll()
    End Sub

    Friend Sub LoadAll()
        Try
            For Each adapter As MySqlDataAdapter In m_Adapters.Values
                adapter.Dispose()
            Next
            m_Adapters.Clear()
            Fill(grdGeneral, "SELECT * FROM config LIMIT 1", False)
            Fill(grdProperties, "SELECT Name, Value FROM properties ORDER BY Name", True)
            Fill(grdMail, "SELECT Name, Value FROM properties WHERE Name LIKE '%Mail%' OR Name LIKE '%SMTP%' OR Name LIKE '%POP%' ORDER BY Name", True)
            Fill(grdRedirectors, "SELECT * FROM redirectors ORDER BY name", True)
            UcAlert_Templates1.LoadList()
        Catch ex As Exception
            LogEvent("Error at 'frmMainDash -> LoadAll'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub Fill(ByVal grid As DataGridView, ByVal sql As String, ByVal editable As Boolean)
        Dim adapter As New MySqlDataAdapter(sql, objConfig.ConnectionString)
        Dim table As New DataTable
        adapter.Fill(table)
        grid.DataSource = table
        If editable Then
            Dim builder As New MySqlCommandBuilder(adapter)
            m_Adapters(grid) = adapter
        Else
            adapter.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Shows mainTab, and subTab (a page of TabControl2) when given; a sub page asked for without
    ''' a main page of this window shows on tpMgmt, which holds TabControl2.
    ''' </summary>
    Public Sub SetTabs(ByVal mainTab As TabPage, ByVal subTab As TabPage)
        If mainTab IsNot Nothing Then
            tcMain.SelectedTab = mainTab
        ElseIf subTab IsNot Nothing Then
            tcMain.SelectedTab = tpMgmt
        End If
        If subTab IsNot Nothing Then TabControl2.SelectedTab = subTab
    End Sub

    ''' <summary>
    ''' The single sign-on page asks to stay in front while it holds changes not saved.
    ''' </summary>
    Private Sub tpgAuthentication_RequestFocus(ByVal page As TabPage) Handles tpgAuthentication.RequestFocus
        tcMain.SelectedTab = tpMgmt
        TabControl2.SelectedTab = page
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Me.Validate()
            For Each pair As KeyValuePair(Of DataGridView, MySqlDataAdapter) In m_Adapters
                pair.Key.EndEdit()
                Dim table As DataTable = TryCast(pair.Key.DataSource, DataTable)
                If table IsNot Nothing AndAlso table.GetChanges() IsNot Nothing Then pair.Value.Update(table)
            Next
            g_Audit.AuditAction("Dashboard-Configuration Saved", 3, 0, objdbMain)
            LoadAll()
        Catch ex As Exception
            MessageBox.Show("The changes could not be saved: " & ex.Message, "Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadAll()
    End Sub

    Private Sub frmMainDash_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        For Each adapter As MySqlDataAdapter In m_Adapters.Values
            adapter.Dispose()
        Next
        m_Adapters.Clear()
    End Sub

End Class
