''' <summary>
''' Construction, loading and tab selection of the network device window.
''' </summary>
Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The tabs a caller can open the window on.
    ''' </summary>
    Public Enum NetworkDeviceTabPages
        Main = 0
        Ports = 1
        Monitors = 2
        Tickets = 3
    End Enum

    Private m_ProjectID As Integer
    Private m_StartTab As NetworkDeviceTabPages

    Public Sub New(ByVal deviceID As Integer, Optional ByVal projectID As Integer = 0, Optional ByVal tabPage As NetworkDeviceTabPages = NetworkDeviceTabPages.Main)
        MyBase.New()
        InitializeComponent()
        m_DeviceID = deviceID
        m_ProjectID = projectID
        m_StartTab = tabPage
    End Sub

    Private Sub frmNetDevice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        LoadData()
        graphInterfaceHCSampledHistoricalData.GraphType = ucInterfaceSampledDataHistoricalGraph.InterfaceHistoricalSampledDataGraphTypes.HighCapacityTable
        For Each graph As ucInterfaceSampledDataHistoricalGraph In {graphInterfaceSampledHistoricalData, graphInterfaceHCSampledHistoricalData}
            graph.DeviceName = m_DeviceName
            graph.LocationID = m_LocationID
            graph.DeviceID = m_DeviceID
        Next
        Me.Text = If(String.IsNullOrEmpty(m_DeviceName), "Network Device " & m_DeviceID, m_DeviceName)
        GoToTab(m_StartTab)
    End Sub

    ''' <summary>
    ''' Brings the given tab to the front.
    ''' </summary>
    Public Sub GoToTab(ByVal tabPage As NetworkDeviceTabPages)
        Dim page As TabPage
        Select Case tabPage
            Case NetworkDeviceTabPages.Ports : page = tpPortsMonitors
            Case NetworkDeviceTabPages.Monitors : page = TabPageMonitors
            Case NetworkDeviceTabPages.Tickets : page = TabPageTickets
            Case Else : page = tpMain
        End Select
        If page IsNot Nothing AndAlso tcNetDeviceTabs.TabPages.Contains(page) Then tcNetDeviceTabs.SelectedTab = page
    End Sub

End Class
