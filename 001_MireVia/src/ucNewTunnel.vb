Public Class ucNewTunnel

    Private mBytes As String = ""
    Private mCount As Integer
    Private mChannels As String
    Private mStatus As String = ""
    Private mImageMode As Integer

    Private mTunnelFormTag As String

    Private mComputerName As String

    Private mComputerID As Integer

    Private mLastUpdateStatus As Date

    Private mRealTime As Boolean

    Private mTunnel As clsTunnel

    ''' <summary>
    ''' Designer constructor. No computer or tunnel is bound, so mTunnel stays Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mTunnelFormTag = ""

        lblStatus.Text = ""

    End Sub

    ''' <summary>
    ''' TunnelFormTag is the key into Tunnels for the tunnel this panel shows.
    ''' </summary>
    Public Sub New(ByVal ComputerName As String, ByVal ComputerID As Integer, ByVal TunnelFormTag As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mTunnelFormTag = TunnelFormTag

        lblStatus.Text = ComputerName


        Dim mClient As String = ""

        mComputerName = ComputerName
        mComputerID = ComputerID

        mClient = getClientName(getClientID(mComputerID, Nothing), "Not Selected") & "-" & getLocationName(getLocationID(mComputerID, Nothing), "Not Selected")

        ToolTip1.SetToolTip(Me.lblSpeed, "The time a packet takes to reach the agent and return in milliseconds, the lower the better.")
        ToolTip1.SetToolTip(Me.lblName, "Tunnel is connected to " & mClient)
        ToolTip1.SetToolTip(Me.lblClose, "Close the tunnel.")


        ' If the tag is not in Tunnels, mTunnel stays Nothing. The status, copy, bandwidth and
        ' ping handlers return early in that case.
        If Tunnels.ContainsKey(TunnelFormTag) Then
            mTunnel = Tunnels(TunnelFormTag)
        End If


        If mComputerName <> "" Then

            lblName.Text = mComputerName
            mClient = mClient & "-" & mComputerName

            ' Inserted at index 1, just after Open Computer. The menu is cloned so that this
            ' panel's context menu holds its own copy.
            ContextMenuStrip1.MenuItems.Add(1, GetAgentRedirectorMenus(mComputerID).CloneMenu)

            lblName.Tag = mComputerID

            lblSpeed.Tag = mComputerID
            lblStatus.Tag = mComputerID
            lblClose.Tag = mComputerID
            lblBandwidth.Tag = mComputerID

            ' Index 1 is removed before index 0 because removing 0 first would shift the
            ' redirector menu down to 0 and the wrong item would go. With ID 0, both the
            ' redirector menu and Open Computer are dropped.
            If mComputerID = 0 Then
                ContextMenuStrip1.MenuItems.RemoveAt(1)
                ContextMenuStrip1.MenuItems.RemoveAt(0)
            End If

        Else

            ' With no computer name, no redirector menu was inserted, so only Open Computer at
            ' index 0 is removed.
            ContextMenuStrip1.MenuItems.RemoveAt(0)

        End If

        ' Adds 1 to 50 ms to the 300 ms designer interval, giving 301 to 350 ms, so that several
        ' panels each tick at a slightly different rate.
        Timer1.Interval = Timer1.Interval + Int(Rnd(1) * 50 + 1)

    End Sub

    Public ReadOnly Property TunnelFormTag() As String
        Get
            TunnelFormTag = mTunnelFormTag
        End Get
    End Property

    Public Shadows Event CloseClick(ByVal sender As ucNewTunnel)
    Public Shadows Event Click(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub lblClose_Click(sender As Object, e As EventArgs) Handles lblClose.Click
        CloseTunnelToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' The event is re-raised with the control itself as sender, so clicks on child labels and the
    ''' icon reach Click subscribers.
    ''' </summary>
    Private Sub ucTunnel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblStatus.Click, lblSpeed.Click, lblName.Click, pbxStatusIcon.Click
        RaiseEvent Click(Me, New EventArgs)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim ToolTipText As String
        Dim mTime As String

        If Tunnels.ContainsKey(TunnelFormTag) Then
            If mTunnel.Finished Then
                pbxStatusIcon.Image = My.Resources.network_16a
                lblStatus.Text = "Finished"
            ElseIf mTunnel.Connected Then

                ' The tooltips, route colour and test-switch check refresh at most every 2
                ' seconds. mLastUpdateStatus starts at the default Date, so the first connected
                ' tick refreshes at once.
                If Now.Subtract(mLastUpdateStatus).TotalSeconds > 2 Then


                    ToolTip1.SetToolTip(lblStatus, mTunnel.TunnelStatus)

                    ' The check mark mirrors the tunnel's DisabledTest, so changes made elsewhere
                    ' show within 2 seconds.
                    MenuItem3.Checked = mTunnel.DisabledTest

                    ToolTipText = ""

                    ' Relay is tested first, so it wins over PeerTCP. The text colour is black for
                    ' a relay, royal blue for direct TCP and forest green for direct UDP.
                    If mTunnel.peerRelay Then

                        ToolTipText = "TCP Relay to " & mTunnel.Relay & " " & mTunnel.RelayPort
                        lblStatus.ForeColor = Color.Black
                    ElseIf mTunnel.PeerTCP = True Then

                        ToolTipText = "TCP Direct to " & mTunnel.PeerAddress & " " & mTunnel.PeerPort
                        lblStatus.ForeColor = Color.RoyalBlue
                    Else

                        ToolTipText = "UDP Direct to " & mTunnel.PeerAddress & " " & mTunnel.PeerPort
                        lblStatus.ForeColor = Color.ForestGreen

                    End If

                    ToolTip1.SetToolTip(pbxStatusIcon, ToolTipText)

                    mLastUpdateStatus = Now

                End If

                If lblStatus.Text <> "Connected" Then
                    lblStatus.Text = "Connected"
                End If

                ' With redirectors, the icon alternates between network_16 and network_16g on each
                ' tick. Without them it stays on network_16g, and mImageMode is set to 1 so the
                ' next blink starts with network_16.
                If mTunnel.Redirectors.Count > 0 Then

                    If mImageMode = 1 Then
                        mImageMode = 0
                        pbxStatusIcon.Image = My.Resources.network_16
                    Else
                        mImageMode = 1
                        pbxStatusIcon.Image = My.Resources.network_16g
                    End If

                Else

                    mImageMode = 1
                    pbxStatusIcon.Image = My.Resources.network_16g

                End If

                ' The average ping is used unless Show Real Time Ping is on. For example, 42.6
                ' rounds to "43", which falls in the Green band (30 to 49).
                mTime = Math.Round(mTunnel.PingTimeAvg, 0).ToString

                If mRealTime Then mTime = Math.Round(mTunnel.PingTimeLast, 0).ToString

                ' Text that is not numeric, such as "NaN", is shown as 1999ms in red. The bands
                ' are <30, <50, <100, <150, <200, <300, <400 and <500, and anything else is red.
                If IsNumeric(mTime.ToString) Then
                    If CInt(mTime.ToString) < 30 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.DarkGreen
                        lblSpeed.ForeColor = Color.White

                    ElseIf CInt(mTime.ToString) < 50 Then

                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.Green
                        lblSpeed.ForeColor = Color.White

                    ElseIf CInt(mTime.ToString) < 100 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.LimeGreen
                        lblSpeed.ForeColor = Color.Black

                    ElseIf CInt(mTime.ToString) < 150 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.GreenYellow
                        lblSpeed.ForeColor = Color.Black

                    ElseIf CInt(mTime.ToString) < 200 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.Yellow
                        lblSpeed.ForeColor = Color.Black

                    ElseIf CInt(mTime.ToString) < 300 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.Gold
                        lblSpeed.ForeColor = Color.Black

                    ElseIf CInt(mTime.ToString) < 400 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.Orange
                        lblSpeed.ForeColor = Color.Black

                    ElseIf CInt(mTime.ToString) < 500 Then
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.OrangeRed
                        lblSpeed.ForeColor = Color.White
                    Else
                        lblSpeed.Text = mTime & "ms"
                        lblSpeed.BackColor = Color.Red
                        lblSpeed.ForeColor = Color.White
                    End If
                Else
                    lblSpeed.Text = "1999ms"
                    lblSpeed.BackColor = Color.Red
                    lblSpeed.ForeColor = Color.White

                End If
            ElseIf mTunnel.TimeStarted > mTunnel.TimeCreated Then
                lblStatus.Text = "Linking"
                lblSpeed.BackColor = Color.Black
                pbxStatusIcon.Image = My.Resources.network_16a

            Else
                lblStatus.Text = "Waiting"
                lblSpeed.BackColor = Color.Black
                pbxStatusIcon.Image = My.Resources.network_16a
            End If
        End If
    End Sub

    Private Sub OpenComputerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenComputerToolStripMenuItem.Click
        objFrmMain.OpenWindow_Computer(Nothing, Nothing, mComputerID)
    End Sub

    Private Sub ShowTunnelStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowTunnelStatusToolStripMenuItem.Click
        Dim mStatus As String

        If mTunnel Is Nothing Then Exit Sub

        mStatus = mTunnel.TunnelStatus

        MessageBox.Show(mStatus, "Tunnel Status", MessageBoxButtons.OK)

    End Sub

    Private Sub StartBandwidthTestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartBandwidthTestToolStripMenuItem.Click
        Dim mSize As Integer

        If mTunnel Is Nothing Then Exit Sub

        ' Sizes are in KB and are multiplied by 1000 before the call. For example, 2000 becomes
        ' 2,000,000. The 10Mb item maps to 9999.
        mSize = 1000

        If MB2TestSizeToolStripMenuItem.Checked Then
            mSize = 2000
        ElseIf Mb4TestSizeToolStripMenuItem.Checked Then
            mSize = 4000
        ElseIf MbTestSizeToolStripMenuItem.Checked Then
            mSize = 6000
        ElseIf Mb10TestSizeToolStripMenuItem.Checked Then
            mSize = 9999
        End If

        If MsgBox("Perform bandwidth test by sending " & mSize & "KB of data? See the results in the tunnel information by hovering the mouse over the tunnel button.", MsgBoxStyle.YesNo, "Tunnel Test") = MsgBoxResult.Yes Then
            ' The handler is attached for each test and detached in BandwidthChanged when Position
            ' equals Size. The start item stays disabled until then.
            AddHandler mTunnel.BandwitdhProgressChanged, AddressOf BandwidthChanged
            pnlName.Visible = False
            pbBandwidth.Visible = True
            pbBandwidth.Value = 1
            StartBandwidthTestToolStripMenuItem.Enabled = False

            mTunnel.BandwidthTest(mSize * 1000)
        End If
    End Sub



    Private Sub BandwidthChanged(ByVal Position As Long, ByVal Size As Long, ByVal Bandwidth As Double)
        ' Progress may arrive on another thread, so the same arguments are posted to the UI
        ' thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New BandwidthChangedDelegate(AddressOf BandwidthChanged), New Object() {Position, Size, Bandwidth})
        Else

            Try

                Dim percentDone As Long
                Dim mToolTip As String

                'look at the percentage and make sure it's changed... 
                If Position = Size Then

                    ' On completion the name panel comes back in place of the progress bar, and
                    ' the measured bandwidth is shown beside the name.
                    RemoveHandler mTunnel.BandwitdhProgressChanged, AddressOf BandwidthChanged
                    pnlName.Visible = True
                    pbBandwidth.Visible = False

                    StartBandwidthTestToolStripMenuItem.Enabled = True

                    lblBandwidth.Visible = True
                    lblBandwidth.Text = mTunnel.Bandwidth.ToString & "MBs"

                    mToolTip = "Average bandwidth during test was " & mTunnel.Bandwidth.ToString & "MBs"

                    ToolTip1.SetToolTip(lblBandwidth, mToolTip)

                    Exit Sub
                End If

                ' Integer percent, for example 250,000 of 1,000,000 gives 25. pbBandwidth.Minimum
                ' is 1, so a result of 0 throws inside the Try and that update is dropped.
                percentDone = (Position * 100) \ Size

                pbBandwidth.Value = percentDone
                pbBandwidth.Refresh()

                mToolTip = "Progress " & Position.ToString & "/" & Size.ToString & " (" & percentDone.ToString & "%) bandwidth=" & Math.Round(Bandwidth, 2).ToString & " MB/sec"

                ToolTip1.SetToolTip(pbBandwidth, mToolTip)

            Catch ex As Exception

            End Try
        End If


    End Sub


    Public Delegate Sub BandwidthChangedDelegate(ByVal Position As Long, ByVal Size As Long, ByVal Bandwidth As Double)

    Private Sub SendPingRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendPingRequestToolStripMenuItem.Click
        Dim mPingCount As Integer

        If mTunnel Is Nothing Then Exit Sub

        mPingCount = 1

        If Ping5RequestsToolStripMenuItem.Checked Then
            mPingCount = 5
        ElseIf Ping10RequestsToolStripMenuItem.Checked Then
            mPingCount = 10
        End If

        For mR = 1 To mPingCount
            mTunnel.Ping()
        Next
    End Sub

    Private Sub CopyTunnelStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyTunnelStatusToolStripMenuItem.Click
        Dim mStatus As String

        If mTunnel Is Nothing Then Exit Sub

        mStatus = mTunnel.TunnelStatus

        Clipboard.SetText(mStatus)
    End Sub

    Private Sub CloseTunnelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseTunnelToolStripMenuItem.Click
        ' The Close label routes here too. Tag "Ending" marks the panel once the tunnel has been
        ' told to stop.
        mTunnel.Stop()
        Me.Tag = "Ending"
    End Sub

    ''' <summary>
    ''' The size items act as one radio group. The chosen size is checked, and then the test is
    ''' started at once, which still asks for confirmation.
    ''' </summary>
    Private Sub MB1TestSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MB1TestSizeToolStripMenuItem.Click, Mb10TestSizeToolStripMenuItem.Click, Mb4TestSizeToolStripMenuItem.Click, MB2TestSizeToolStripMenuItem.Click, MbTestSizeToolStripMenuItem.Click
        MB1TestSizeToolStripMenuItem.Checked = False
        MB2TestSizeToolStripMenuItem.Checked = False
        Mb4TestSizeToolStripMenuItem.Checked = False
        Mb10TestSizeToolStripMenuItem.Checked = False
        MbTestSizeToolStripMenuItem.Checked = False

        CType(sender, MenuItem).Checked = True
        StartBandwidthTestToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' The ping-count items act as one radio group. Choosing one also sends the pings straight
    ''' away.
    ''' </summary>
    Private Sub Ping1RequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ping10RequestsToolStripMenuItem.Click, Ping5RequestsToolStripMenuItem.Click, Ping1RequestToolStripMenuItem.Click
        Ping1RequestToolStripMenuItem.Checked = False
        Ping5RequestsToolStripMenuItem.Checked = False
        Ping10RequestsToolStripMenuItem.Checked = False

        CType(sender, MenuItem).Checked = True
        SendPingRequestToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Verbose and normal logging exclude each other. Unchecking the active one sets the level to
    ''' none.
    ''' </summary>
    Private Sub EnableVerboseLoggingToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles EnableVerboseLoggingToolStripMenuItem.Click
        If EnableVerboseLoggingToolStripMenuItem.Checked Then
            EnableVerboseLoggingToolStripMenuItem.Checked = False
            mTunnel.LogLevel = Tunnel_Log_Level.ltlNone
        Else
            EnableVerboseLoggingToolStripMenuItem.Checked = True
            EnableLoggingToolStripMenuItem.Checked = False
            mTunnel.LogLevel = Tunnel_Log_Level.ltlVerbose
        End If
    End Sub

    Private Sub EnableLoggingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableLoggingToolStripMenuItem.Click
        If EnableLoggingToolStripMenuItem.Checked Then
            EnableLoggingToolStripMenuItem.Checked = False
            mTunnel.LogLevel = Tunnel_Log_Level.ltlNone
        Else
            EnableVerboseLoggingToolStripMenuItem.Checked = False
            EnableLoggingToolStripMenuItem.Checked = True
            mTunnel.LogLevel = Tunnel_Log_Level.ltlInfo
        End If
    End Sub

    Private Sub MenuItem2_Click(sender As Object, e As EventArgs) Handles MenuItem2.Click
        mRealTime = Not mRealTime
        MenuItem2.Checked = mRealTime
    End Sub

    Private Sub MenuItem3_Click(sender As Object, e As EventArgs) Handles MenuItem3.Click
        mTunnel.DisabledTest = Not mTunnel.DisabledTest
        MenuItem3.Checked = mTunnel.DisabledTest
    End Sub
End Class
