''' <summary>
''' The news feed window: the items of the news feed (an RSS feed whose address is the
''' "LTNewsFeedURL" setting) within the "LTNewsRetention" months, newest first, each an
''' ucLTNewsItem; unread items are marked, a click marks an item read (lt_newsusers) and opens its
''' link. The window fades its items in when shown (StartFade).
''' </summary>
Public Class frmLTNews
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlItems As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblEmpty As System.Windows.Forms.Label
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton

    Private ReadOnly m_Items As New List(Of ucLTNewsItem)
    Private ReadOnly m_Read As New HashSet(Of Integer)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlItems = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblEmpty = New System.Windows.Forms.Label()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh, Me.btnClose})
        Me.tsTools.Name = "tsTools"
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Text = "Refresh"
        Me.btnClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.pnlItems.AutoScroll = True
        Me.pnlItems.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.pnlItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItems.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlItems.Name = "pnlItems"
        Me.pnlItems.WrapContents = False
        Me.lblEmpty.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEmpty.Name = "lblEmpty"
        Me.lblEmpty.Size = New System.Drawing.Size(600, 30)
        Me.lblEmpty.Text = "There is no news."
        Me.lblEmpty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEmpty.Visible = False
        Me.ClientSize = New System.Drawing.Size(600, 500)
        Me.Controls.Add(Me.pnlItems)
        Me.Controls.Add(Me.lblEmpty)
        Me.Controls.Add(Me.tsTools)
        Me.Name = "frmLTNews"
        Me.Text = "News"
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' True while the window shows its items (it is open, not minimized, and has items).
    ''' </summary>
    Public ReadOnly Property NewsItemsVisible As Boolean
        Get
            Return Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized AndAlso m_Items.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' The number of items the user has not read.
    ''' </summary>
    Public ReadOnly Property UnviewedCount As Integer
        Get
            Return m_Items.Where(Function(i) Not m_Read.Contains(i.NewsItemID)).Count()
        End Get
    End Property

    Private Sub frmLTNews_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadNews()
    End Sub

    ''' <summary>
    ''' Reads the feed and the user's read items and builds the list.
    ''' </summary>
    Friend Sub LoadNews()
        Try
            pnlItems.Controls.Clear()
            m_Items.Clear()
            m_Read.Clear()
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT NewsID FROM lt_newsusers WHERE UserID=@uid"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@uid", g_Permissions.User.UserID.ToString()))
            Using ds As DataSet = objdbMain.ParameterizedQuery(query)
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        m_Read.Add(CInt(row(0)))
                    Next
                End If
            End Using

            Dim feedUrl As String = objConfig.Prop("LTNewsFeedURL", "")
            Dim months As Integer = CInt(Val(objConfig.Prop("LTNewsRetention", "3")))
            If feedUrl.Length > 0 Then
                Dim feed As XDocument
                Using client As New Net.WebClient
                    feed = XDocument.Parse(client.DownloadString(feedUrl))
                End Using
                For Each entry As XElement In feed.Descendants("item")
                    Dim posted As DateTime
                    If Not DateTime.TryParse(CStr(entry.Element("pubDate")), posted) Then posted = Now
                    If months > 0 AndAlso posted < Now.AddMonths(-months) Then Continue For
                    Dim link As String = CStr(entry.Element("link"))
                    Dim id As Integer = If(entry.Element("guid") IsNot Nothing, CStr(entry.Element("guid")), link).GetHashCode() And &H7FFFFFFF
                    Dim item As New ucLTNewsItem(Not m_Read.Contains(id)) With {
                        .NewsItemID = id,
                        .NewsTitle = CStr(entry.Element("title")),
                        .NewsSummary = CStr(entry.Element("description")),
                        .NewsLink = link,
                        .NewsPostDate = posted,
                        .Width = pnlItems.ClientSize.Width - 25}
                    AddHandler item.Click, AddressOf NewsItem_Click
                    m_Items.Add(item)
                Next
            End If
            For Each item As ucLTNewsItem In m_Items.OrderByDescending(Function(i) i.NewsPostDate)
                pnlItems.Controls.Add(item)
            Next
            lblEmpty.Visible = m_Items.Count = 0
        Catch ex As Exception
            lblEmpty.Visible = True
            LogEvent("Error at 'frmLTNews -> LoadNews'.  Message: " & ex.Message)
        End Try
        If objFrmMain IsNot Nothing Then objFrmMain.RefreshLTNewsFeedButtonUnviewedCount()
    End Sub

    ''' <summary>
    ''' Fades the items in, one after another from the top.
    ''' </summary>
    Public Sub StartFade()
        For Each item As ucLTNewsItem In m_Items
            item.FadeIn()
        Next
    End Sub

    ''' <summary>
    ''' A click marks the item read and opens its link.
    ''' </summary>
    Private Sub NewsItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ucLTNewsItem = CType(sender, ucLTNewsItem)
        If Not m_Read.Contains(item.NewsItemID) Then
            item.SetNewsReadStatus(True)
            m_Read.Add(item.NewsItemID)
            objFrmMain.RefreshLTNewsFeedButtonUnviewedCount()
        End If
        If Not String.IsNullOrEmpty(item.NewsLink) Then objFrmMain.OpenWindow_Link(item.NewsLink, Nothing, False)
    End Sub

    Private Sub pnlItems_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlItems.Resize
        For Each item As ucLTNewsItem In m_Items
            item.Width = Math.Max(100, pnlItems.ClientSize.Width - 25)
        Next
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadNews()
        StartFade()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
