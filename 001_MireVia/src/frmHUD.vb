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
        Catch ex As Exception
            LogEvent("Error at 'frmHUD -> Load'.  Message: " & ex.Message)
        End Try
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
''' An item of a Heads Up Display: a list of what its query returns; StartControl (re)loads it.
''' </summary>
Public Class ucHUDItem
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents grdItem As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' The query whose rows the item shows.
    ''' </summary>
    Public Property SQL As String = ""

    Public Sub New()
        MyBase.New()
        Me.grdItem = New System.Windows.Forms.DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Me.Controls.Add(Me.grdItem)
    End Sub

    Public Sub StartControl()
        If String.IsNullOrEmpty(SQL) Then Exit Sub
        Dim ds As DataSet = objdbfrm.ExecuteDataTable(SQL)
        grdItem.DataSource = If(ds IsNot Nothing AndAlso ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Sub

End Class
