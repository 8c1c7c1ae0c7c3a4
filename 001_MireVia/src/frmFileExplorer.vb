''' <summary>
''' The remote file explorer of a computer: asks the computer's agent for its drives and, as a
''' folder is opened, for the folder's entries (SendDrives / SendPath commands), and shows what the
''' agent answers (the command output, one entry a line, folders ending in "\"): folders in
''' tvFolderList, files in lvFileList (Tag = file name). The file commands of the menus read the
''' selected folder and file from these two lists.
''' </summary>
Public Class frmFileExplorer
    Inherits System.Windows.Forms.Form

    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvFolderList As System.Windows.Forms.TreeView
    Friend WithEvents lvFileList As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tmrPoll As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer

    Private ReadOnly m_ComputerID As Integer
    ' Commands sent and not answered yet, with the node their answer fills (Nothing = the drives).
    Private ReadOnly m_Pending As New Dictionary(Of Integer, TreeNode)
    Private m_PendingRoot As Boolean

    Public Sub New(ByVal computerID As Integer)
        MyBase.New()
        InitializeComponent()
        m_ComputerID = computerID
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.tvFolderList = New System.Windows.Forms.TreeView()
        Me.lvFileList = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.lblStatus = New System.Windows.Forms.ToolStripLabel()
        Me.tmrPoll = New System.Windows.Forms.Timer(Me.components)
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.lblStatus})
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        Me.lblStatus.Name = "lblStatus"
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Panel1.Controls.Add(Me.tvFolderList)
        Me.splitMain.Panel2.Controls.Add(Me.lvFileList)
        Me.splitMain.SplitterDistance = 250
        Me.tvFolderList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFolderList.HideSelection = False
        Me.tvFolderList.Name = "tvFolderList"
        Me.tvFolderList.PathSeparator = "\"
        Me.lvFileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName})
        Me.lvFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFileList.FullRowSelect = True
        Me.lvFileList.Name = "lvFileList"
        Me.lvFileList.View = System.Windows.Forms.View.Details
        Me.colName.Text = "Name"
        Me.colName.Width = 400
        Me.tmrPoll.Interval = 2000
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmFileExplorer"
        Me.Text = "File Explorer"
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        Me.splitMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub frmFileExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "File Explorer - " & getComputerName(m_ComputerID)
        RequestListing(Nothing)
    End Sub

    ''' <summary>
    ''' Asks the agent for the drives (node Nothing) or for the entries of the node's folder.
    ''' </summary>
    Private Sub RequestListing(ByVal node As TreeNode)
        Dim rc As Integer = -9999
        If node Is Nothing Then
            modCommands.sendCommand(m_ComputerID, CInt(modEnums.RemoteCommandIDs.SendDrives), "", -1, False, 0, "", False, False, False, 0, 0, "", "", rc)
        Else
            modCommands.sendCommand(m_ComputerID, CInt(modEnums.RemoteCommandIDs.SendPath), node.FullPath & "\", -1, False, 0, "", False, False, False, 0, 0, "", "", rc)
        End If
        If rc > 0 Then
            m_Pending(rc) = node
            lblStatus.Text = "Waiting for the agent..."
            tmrPoll.Enabled = True
        Else
            lblStatus.Text = "The request could not be sent."
        End If
    End Sub

    ''' <summary>
    ''' Fills in the answers the agent has given (commands with a finished status, above 2).
    ''' </summary>
    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPoll.Tick
        For Each cmdID As Integer In m_Pending.Keys.ToList()
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Status, Output FROM commands WHERE CmdID=@id"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", cmdID.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Continue For
            If CInt(ds.Tables(0).Rows(0)("Status")) <= 2 Then Continue For
            ShowListing(m_Pending(cmdID), Convert.ToString(ds.Tables(0).Rows(0)("Output")))
            m_Pending.Remove(cmdID)
        Next
        If m_Pending.Count = 0 Then
            tmrPoll.Enabled = False
            lblStatus.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Puts an answer in the lists: lines ending in "\" are folders (child nodes), the others files.
    ''' </summary>
    Friend Sub ShowListing(ByVal node As TreeNode, ByVal output As String)
        Dim nodes As TreeNodeCollection = If(node Is Nothing, tvFolderList.Nodes, node.Nodes)
        nodes.Clear()
        If node Is tvFolderList.SelectedNode OrElse node Is Nothing Then lvFileList.Items.Clear()
        For Each line As String In output.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim entry As String = line.Trim()
            If entry.Length = 0 Then Continue For
            If entry.EndsWith("\") OrElse node Is Nothing Then
                Dim child As TreeNode = nodes.Add(entry.TrimEnd("\"c))
                child.Nodes.Add("...")
            ElseIf node Is tvFolderList.SelectedNode Then
                lvFileList.Items.Add(entry).Tag = entry
            End If
        Next
    End Sub

    Private Sub tvFolderList_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvFolderList.BeforeExpand
        If e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).Text = "..." Then RequestListing(e.Node)
    End Sub

    Private Sub tvFolderList_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvFolderList.AfterSelect
        lvFileList.Items.Clear()
        RequestListing(e.Node)
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RequestListing(tvFolderList.SelectedNode)
    End Sub

End Class
