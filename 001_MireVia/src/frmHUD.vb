''' <summary>
''' A Heads Up Display (hudmain): a window titled with the HUD's window title and split into its
''' sections (SectionType 1: two sections side by side, 2: one above the other, else one), each
''' section's share of the window given by Section1HW / Section2HW. Each section holds the HUD
''' items placed in it (ucHUDItem); F5 restarts them.
''' </summary>
Public Class frmHUD
    Inherits System.Windows.Forms.Form

    Friend WithEvents splitSections As System.Windows.Forms.SplitContainer

    Private ReadOnly m_HudID As Integer
    Private m_Section1Share As Double = 0.5

    Public Sub New(ByVal hudID As Integer)
        MyBase.New()
        InitializeComponent()
        m_HudID = hudID
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.splitSections = New System.Windows.Forms.SplitContainer()
        Me.splitSections.SuspendLayout()
        Me.SuspendLayout()
        Me.splitSections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitSections.Name = "splitSections"
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.splitSections)
        Me.KeyPreview = True
        Me.Name = "frmHUD"
        Me.Text = "Heads Up Display"
        Me.splitSections.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmHUD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Name, WindowTitle, SectionType, Section1HW FROM hudmain WHERE HudID=@id"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_HudID.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Me.Text = If(row("WindowTitle").ToString().Length > 0, row("WindowTitle").ToString(), row("Name").ToString())
            Dim share As Double
            If Double.TryParse(row("Section1HW").ToString(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, share) AndAlso share > 0 AndAlso share < 1 Then m_Section1Share = share
            Select Case CInt(row("SectionType"))
                Case 1 : splitSections.Orientation = Orientation.Vertical
                Case 2 : splitSections.Orientation = Orientation.Horizontal
                Case Else : splitSections.Panel2Collapsed = True
            End Select
            ApplyShare()
            LoadItems()
        Catch ex As Exception
            LogEvent("Error at 'frmHUD -> Load'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The HUD's items (huduser rows) in their sections, one under the other in Position order,
    ''' each started; an item of section 2 goes to section 1 when the HUD has one section.
    ''' </summary>
    Private Sub LoadItems()
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Section, Name, `SQL` FROM huduser WHERE HUDID=@id ORDER BY Section, Position, HUDUserID"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_HudID.ToString()))
        Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        For Each row As DataRow In ds.Tables(0).Rows
            Dim panel As SplitterPanel = If(CInt(row("Section")) = 2 AndAlso Not splitSections.Panel2Collapsed, splitSections.Panel2, splitSections.Panel1)
            Dim item As New ucHUDItem With {.SQL = row("SQL").ToString(), .Dock = DockStyle.Top}
            item.lblTitle.Text = row("Name").ToString()
            panel.Controls.Add(item)
            ' Docked items stack from the top in reverse order of adding, so each new one goes last.
            item.BringToFront()
            item.StartControl()
        Next
        LayoutItems(splitSections.Panel1, EventArgs.Empty)
        LayoutItems(splitSections.Panel2, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The items of a section share its height.
    ''' </summary>
    Private Sub LayoutItems(ByVal sender As Object, ByVal e As EventArgs) Handles splitSections.Panel1.Resize, splitSections.Panel2.Resize
        Dim panel As Control = CType(sender, Control)
        Dim items As List(Of ucHUDItem) = panel.Controls.OfType(Of ucHUDItem)().ToList()
        For Each item As ucHUDItem In items
            item.Height = Math.Max(40, panel.ClientSize.Height \ items.Count)
        Next
    End Sub

    Private Sub ApplyShare()
        Dim total As Integer = If(splitSections.Orientation = Orientation.Vertical, splitSections.Width, splitSections.Height)
        If total > 0 AndAlso Not splitSections.Panel2Collapsed Then splitSections.SplitterDistance = Math.Max(splitSections.Panel1MinSize, CInt(total * m_Section1Share))
    End Sub

    Private Sub frmHUD_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ApplyShare()
    End Sub

    ''' <summary>
    ''' F5 restarts every HUD item of the window.
    ''' </summary>
    Private Sub frmHUD_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode <> Keys.F5 Then Exit Sub
        For Each panel As Control In New Control() {splitSections.Panel1, splitSections.Panel2}
            For Each item As ucHUDItem In panel.Controls.OfType(Of ucHUDItem)()
                item.StartControl()
            Next
        Next
    End Sub

End Class

''' <summary>
''' An item of a Heads Up Display: its name over a list of what its query returns; StartControl
''' (re)loads it.
''' </summary>
Public Class ucHUDItem
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents grdItem As System.Windows.Forms.DataGridView
    Friend WithEvents lblTitle As System.Windows.Forms.Label

    ''' <summary>
    ''' The query whose rows the item shows.
    ''' </summary>
    Public Property SQL As String = ""

    Public Sub New()
        MyBase.New()
        Me.grdItem = New System.Windows.Forms.DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Me.lblTitle = New System.Windows.Forms.Label With {.Dock = DockStyle.Top, .Height = 18, .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.Controls.Add(Me.grdItem)
        Me.Controls.Add(Me.lblTitle)
    End Sub

    Public Sub StartControl()
        If String.IsNullOrEmpty(SQL) Then Exit Sub
        Dim ds As DataSet = objdbfrm.ExecuteDataTable(SQL)
        grdItem.DataSource = If(ds IsNot Nothing AndAlso ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Sub

End Class
