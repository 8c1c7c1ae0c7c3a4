''' <summary>
''' One client's bar in the client summary (ucClientSummary, frmClientSummmary): a strength meter
''' with the client's name and alert value, and below it the list of the client's summary rows
''' (lstClientData) and the rows of the chosen one (lstItemData).
''' SummaryState 0 shows the bar only, 1 adds lstClientData, 2 adds lstItemData too.
''' </summary>
Partial Public Class LT_ClientSummary

    Private m_SummaryState As Integer = 0
    Private m_ClientID As Integer
    Private m_ClientName As String = ""
    Private m_ClientAlertValue As Integer

    ''' <summary>Raised with this control whenever SummaryState is set.</summary>
    Public Event SummaryStateChanged(ByVal sender As Object)
    ''' <summary>Raised with this control when the bar is double-clicked.</summary>
    Public Event AlertBarDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>Raised with this control when a row of lstClientData is double-clicked.</summary>
    Public Event ClientDataDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The groups ucClientSummary fills by name (DS2LVGroup). The group Tag is the kind of row
        ' its double-click opens (Agents, Alerts, Tickets, Computers).
        AddGroup("DFails", "Failed Internal Monitors", "Agents")
        AddGroup("AgentFails", "Failed Remote Monitors", "Agents")
        AddGroup("Alerts", "Severe Alerts", "Alerts")
        AddGroup("NewTickets", "New Tickets", "Tickets")
        AddGroup("OpenTickets", "Open Tickets", "Tickets")
        AddGroup("StalledTickets", "Stalled Tickets", "Tickets")
        AddGroup("OfflineServers", "Offline Servers", "Computers")
        AddGroup("OfflineWorkstations", "Offline Workstations", "Computers")
        AddGroup("AvgFrag", "Average File Frag", "Computers")

        ShowState()
    End Sub

    Private Sub AddGroup(ByVal key As String, ByVal header As String, ByVal kind As String)
        Dim grp As New ListViewGroup(key, header)
        grp.Tag = kind
        lstClientData.Groups.Add(grp)
    End Sub

    ''' <summary>
    ''' Shows the parts that belong to the current state and sizes the control to them.
    ''' </summary>
    Private Sub ShowState()
        Select Case m_SummaryState
            Case Is <= 0
                pnlClientData.Visible = False
                lstItemData.Visible = False
                btnExpand.Text = "+"
                Me.Height = pnlHeader.Height
            Case 1
                lstItemData.Visible = False
                pnlClientData.Visible = True
                btnExpand.Text = "-"
                Me.Height = pnlHeader.Height + lstClientData.Height
            Case Else
                lstItemData.Visible = True
                pnlClientData.Visible = True
                btnExpand.Text = "-"
                Me.Height = pnlHeader.Height + lstClientData.Height + 150
        End Select
    End Sub

    Private Sub btnExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        If m_SummaryState <= 0 Then
            Me.SummaryState = 1
        Else
            Me.SummaryState = 0
        End If
    End Sub

    Private Sub meterClient_AlertBarDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles meterClient.AlertBarDoubleClick
        RaiseEvent AlertBarDoubleClick(Me, e)
    End Sub

    Private Sub lstClientData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClientData.DoubleClick
        RaiseEvent ClientDataDoubleClick(Me, e)
    End Sub

    ''' <summary>0 collapsed, 1 expanded, 2 expanded with the rows of the chosen summary line.</summary>
    Public Property SummaryState() As Integer
        Get
            Return m_SummaryState
        End Get
        Set(ByVal value As Integer)
            m_SummaryState = value
            ShowState()
            RaiseEvent SummaryStateChanged(Me)
        End Set
    End Property

    Public Property Mode() As LT_StrengthMeter.MeterStyle
        Get
            Return meterClient.Mode
        End Get
        Set(ByVal value As LT_StrengthMeter.MeterStyle)
            meterClient.Mode = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return m_ClientID
        End Get
        Set(ByVal value As Integer)
            m_ClientID = value
        End Set
    End Property

    Public Property ClientName() As String
        Get
            Return m_ClientName
        End Get
        Set(ByVal value As String)
            m_ClientName = value
            meterClient.Caption = value
            ' The meter only repaints on a value or mode change.
            meterClient.Value = m_ClientAlertValue
        End Set
    End Property

    ''' <summary>100 - the client's Score: the higher, the worse.</summary>
    Public Property ClientAlertValue() As Integer
        Get
            Return m_ClientAlertValue
        End Get
        Set(ByVal value As Integer)
            m_ClientAlertValue = value
            meterClient.Value = value
        End Set
    End Property

    ''' <summary>The list of the client's summary lines (lstClientData).</summary>
    Public ReadOnly Property ClientData() As ListView
        Get
            Return lstClientData
        End Get
    End Property

End Class
