Imports MireVia
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The computer window's list items without a command id, clicked on the rows chosen: Uninstall of a
''' distributed app, the sensor and monitor items, Print Software and Edit Task; and a monitor not
''' yet checked, listed with its status.
''' </summary>
<Collection("Forms")>
Public Class ComputerWindowMenuTests
    Implements IDisposable

    Private Const Pc As Integer = 991101

    Public Sub New()
        SignInForForms()
        CleanUp()
        Run("INSERT INTO locations (LocationID, Name, ClientID) VALUES (991701, 'wtest hq', 0)")
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, LastContact, OS, DistributedApps) VALUES (@p0, 'wtest pc', 0, 991701, NOW(), 'Microsoft Windows 10', '991501,')", Pc)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    Private Shared Sub CleanUp()
        For Each table In {"commands", "computers", "inv_probefansensor", "agents", "scheduledtasks", "software"}
            Run("DELETE FROM " & table & " WHERE ComputerID=@p0", Pc)
        Next
        Run("DELETE FROM availableapps WHERE AppID=991501")
        Run("DELETE FROM locations WHERE LocationID=991701")
        Run("DELETE FROM cim_sensortype WHERE Name='wtest humidity'")
        Run("DELETE FROM internalcommands")
    End Sub

    Private Shared Function Queued() As String
        Return Convert.ToString(Run("SELECT IFNULL(GROUP_CONCAT(CONCAT(Command, ':', Parameters) ORDER BY CmdID SEPARATOR ','), '') FROM commands WHERE ComputerID=@p0", Pc))
    End Function

    ''' <summary>Opens the window on the list's tab, chooses its first row and clicks the item of its menu.</summary>
    Private Shared Sub ClickOnFirstRow(frm As frmOutput, list As ListView, menu As ContextMenu, text As String, Optional fill As Action = Nothing)
        Dim c As Control = list
        While c IsNot Nothing
            If TypeOf c Is TabPage AndAlso TypeOf c.Parent Is TabControl Then DirectCast(c.Parent, TabControl).SelectedTab = DirectCast(c, TabPage)
            c = c.Parent
        End While
        frm.tabclick()
        If fill IsNot Nothing Then fill()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until list.Items.Count > 0 OrElse sw.ElapsedMilliseconds > 8000
            Application.DoEvents()
        Loop
        list.Items(0).Selected = True
        For Each f In {"src_control", "sourceControl"}
            Dim fi = GetType(ContextMenu).GetField(f, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi IsNot Nothing Then fi.SetValue(menu, list)
        Next
        menu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = text).PerformClick()
    End Sub

    ''' <summary>Answers the dialogs the items raise: a message box Yes, frmTask OK with a command, any other Cancel (its caption kept).</summary>
    Private Class Answers
        Implements IDisposable
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Public Captions As New List(Of String)

        Public Sub New()
            AddHandler m_Timer.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList()
                                             Captions.Add(f.Text)
                                             If TypeOf f Is frmTask Then DirectCast(f, frmTask).txtCommand.Text = "c:\wtest.exe"
                                             f.DialogResult = If(TypeOf f Is frmTask, DialogResult.OK, If(f.GetType().Name.Contains("MessageBox"), DialogResult.Yes, DialogResult.Cancel))
                                             If Not TypeOf f Is frmTask Then f.Close()
                                         Next
                                     End Sub
            m_Timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub DistributedAppUninstall_QueuesTheAppsUninstallCommand()
        Run("INSERT INTO availableapps (AppID, Name, Filename, Uninstall) VALUES (991501, 'wtest app', 'app.exe', @p0)", "C:\wtest\unins000.exe")
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\wtest pc"}, answers As New Answers()
            ShowWindow(frm)
            ClickOnFirstRow(frm, frm.lstAvailableApps, frm.lstAvailableApps.ContextMenu, "Uninstall")
        End Using
        Assert.Equal("2:c:\wtest\unins000.exe /silent!!!/silent", Queued())
    End Sub

    <Fact>
    Public Sub SensorAndMonitorItems_CreateTheSensorMonitor_DeleteTheMonitor_AndOpenANewOne()
        Run("INSERT INTO cim_sensortype (DeviceType, Indicator, Name) VALUES (6, '%', 'wtest humidity')")
        Run("INSERT INTO inv_probefansensor (ComputerId, DeviceType, `MaxValue`, Sensor, SensorID) VALUES (@p0, 6, 80, 'wtest room', 5)", Pc)
        Dim agentId As Integer = CInt(Run("INSERT INTO agents (Name, ComputerID, CheckAction, `Where`, `What`) VALUES ('wtest rdp', @p0, 2, '10.0.0.6', '3389'); SELECT LAST_INSERT_ID();", Pc))
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\wtest pc"}, answers As New Answers()
            ShowWindow(frm)
            ClickOnFirstRow(frm, frm.lstSound, frm.lstSound.ContextMenu, "Create Sensor Monitor")
            ClickOnFirstRow(frm, frm.lstSAgentDisplay, frm.lstSAgentDisplay.ContextMenu, "Delete Monitor", AddressOf frm.FillMonitors)
            Assert.Equal(0, frm.lstSAgentDisplay.Items.Count)
            frm.lstSAgentDisplay.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Add New Monitor").PerformClick()
            Dim added As frmAgents = Application.OpenForms.OfType(Of frmAgents)().Last()
            added.Close()
        End Using
        Assert.Equal("16:{""ComputerId"":991101,""DeviceType"":6,""DeviceTypeName"":""Humidity"",""MaxValue"":80.0000,""MonitorId"":0,""MonitorName"":null,""SensorId"":5,""SensorName"":""wtest room""}," &
                     "49:{""MonitorId"":" & agentId & ",""MonitorName"":null}",
                     Convert.ToString(Run("SELECT GROUP_CONCAT(CONCAT(InternalCommandID, ':', Data) ORDER BY ID SEPARATOR ',') FROM internalcommands")))
    End Sub

    <Fact>
    Public Sub MonitorNotYetChecked_IsListedWithItsStatus()
        Run("INSERT INTO agents (Name, ComputerID, CheckAction, `Where`, `What`, `interval`) VALUES ('wtest rdp', @p0, 2, '10.0.0.6', '3389', 300)", Pc)
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\wtest pc"}, answers As New Answers()
            ShowWindow(frm)
            frm.FillMonitors()
            Assert.Equal("Success", frm.lstSAgentDisplay.Items(0).SubItems(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintSoftware_PrintsTheList()
        Run("INSERT INTO software (computerid, name, Version) VALUES (@p0, 'wtest zip', '19')", Pc)
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\wtest pc"}, answers As New Answers()
            ShowWindow(frm)
            ClickOnFirstRow(frm, frm.lstSoftware.MainList, frm.lstSoftware.ContextMenu, "Print Software", AddressOf frm.fillSoftware)
            Assert.Contains("Print", answers.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub EditTask_DeletesTheTaskAndAddsTheEditedOne()
        Run("INSERT INTO scheduledtasks (ComputerID, JobID, StartTime) VALUES (@p0, 7, NOW())", Pc)
        Using frm As New frmOutput(Pc) With {.Tag = "Computers\wtest pc"}, answers As New Answers()
            ShowWindow(frm)
            ClickOnFirstRow(frm, frm.lstTasks, frm.lstTasks.ContextMenu, "Edit Task")
        End Using
        Assert.StartsWith("2:schtasks.exe!!!/delete /tn ""7"" /f,89:c:\wtest.exe|********", Queued())
    End Sub
End Class
