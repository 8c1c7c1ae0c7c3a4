Namespace Commands.History

''' <summary>
''' Whose history a history window shows.
''' </summary>
Public Enum HistoryTable
    Client = 1
    Location = 2
    Computer = 3
End Enum

''' <summary>
''' The history window of a client, location or computer: the rows of its history table (daily
''' computer statistics for a computer, location statistics for a location, those of all its
''' locations for a client), newest first, optionally narrowed by an extra condition.
''' </summary>
Public Class frmHistory
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdHistory As System.Windows.Forms.DataGridView
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblCount As System.Windows.Forms.ToolStripLabel

    Private ReadOnly m_ID As Integer
    Private ReadOnly m_Type As HistoryTable
    Private ReadOnly m_ExtraWhere As String
    Private Const MaxRows As Integer = 5000

    Public Sub New(ByVal id As Integer, ByVal type As Integer, ByVal extraWhere As String)
        MyBase.New()
        InitializeComponent()
        m_ID = id
        m_Type = CType(type, HistoryTable)
        m_ExtraWhere = If(extraWhere, "")
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdHistory = New System.Windows.Forms.DataGridView()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnExport = New System.Windows.Forms.ToolStripButton()
        Me.lblCount = New System.Windows.Forms.ToolStripLabel()
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.btnExport, Me.lblCount})
        Me.tsTools.Name = "tsTools"
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Text = "Export"
        Me.lblCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblCount.Name = "lblCount"
        Me.grdHistory.AllowUserToAddRows = False
        Me.grdHistory.AllowUserToDeleteRows = False
        Me.grdHistory.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.grdHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHistory.Name = "grdHistory"
        Me.grdHistory.ReadOnly = True
        Me.grdHistory.RowHeadersVisible = False
        Me.grdHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ClientSize = New System.Drawing.Size(700, 450)
        Me.Controls.Add(Me.grdHistory)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmHistory"
        Me.Text = "History"
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The query for the window's object, with @id standing for its id.
    ''' </summary>
    Friend Shared Function HistoryQuery(ByVal type As HistoryTable, ByVal extraWhere As String) As String
        Dim sql As String
        Select Case type
            Case HistoryTable.Computer
                sql = "SELECT * FROM h_computerstatsdaily WHERE ComputerID=@id"
            Case HistoryTable.Location
                sql = "SELECT * FROM h_locationstats WHERE LocationID=@id"
            Case Else
                sql = "SELECT * FROM h_locationstats WHERE LocationID IN (SELECT LocationID FROM locations WHERE ClientID=@id)"
        End Select
        If Not String.IsNullOrEmpty(extraWhere) Then sql &= " AND (" & extraWhere & ")"
        If type = HistoryTable.Computer Then sql &= " ORDER BY EventDate DESC"
        Return sql & " LIMIT " & MaxRows
    End Function

    Private Sub frmHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Select Case m_Type
            Case HistoryTable.Computer : Me.Text = getComputerName(m_ID) & " History"
            Case HistoryTable.Location : Me.Text = getLocationName(m_ID, "Not Selected") & " History"
            Case Else : Me.Text = getClientName(m_ID, "Not Selected") & " History"
        End Select
        LoadHistory()
    End Sub

    Friend Sub LoadHistory()
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = HistoryQuery(m_Type, m_ExtraWhere)}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_ID.ToString()))
            Dim ds As DataSet = objdbMain.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                grdHistory.DataSource = ds.Tables(0)
                lblCount.Text = ds.Tables(0).Rows.Count & " row(s)"
            Else
                grdHistory.DataSource = Nothing
                lblCount.Text = "0 row(s)"
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmHistory -> LoadHistory'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadHistory()
    End Sub

    ''' <summary>
    ''' Writes the rows shown to a CSV file.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim table As DataTable = TryCast(grdHistory.DataSource, DataTable)
        If table Is Nothing Then Exit Sub
        Using dlg As New SaveFileDialog With {.Filter = "CSV (*.csv)|*.csv", .FileName = Me.Text & ".csv"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Using w As New IO.StreamWriter(dlg.FileName)
                w.WriteLine(String.Join(",", table.Columns.Cast(Of DataColumn).Select(Function(c) """" & c.ColumnName.Replace("""", """""") & """")))
                For Each row As DataRow In table.Rows
                    w.WriteLine(String.Join(",", row.ItemArray.Select(Function(v) """" & Convert.ToString(v).Replace("""", """""") & """")))
                Next
            End Using
        End Using
    End Sub

End Class

End Namespace
