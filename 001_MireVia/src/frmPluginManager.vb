''' <summary>
''' Help > Plugin Manager: the plugins registered on the server (plugins table) with their
''' author, file and description; the check box of a row enables or disables that plugin.
''' </summary>
Public Class frmPluginManager
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstPlugins As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAuthor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton

    Private m_Loading As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstPlugins = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colAuthor = New System.Windows.Forms.ColumnHeader()
        Me.colFile = New System.Windows.Forms.ColumnHeader()
        Me.colDescription = New System.Windows.Forms.ColumnHeader()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.SuspendLayout()
        Me.tsTools.Items.Add(Me.btnRefresh)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        Me.lstPlugins.CheckBoxes = True
        Me.lstPlugins.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colAuthor, Me.colFile, Me.colDescription})
        Me.lstPlugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPlugins.FullRowSelect = True
        Me.lstPlugins.Name = "lstPlugins"
        Me.lstPlugins.View = System.Windows.Forms.View.Details
        Me.colName.Text = "Name"
        Me.colName.Width = 200
        Me.colAuthor.Text = "Author"
        Me.colAuthor.Width = 120
        Me.colFile.Text = "File"
        Me.colFile.Width = 160
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 300
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.lstPlugins)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmPluginManager"
        Me.Text = "Plugin Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub frmPluginManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadPlugins()
    End Sub

    Friend Sub LoadPlugins()
        m_Loading = True
        lstPlugins.Items.Clear()
        Using ds As DataSet = objdbfrm.ExecuteDataTable("SELECT PluginID, Name, Author, Filename, Description, Enable FROM plugins ORDER BY Name")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim item As ListViewItem = lstPlugins.Items.Add(row("Name").ToString())
                    item.SubItems.Add(row("Author").ToString())
                    item.SubItems.Add(row("Filename").ToString())
                    item.SubItems.Add(row("Description").ToString())
                    item.Tag = CInt(row("PluginID"))
                    item.Checked = CInt(row("Enable")) <> 0
                Next
            End If
        End Using
        m_Loading = False
    End Sub

    ''' <summary>
    ''' Stores the new state of the plugin whose check box changed.
    ''' </summary>
    Private Sub lstPlugins_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lstPlugins.ItemChecked
        If m_Loading Then Exit Sub
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE plugins SET Enable=@enable WHERE PluginID=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@enable", If(e.Item.Checked, "1", "0")))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", CInt(e.Item.Tag).ToString()))
        objdbfrm.ParameterizedNonQuery(query)
        g_Audit.AuditAction("Plugin " & e.Item.Text & If(e.Item.Checked, " Enabled", " Disabled"), 3, CInt(e.Item.Tag), objdbfrm)
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadPlugins()
    End Sub

End Class
