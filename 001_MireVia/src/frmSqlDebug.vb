''' <summary>
''' SQL debugging window (Options > Windows > SQLDebug, users with the debug right): lists, with
''' the time, each statement the console's main and timer connections send, as they are sent.
''' </summary>
Public Class frmSqlDebug
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstSQL As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colConnection As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSQL As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrPoll As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer

    Private Const MaxRows As Integer = 2000
    Private ReadOnly m_LastSeen As New Dictionary(Of String, String)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstSQL = New System.Windows.Forms.ListView()
        Me.colTime = New System.Windows.Forms.ColumnHeader()
        Me.colConnection = New System.Windows.Forms.ColumnHeader()
        Me.colSQL = New System.Windows.Forms.ColumnHeader()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnPause = New System.Windows.Forms.ToolStripButton()
        Me.btnClear = New System.Windows.Forms.ToolStripButton()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tmrPoll = New System.Windows.Forms.Timer(Me.components)
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        Me.lstSQL.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTime, Me.colConnection, Me.colSQL})
        Me.lstSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSQL.FullRowSelect = True
        Me.lstSQL.Name = "lstSQL"
        Me.lstSQL.View = System.Windows.Forms.View.Details
        Me.colTime.Text = "Time"
        Me.colTime.Width = 90
        Me.colConnection.Text = "Connection"
        Me.colConnection.Width = 80
        Me.colSQL.Text = "SQL"
        Me.colSQL.Width = 600
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPause, Me.btnClear, Me.btnCopy})
        Me.tsTools.Name = "tsTools"
        Me.btnPause.CheckOnClick = True
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Text = "Pause"
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Text = "Clear"
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Text = "Copy"
        Me.tmrPoll.Interval = 50
        Me.ClientSize = New System.Drawing.Size(800, 400)
        Me.Controls.Add(Me.lstSQL)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmSqlDebug"
        Me.Text = "SQL Debug"
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub frmSqlDebug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tmrPoll.Enabled = True
    End Sub

    Private Sub frmSqlDebug_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        tmrPoll.Enabled = False
        If SQLDBWin Is Me Then SQLDBWin = Nothing
    End Sub

    ''' <summary>
    ''' Adds the statement each connection sent last, when it differs from the one already listed.
    ''' </summary>
    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPoll.Tick
        If btnPause.Checked Then Exit Sub
        AddIfNew("Main", objdbMain)
        AddIfNew("Timer", objdbtmr)
    End Sub

    Private Sub AddIfNew(ByVal name As String, ByVal connection As db)
        If connection Is Nothing Then Exit Sub
        Dim sql As String = connection.LastSQL
        If String.IsNullOrEmpty(sql) Then Exit Sub
        Dim last As String = Nothing
        If m_LastSeen.TryGetValue(name, last) AndAlso last = sql Then Exit Sub
        m_LastSeen(name) = sql
        Dim item As New ListViewItem(Now.ToString("HH:mm:ss.fff"))
        item.SubItems.Add(name)
        item.SubItems.Add(sql)
        lstSQL.Items.Add(item)
        If lstSQL.Items.Count > MaxRows Then lstSQL.Items.RemoveAt(0)
        item.EnsureVisible()
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lstSQL.Items.Clear()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim sb As New System.Text.StringBuilder
        For Each item As ListViewItem In If(lstSQL.SelectedItems.Count > 0, CType(lstSQL.SelectedItems, IEnumerable), lstSQL.Items)
            sb.AppendLine(item.SubItems(2).Text & ";")
        Next
        If sb.Length > 0 Then Clipboard.SetText(sb.ToString())
    End Sub

End Class
