Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Reports and heads-up displays: the report viewer's icon is where the viewer reads it (the
''' entry assembly, MireVia.exe) and the report list window opens; a HUD opens with its items in
''' their sections, each showing its query's rows.
''' </summary>
<Collection("Forms")>
Public Class ReportHudFormsTests
    Public Sub New()
        SignInForForms()
        RemoveRows()
    End Sub

    Private Shared Sub RemoveRows()
        Run("DELETE u FROM huduser u JOIN hudmain h ON h.HudID = u.HUDID WHERE h.Name = 'htest hud'")
        Run("DELETE FROM hudmain WHERE Name = 'htest hud'")
        Run("DELETE m FROM mobiledevices m JOIN mobiledeviceinfo i ON i.mobileid = m.MobileId WHERE i.deviceName LIKE 'htest %'")
        Run("DELETE FROM mobiledeviceinfo WHERE deviceName LIKE 'htest %'")
        Run("DELETE f FROM reportfilters f JOIN reports r ON r.ReportID = f.ReportID WHERE r.Name = 'htest report'")
        Run("DELETE FROM reports WHERE Name = 'htest report'")
        Run("DELETE l FROM locations l JOIN clients c ON c.ClientID = l.ClientID WHERE c.Name = 'htest client'")
        Run("DELETE FROM clients WHERE Name = 'htest client'")
    End Sub

    <Fact>
    Public Sub Reports_ViewerIconIsInMireViaAndTheReportListOpens()
        ' modReports.ViewReport reads "<entry assembly name>.EvvaLin.ico"; the program's entry
        ' assembly is MireVia.exe (the test host has none).
        Dim exe = GetType(frmMain).Assembly
        Using stream = exe.GetManifestResourceStream(exe.GetName().Name & ".EvvaLin.ico"), icon As New Drawing.Icon(stream)
            Assert.True(icon.Width > 0)
        End Using
        Using closer As New DialogCloser()
            modMain.objFrmMain.OpenWindow_Reports(Nothing, Nothing)
            Using frm = CType(modMain.g_OpenWindows.List("Reports\Reports"), frmViewReports)
                Assert.Equal("Reports", frm.Text)
                frm.Close()
            End Using
            Assert.Equal(0, closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub Reports_TheChosenReportOpens()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "htest" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "Reports"))
        IO.File.WriteAllText(IO.Path.Combine(folder, "Reports", "htest_report.rpt"), "")
        Dim elnoLin As Object = modMain.objConfig.Main("ElnoLin")
        modMain.objConfig.Main("ElnoLin") = folder
        Try
            Using closer As New DialogCloser()
                modMain.objFrmMain.OpenWindow_Reports(Nothing, Nothing)
                Using frm = CType(modMain.g_OpenWindows.List("Reports\Reports"), frmViewReports)
                    ' The list holds the report files' names, as the Reports folder gives them.
                    frm.lstScripts.Items.Add("htest_report.rpt").Selected = True
                    RaiseClick(frm.Button1)
                    Dim report As Form = modMain.objFrmMain.MdiChildren.FirstOrDefault(Function(f) f.Text = "htest report")
                    Assert.NotNull(report)
                    report.Close()
                    frm.Close()
                End Using
            End Using
        Finally
            modMain.objConfig.Main("ElnoLin") = elnoLin
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ReportManager_MobileListHoldsTheDevicesOfTheChosenLocationOnly()
        Dim clientId As Integer = CInt(Run("INSERT INTO clients (Name) VALUES ('htest client'); SELECT LAST_INSERT_ID()"))
        Dim clientEntry As String = "htest client" & Chr(0) & clientId
        modMain.objCache.ClientList.Add(clientEntry)
        For Each place In {"north", "south"}
            Dim locationId As Integer = CInt(Run("INSERT INTO locations (ClientID, Name) VALUES (@p0, @p1); SELECT LAST_INSERT_ID()", clientId, "htest " & place))
            Dim mobileId As Integer = CInt(Run("INSERT INTO mobiledevices (ClientId, LocationId) VALUES (@p0, @p1); SELECT LAST_INSERT_ID()", clientId, locationId))
            Run("INSERT INTO mobiledeviceinfo (mobileid, deviceName) VALUES (@p0, @p1)", mobileId, "htest phone " & place)
        Next
        Dim reportId As Integer = CInt(Run("INSERT INTO reports (Name) VALUES ('htest report'); SELECT LAST_INSERT_ID()"))
        Run("INSERT INTO reportfilters (ReportID, MainFilter, FormulaFilter, AdvancedFilter) VALUES (@p0, 'clients|locations|mobiledevices', '', '')", reportId)
        Try
            Using frm As New frmReport(reportId), closer As New DialogCloser()
                ShowWindow(frm)
                frm.cbxClientID.SelectedIndex = frm.cbxClientID.Items.IndexOf(clientEntry)
                For Each place In {"north", "south"}
                    frm.cbxLocationID.SelectedIndex = frm.cbxLocationID.Items.Cast(Of String)().ToList().FindIndex(Function(i) i.StartsWith("htest " & place))
                Next
                Assert.Equal({"Not Specified", "htest phone south"}, frm.cbxMobile.Items.Cast(Of String)().Select(Function(i) i.Split(Chr(0))(0)).ToArray())
            End Using
        Finally
            modMain.objCache.ClientList.Remove(clientEntry)
        End Try
    End Sub

    <Fact>
    Public Sub Hud_ShowsItsItemsInTheirSections()
        Dim hudId As Integer = CInt(Run("INSERT INTO hudmain (Name, WindowTitle, SectionType, Section1HW, Section2HW, Enabled) VALUES ('htest hud', 'htest hud', 1, '.5', '.5', 1); SELECT LAST_INSERT_ID()"))
        Run("INSERT INTO huduser (HUDID, Section, Position, Name, `SQL`) VALUES (@p0, 1, 2, 'two', 'SELECT 2 AS n UNION SELECT 3'), (@p0, 1, 1, 'one', 'SELECT 1 AS n'), (@p0, 2, 1, 'three', 'SELECT ''x'' AS s')", hudId)
        Using closer As New DialogCloser()
            modMain.objFrmMain.OpenWindow_HUD(Nothing, Nothing, hudId)
            Using frm = CType(modMain.g_OpenWindows.List("Heads Up Display\HUD - " & hudId), frmHUD)
                Application.DoEvents()
                Dim shown = Function(panel As Control) panel.Controls.OfType(Of ucHUDItem)().OrderBy(Function(i) i.Top).Select(Function(i) i.lblTitle.Text & "=" & i.grdItem.Rows.Count).ToArray()
                Assert.Equal({"one=1", "two=2"}, shown(frm.splitSections.Panel1))
                Assert.Equal({"three=1"}, shown(frm.splitSections.Panel2))
                frm.Close()
            End Using
        End Using
    End Sub
End Class
