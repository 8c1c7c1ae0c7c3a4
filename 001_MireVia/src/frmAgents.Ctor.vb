''' <summary>
''' Construction and loading of the monitor window:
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
        If type = RemoteDeviceType.NetDeivceMonitor Then _NetDeviceID = Math.Abs(ComputerID)
    End Sub

    Private Sub frmAgents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objDB = objdbfrm
        tTip = New ToolTip
        FillLists()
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

    ''' <summary>
    ''' The check types in the order MonitorTarget and LoadData read them (those of a network
    ''' device by their ids), then the monitor plugins as "name_number".
    ''' </summary>
    Private Shared ReadOnly CheckTypes As String() = {"Ping", "Web Page", "TCP", "UDP", "SNMP", "Performance Counter", "File", "Service", "Disk", "Registry", "Process", "Event Log", "Program", "WMI Query", "Bandwidth", "Sensor"}

    ''' <summary>
    ''' Fills the lists LoadData selects in and the save reads (as the monitor wizard and frmDAgents
    ''' fill theirs); a new monitor starts on the client, location and computer it is made for.
    ''' </summary>
    Private Sub FillLists()
        Loading = True
        UcComparerData.InitializeControl()
        For Each pair As KeyValuePair(Of Integer, String) In EvvaLinComparer.GetDictionaryOfOptions(Nothing)
            cbxComparor.Items.Add(New SimpleDataHolder(pair.Key, pair.Value))
        Next
        SimpleComboBoxEnsureIdSelected(cbxComparor, 1)
        If _RemoteDeviceType = RemoteDeviceType.NetDeivceMonitor Then
            For Each check As Actions In {Actions.NetworkPing, Actions.NetworkTcp, Actions.NetworkUdp, Actions.NetworkWbem, Actions.NetworkSnmp}
                cbxCheckAction.Items.Add(New SimpleDataHolder(CInt(check), GetDescription(check)))
            Next
        Else
            cbxCheckAction.Items.AddRange(CheckTypes)
            For Each key As Object In objPlugin.MonitorPlugin.Keys
                cbxCheckAction.Items.Add(CType(objPlugin.MonitorPlugin(key), EvvaLin.Interfaces.IControlMonitor).MonitorName & "_" & key.ToString())
            Next
        End If
        cbxCheckAction.SelectedIndex = 0
        cbxAlertStyle.Items.AddRange([Enum].GetNames(GetType(AlertStyles)))
        cbxAlertStyle.SelectedIndex = 1
        cbxAutoFixAction.Items.Add("Do Nothing" & vbNullChar & "0")
        cbxAutoFixAction.Items.AddRange(objCache.Scriptslist.ToArray)
        cbxAutoFixAction.SelectedIndex = 0
        cbxReportCategory.Items.AddRange(objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", vbNullChar))
        ComboBoxTicketCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
        ComboBoxTicketCategory.Items.AddRange(objCache.InfoCategorylist.ToArray)
        ComboBoxTicketCategory.SelectedIndex = 0
        cbxClients.Items.AddRange(objCache.ClientList.ToArray)
        If _RemoteDeviceType = RemoteDeviceType.NetDeivceMonitor Then
            Dim devices As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT d.DeviceID, d.Name FROM networkdevices d JOIN networkdevices t ON t.LocationID=d.LocationID WHERE t.DeviceID=@id ORDER BY d.Name"}
            devices.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", _NetDeviceID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(devices)
            If ds IsNot Nothing Then
                For Each row As DataRow In ds.Tables(0).Rows
                    NetworkDeviceCombo.Items.Add(New SimpleDataHolder(CInt(row("DeviceID")), row("Name").ToString()))
                Next
            End If
            SimpleComboBoxEnsureIdSelected(NetworkDeviceCombo, _NetDeviceID)
        ElseIf m_ComputerID > 0 Then
            cbxClients.SelectedIndex = FindInCombo(cbxClients, getClientID(m_ComputerID, objDB), -1)
            cbxLocations.SelectedIndex = FindInCombo(cbxLocations, getLocationID(m_ComputerID, objDB), -1)
            cbxComputers.SelectedIndex = FindInCombo(cbxComputers, m_ComputerID, -1)
        End If
        Loading = False
    End Sub

End Class
