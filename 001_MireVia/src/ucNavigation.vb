''' <summary>
''' A collapsible navigation side bar: it lists toolbar buttons from a hosted button control, shows
''' the panel that matches the clicked button, and holds a search box with placeholder text. A
''' button click hides the visible panels and shows the one whose name matches the button's, then
''' raises ToolStrip_ItemClicked with a lowercase key taken from that name. The expand button flips
''' m_Minimized, and ToggleControls switches between a fixed 35-pixel strip and the width stored in
''' m_LastWidth, which the Resize handler keeps up to date. Pressing Enter or the search button
''' raises PerformSearch with the typed text.
''' </summary>
Public Class ucNavigation
    Public Event ToolStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)
    Public Event PerformSearch(sender As Object)
    Private m_LastWidth As Integer
    Private m_Minimized As Boolean = False
    Private m_SelectedButton As ToolStripButton

    Private Sub ucNavigation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Remove all navigation buttons as they need to be added one at a time depending on
        'the Type of Navigation Loaded into it (this will be set when creating an instance of the
        'control based on whether the Navigation Control will hold a particular show of Menu Buttons, i.e.
        'A Clients Navigation Menu, a Groups Navigation Menu, etc
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnGroups)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnShortcuts)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnTickets)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnDataViews)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnAlerts)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnClients)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnClientSummary)
        Me.navButtons.tsMain.Items.Remove(Me.navButtons.btnSensors)

        ' ToggleControls sets the starting width and header state before the remaining buttons are
        ' redrawn.
        ToggleControls(m_Minimized)
        Me.navButtons.RedrawButtons()
    End Sub

    Private Sub ucNavigation_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The width is recorded only while expanded, so the 35-pixel collapsed width never
        ' overwrites the width to restore.
        If Not m_Minimized Then
            m_LastWidth = Me.Width
        End If
    End Sub

    Private Sub btnExpand_Click(sender As Object, e As EventArgs) Handles btnExpand.Click
        ' The flag is flipped before ToggleControls runs, so Resize events fired while collapsing
        ' are already ignored.
        m_Minimized = Not m_Minimized
        ToggleControls(m_Minimized)
    End Sub

#Region "Search Functions"
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        doSearch(Me.txtSearch)
    End Sub

    Private Sub txtSearch_Enter(sender As Object, e As EventArgs) Handles txtSearch.Enter
        With DirectCast(sender, TextBox)
            ' Tag holds the placeholder text; it is cleared only while it is still showing, so
            ' text the user typed stays.
            If .Text = CStr(.Tag) Then
                .ForeColor = SystemColors.ControlText
                .Text = ""
            End If
        End With
    End Sub

    Private Sub txtSearch_Leave(sender As Object, e As EventArgs) Handles txtSearch.Leave
        With DirectCast(sender, TextBox)
            ' An empty box gets the grey placeholder back; doSearch relies on that grey colour to
            ' tell it apart from typed text.
            If .Text.Length = 0 Then
                .ForeColor = Color.DarkGray
                .Text = CStr(.Tag)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter runs the same search path as the search button.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                doSearch(Me.txtSearch)
        End Select
    End Sub

    Private Sub doSearch(sender As Object)
        Dim txtBox As TextBox = DirectCast(sender, TextBox)
        ' Empty text or the grey placeholder raises nothing. Handlers run before the box is cleared.
        If txtBox.Text.Length > 0 AndAlso Not (txtBox.Text = CStr(txtBox.Tag) AndAlso txtBox.ForeColor = Color.DarkGray) Then
            RaiseEvent PerformSearch(txtBox.Text)
            txtBox.Text = ""
        End If
    End Sub
#End Region

    Private Sub UcButtons1_ToolStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles navButtons.ToolStrip_ItemClicked
        If TypeOf e.ClickedItem Is ToolStripButton Then
            m_SelectedButton = DirectCast(e.ClickedItem, ToolStripButton)
            Me.lblHeader.Text = DirectCast(e.ClickedItem, ToolStripButton).Text
            Me.lblHeader.Image = DirectCast(e.ClickedItem, ToolStripButton).Image

            Try
                'Need to see if the control is already visible, if so then close it
                Dim pnl As Panel = Nothing

                For Each ctrl In Me.Controls
                    If TypeOf ctrl Is Panel Then
                        pnl = DirectCast(ctrl, Panel)
                        ' Every visible panel except the search panel is hidden first, so only one
                        ' content panel stays on screen.
                        If pnl.Name <> "pnlSearch" AndAlso pnl.Visible Then
                            'close the control
                            pnl.Visible = False
                        End If
                    End If
                Next

                For Each ctrl In Me.Controls
                    If TypeOf ctrl Is Panel Then
                        pnl = DirectCast(ctrl, Panel)
                        ' A panel matches when its name is "pnl" plus the button name without its
                        ' first three characters, e.g. btnTickets shows pnlTickets.
                        If pnl.Name <> "pnlSearch" AndAlso pnl.Name = "pnl" & DirectCast(e.ClickedItem, ToolStripButton).Name.Substring(3) Then
                            pnl.Visible = True
                            pnl.Dock = DockStyle.Fill
                            pnl.BringToFront()
                            Exit For
                        End If
                    End If
                Next

                If TypeOf e.ClickedItem Is ToolStripButton Then
                    ' The event key is the button name, lowercased, without its first three
                    ' characters, e.g. btnClientSummary gives "clientsummary".
                    RaiseEvent ToolStrip_ItemClicked(DirectCast(e.ClickedItem, ToolStripButton).Name.ToLower.Substring(3), e)
                End If

                pnl = Nothing
            Catch ex As Exception
                ' Any error in the panel switch is written to the console and swallowed, so the
                ' click raises nothing further.
                Console.Write(ex.Message)
            End Try
        End If
    End Sub

    Private Sub ToggleControls(minimized As Boolean)
        If minimized Then
            Me.btnExpand.Image = My.Resources.Next_Arrow
            Me.btnExpand.ToolTipText = "Maximize the Navigation Menu"
            ' A height of 0 in these sizes leaves the height unconstrained; only the width is
            ' fixed at 35.
            Me.MinimumSize = New Size(35, 0)
            Me.MaximumSize = New Size(35, 0)
            Me.Width = 35
        Else
            Me.btnExpand.Image = My.Resources.Previous_Arrow
            Me.btnExpand.ToolTipText = "Minimize the Navigation Menu"
            ' m_Minimized is briefly True so Resize events raised by the new MinimumSize do not
            ' overwrite m_LastWidth; expanded at 260, the 200 minimum may fire Resize, but the
            ' width then returns to 260.
            m_Minimized = True
            Me.MinimumSize = New Size(200, 0)
            ' A maximum of 0 by 0 removes the size cap, so the expanded bar can be widened freely.
            Me.MaximumSize = New Size(0, 0)
            Me.Width = m_LastWidth
            m_Minimized = False
        End If

        Me.lblHeader.Visible = Not minimized
    End Sub

    Public ReadOnly Property SelectedButton As String
        Get
            ' This reads m_SelectedButton, which is set only by a toolbar button click, and strips
            ' "btn" from the lowercase name, e.g. btnSensors gives "sensors".
            Return m_SelectedButton.Name.ToLower.Replace("btn", "")
        End Get
    End Property

#Region "Panel Properties"
    ''' <summary>
    ''' These setters replace only the field reference; the click handler finds panels through
    ''' Me.Controls by name, so it shows a new panel only if that panel is in Controls with the
    ''' matching name.
    ''' </summary>
    Public Property Panel_CustomMenus() As Panel
        Get
            Return Me.pnlNavigationMenus
        End Get
        Set(value As Panel)
            Me.pnlNavigationMenus = value
        End Set
    End Property

    Public Property Panel_ViewAll() As Panel
        Get
            Return Me.pnlViewAll
        End Get
        Set(value As Panel)
            Me.pnlViewAll = value
        End Set
    End Property

    Public Property Panel_DataViews() As Panel
        Get
            Return Me.pnlDataViews
        End Get
        Set(value As Panel)
            Me.pnlDataViews = value
        End Set
    End Property

    Public Property Panel_Tickets() As Panel
        Get
            Return Me.pnlTickets
        End Get
        Set(value As Panel)
            Me.pnlTickets = value
        End Set
    End Property

    Public Property Panel_Alerts() As Panel
        Get
            Return Me.pnlAlerts
        End Get
        Set(value As Panel)
            Me.pnlAlerts = value
        End Set
    End Property

    Public Property Panel_Clients() As Panel
        Get
            Return Me.pnlClients
        End Get
        Set(value As Panel)
            Me.pnlClients = value
        End Set
    End Property

    Public Property Panel_ClientSummary() As Panel
        Get
            Return Me.pnlClientSummary
        End Get
        Set(value As Panel)
            Me.pnlClientSummary = value
        End Set
    End Property

    Public Property Panel_Groups() As Panel
        Get
            Return Me.pnlGroups
        End Get
        Set(value As Panel)
            Me.pnlGroups = value
        End Set
    End Property

    Public Property Panel_Sensors() As Panel
        Get
            Return Me.pnlSensors
        End Get
        Set(value As Panel)
            Me.pnlSensors = value
        End Set
    End Property

    Public Property Panel_Shortcuts() As Panel
        Get
            Return Me.pnlShortcuts
        End Get
        Set(value As Panel)
            Me.pnlShortcuts = value
        End Set
    End Property
#End Region

End Class
