Imports MireVia
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The computer window checks its default redirector, a location's Passwords tab lists
''' its passwords, and a gauge's double-click opens its data view.
''' </summary>
<Collection("Forms")>
Public Class ComputerPasswordsSensorTests
    Implements IDisposable

    Private ReadOnly m_ClientId As Integer
    Private ReadOnly m_LocationId As Integer

    Public Sub New()
        SignInForForms()
        m_ClientId = CInt(Run("INSERT INTO clients (Name) VALUES ('pwsensor test client'); SELECT LAST_INSERT_ID();"))
        m_LocationId = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, 'pwsensor test hq'); SELECT LAST_INSERT_ID();", m_ClientId))
        ' the client and the location in the session's cache, as the sign-in loads them
        modMain.objCache.Clients(m_ClientId) = "pwsensor test client"
        modMain.objCache.Locations(m_LocationId) = "pwsensor test hq"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each table In {"passwords", "computers", "locations", "clients"}
            Run("DELETE FROM " & table & " WHERE ClientID=@p0", m_ClientId)
        Next
        Run("DELETE FROM redirectors WHERE Name LIKE 'redirect test%'")
        Run("DELETE FROM dataviews WHERE Name='pwsensor test view'")
        modMain.objCache.Clients.Remove(m_ClientId)
        modMain.objCache.Locations.Remove(m_LocationId)
        modMain.objPlugin = Nothing
    End Sub

    <Fact>
    Public Sub ComputerWindow_ChecksTheDefaultRedirector()
        Run("INSERT INTO redirectors (Name, Computer, Device) VALUES ('redirect test rdp', 1, 0), ('redirect test vnc', 1, 0)")
        ' DefaultRedirector: the second redirector (SetDefaultRemote reads the menu's first two
        ' entries as the global one and Clear Failed)
        Dim vnc As Integer = CInt(Run("SELECT RedirectorID FROM redirectors WHERE Name='redirect test vnc'"))
        Const pc As Integer = 934200
        Run("INSERT INTO computers (ComputerID, Name, ClientID, LocationID, LastContact, OS, DefaultRedirector) VALUES (@p0, 'redirect test pc', @p1, @p2, NOW(), 'Microsoft Windows 10', @p3)", pc, m_ClientId, m_LocationId, vnc)
        modRedirectorMenus.InitRedirectors()
        Using frm As New frmOutput(pc) With {.Tag = "Computers\redirect test pc"}, closer As New DialogCloser()
            ShowWindow(frm)
            WaitFor(Function() frm.btnRedirectors.ContextMenu IsNot Nothing)
            Dim entries = frm.btnRedirectors.ContextMenu.MenuItems(0).MenuItems.Cast(Of MenuItem)().ToList()
            Assert.Equal({0, -1}, entries.Take(2).Select(Function(m) CInt(m.Tag)))
            Assert.Equal({"redirect test vnc"}, entries.Where(Function(m) m.Checked).Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub LocationPasswordsTab_ListsTheLocationsPasswords()
        For Each title In {"pwsensor test wifi", "pwsensor test printer"}
            Run("INSERT INTO passwords (ClientID, LocationID, Title, Username, Password) VALUES (@p0, @p1, @p2, 'admin', AES_ENCRYPT('secret', SHA(@p3)))", m_ClientId, m_LocationId, title, " " & (m_ClientId + 1))
        Next
        modMain.objPlugin = LoaderWithoutAddOns()
        Using frm As New frmLocation(modMain.objFrmMain, m_ClientId, m_LocationId) With {.Tag = "Locations\Location - " & m_LocationId}, closer As New DialogCloser()
            ShowWindow(frm)
            frm.TabControlLocationSettings.SelectedTab = frm.tpgPasswords
            WaitFor(Function() frm.objPasswords.lstPasswords.Items.Count >= 2)
            Assert.Equal({"pwsensor test printer", "pwsensor test wifi"}, frm.objPasswords.lstPasswords.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub GaugeDoubleClick_OpensItsDataView()
        Dim viewId As Integer = CInt(Run("INSERT INTO dataviews (Name, FieldList, ColumnList, SQLBody, IDColumn) VALUES ('pwsensor test view', 'computers.Name as `Name`', 'Name', 'from computers', 'computers.ComputerID'); SELECT LAST_INSERT_ID();"))
        modMain.objCache.ReloadCache(modMain.objdbfrm)
        Dim main = modMain.objFrmMain
        Dim buttons = main.navMain.navButtons
        ' the Sensors button of the navigation pane, then the sensor panel's Add Sensor with the view chosen
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(buttons.tsMain, {New ToolStripItemClickedEventArgs(buttons.btnSensors)})
        Dim panel = main.navMain.Panel_Sensors.Controls.OfType(Of ucSensorPanel)().Single()
        Using answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        For Each d In Application.OpenForms.OfType(Of frmSensorProp)().ToList()
                                            d.cbxDataview.SelectedIndex = d.cbxDataview.Items.Cast(Of String)().ToList().FindIndex(Function(i) i.EndsWith(vbNullChar & viewId))
                                            d.Button1.PerformClick()
                                        Next
                                    End Sub
            answer.Start()
            panel.SensorMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Add Sensor").PerformClick()
        End Using
        Dim gauge = DirectCast(panel.Sensors(panel.Sensors.Count - 1), LTGauge)
        Try
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(gauge, {EventArgs.Empty})
            Dim view = TryCast(modMain.g_OpenWindows.List("Dataview Main"), frmDataView)
            Assert.NotNull(view)
            view.Close()
        Finally
            modMain.g_OpenWindows.List.Remove("Dataview Main")
            panel.StopSensors()
            main.navMain.Panel_Sensors.Controls.Clear()
        End Try
    End Sub
End Class
