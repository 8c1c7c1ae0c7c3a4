''' <summary>
''' Construction and loading of the monitor window (the pieces of frmAgents that were missing):
''' the monitor of a computer or (negative id) of a network device; AgentID 0 opens a new one.
''' </summary>
Partial Public Class frmAgents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Whether the monitor belongs to a computer or to a network device.
    ''' </summary>
    Public Enum RemoteDeviceType
        ComputerMonitor = 0
        NetDeivceMonitor = 1
    End Enum

    Public Sub New(ByVal ComputerID As Integer, Optional ByVal AgentID As Integer = 0, Optional ByVal type As RemoteDeviceType = RemoteDeviceType.ComputerMonitor)
        MyBase.New()
        InitializeComponent()
        m_ComputerID = ComputerID
        m_AgentID = AgentID
        _RemoteDeviceType = type
    End Sub

    Private Sub frmAgents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        tTip = New ToolTip
        If m_AgentID > 0 Then
            LoadData(m_AgentID)
            ' The Trending tab shows this monitor's uploaded samples.
            MainTrendChart.ObjectDB = objDB
            MainTrendChart.ComputerID = m_ComputerID
            MainTrendChart.MonitorID = m_AgentID
        Else
            Me.Text = "New Monitor"
        End If
    End Sub

End Class
