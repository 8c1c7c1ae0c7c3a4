' Declares the controls of a Windows Forms dialog about one networked device: last contact and
' inventory times, interface and traffic counters, alert and status fields, SNMPv3 credential
' inputs, SNMP system values, and a storage tab with a ZedGraph chart beside a list view. Each
' field is declared WithEvents, so any Handles clause naming it binds to whatever control instance
' the field holds at the moment. Assigning a new instance to a field moves those handlers from the
' old control to the new one, and setting it to Nothing detaches them.
Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' The OK and refresh buttons are the dialog's command controls; Button1 next to them is used
    ''' as it stands.
    ''' </summary>
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' The group box and the panel fields after it pair each text box with a label, following the
    ''' same panel, text box, label pattern used in the other groups.
    ''' </summary>
    Friend WithEvents gbMainLastContact As System.Windows.Forms.GroupBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents txtLastContact As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents txtLastInventory As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Groups the network settings: the sync, dynamic and SNMP check boxes, the interface picker,
    ''' the interface count and the inbound and outbound data text boxes.
    ''' </summary>
    Friend WithEvents gbMainNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents chkSync As System.Windows.Forms.CheckBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A ComboBox, so the monitored interface is picked from items loaded into it instead of being
    ''' typed freely.
    ''' </summary>
    Friend WithEvents cbxMonitorInterface As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents chkDynamic As System.Windows.Forms.CheckBox
    Friend WithEvents chkSNMP As System.Windows.Forms.CheckBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents txtInterfaces As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents txtDataIN As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents txtDataOut As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Groups the alert check box with the uptime, router address and status fields.
    ''' </summary>
    Friend WithEvents gbMainStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents chkSendAlert As System.Windows.Forms.CheckBox
    Friend WithEvents pnlIPs_txts As System.Windows.Forms.Panel
    Friend WithEvents txtUpTime As System.Windows.Forms.TextBox
    Friend WithEvents lblRouterAddress As System.Windows.Forms.Label
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' Splits the main tab into two resizable sides, and the left and right panels below are what
    ''' the groups are laid out in.
    ''' </summary>
    Friend WithEvents scMainTab As System.Windows.Forms.SplitContainer
    Friend WithEvents pMainTabLeftSide As System.Windows.Forms.Panel
    Friend WithEvents pMainTabRightSide As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Groups the SNMPv3 inputs: one username, one authentication method and password, and one
    ''' encryption method and password.
    ''' </summary>
    Friend WithEvents gbMainSnmpV3Settings As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The methods are ComboBoxes, so each one is chosen from a fixed item list; the passwords and
    ''' username are free text.
    ''' </summary>
    Friend WithEvents cbxSnmpV3EncMethod As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSnmpV3AuthMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents txtSnmpV3EncPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtSnmpV3AuthPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents txtSnmpV3Username As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These text boxes, from the system name through the services value, hold the SNMP system
    ''' information shown for the device.
    ''' </summary>
    Friend WithEvents txtSysName As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents txtSysContact As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents txtSysLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents txtSysObjectID As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents txtSysDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A label used only to space the system information block, holding no data.
    ''' </summary>
    Friend WithEvents lblSystemInfoSpacer As System.Windows.Forms.Label
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents txtSysLastContact As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents txtSysUpTime As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents txtSysServices As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Probe, location and client are text boxes in the same pattern, each placed in its own panel
    ''' with a label.
    ''' </summary>
    Friend WithEvents txtProbe As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents txtClient As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' The storage tab holds a summary chart together with a split container for the storage device
    ''' list.
    ''' </summary>
    Friend WithEvents tpStorageDetails As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A ZedGraph control, so the storage summary is drawn as a graph and not as text.
    ''' </summary>
    Friend WithEvents zgStorageSummary As ZedGraph.ZedGraphControl
    Friend WithEvents scStorageDetails As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' A ListView whose columns are ColumnHeader fields; the index column is the only header
    ''' declared here.
    ''' </summary>
    Friend WithEvents lvStorageDevices As System.Windows.Forms.ListView
    Friend WithEvents lvchStorageIndex As System.Windows.Forms.ColumnHeader

End Class
