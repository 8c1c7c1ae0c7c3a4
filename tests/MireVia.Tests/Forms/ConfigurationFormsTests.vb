Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The configuration windows: an option changed in Options is there when Options opens again,
''' VNC Save gives the viewer the chosen settings, the Dashboard's grids fill and it holds the pages
''' its openers name (the sign-on page offers the setup of a service not yet enabled), the router
''' list deletes the router chosen, and the getting-started wizard's mail step saves once the mail
''' server answered its test.
''' </summary>
<Collection("Forms")>
Public Class ConfigurationFormsTests
    Public Sub New()
        SignInForForms()
    End Sub

    <Fact>
    Public Sub Options_ChangedOptionIsKeptWhenOptionsOpensAgain()
        modMain.objConfig.Windows("HUD") = False
        Using frm As New frmOptions(modMain.objFrmMain), closer As New DialogCloser()
            ShowWindow(frm)
            RaiseClick(frm.chkHUD)
        End Using
        Using frm As New frmOptions(modMain.objFrmMain), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.True(frm.chkHUD.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Options_VncSaveGivesTheViewerTheChosenSettings()
        Dim saved As New Hashtable(modMain.objConfig.Windows)
        Try
            Using frm As New frmOptions(modMain.objFrmMain), closer As New DialogCloser()
                ShowWindow(frm)
                frm.VnC_Options1.rad8.Checked = True
                frm.VnC_Options1.chkSwapMouse.Checked = True
                RaiseClick(frm.VnC_Options1.btnSave)
            End Using
            Assert.Contains("-8bit", CStr(modMain.objConfig.Windows("VNCOptions")))
            Assert.Contains("-swapmouse", CStr(modMain.objConfig.Windows("VNCOptions")))
        Finally
            For Each k As Object In saved.Keys
                modMain.objConfig.Windows(k) = saved(k)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Dashboard_GridsFillAndTheAlertTemplatesPageOpens()
        Using closer As New DialogCloser()
            modMain.objFrmMain.OpenWindow_DashBoard(Nothing, Nothing)
            Dim config = DirectCast(modMain.g_OpenWindows.List("Dashboard"), frmMainDash)
            Try
                Assert.Equal(1, DirectCast(config.grdGeneral.DataSource, DataTable).Rows.Count)
                Assert.True(DirectCast(config.grdProperties.DataSource, DataTable).Rows.Count > 0)
                ' As IOpenWindow.AlertTemplates opens it (ControlCenter/OpenWindow.vb).
                config.SetTabs(config.tcMain.TabPages("tpMgmt"), config.TabControl2.TabPages("tpgAlertTemplates"))
                Application.DoEvents()
                Assert.Same(config.tpMgmt, config.tcMain.SelectedTab)
                Assert.Same(config.tpgAlertTemplates, config.TabControl2.SelectedTab)
                Assert.IsType(Of ucAlert_Templates)(config.TabControl2.SelectedTab.Controls(0))
            Finally
                config.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Dashboard_AuthenticationPageOffersTheSetupOfAServiceNotYetEnabled()
        Dim host As Object = Run("SELECT RedirHostName FROM config LIMIT 1")
        Run("UPDATE config SET RedirHostName='cc.example.test'")
        Try
            Using closer As New DialogCloser(), config As New frmMainDash()
                ShowWindow(config)
                config.SetTabs(Nothing, config.tpgAuthentication)
                GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(config.tpgAuthentication, {EventArgs.Empty})
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do Until config.tpgAuthentication.Controls.Count > 0 OrElse sw.ElapsedMilliseconds > 8000
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
                Assert.IsType(Of SSO.Controls.InitialConfig)(Assert.Single(config.tpgAuthentication.Controls.Cast(Of Control)()))
            End Using
        Finally
            Run("UPDATE config SET RedirHostName=@p0", host)
        End Try
    End Sub

    <Fact>
    Public Sub Dashboard_AuthenticationPageListsAFolderLinkedToAnotherServiceOnce()
        Run("DELETE FROM authuserfolders WHERE FolderId = 926201")
        Run("DELETE FROM userfolders WHERE FolderID = 926201")
        Run("INSERT INTO userfolders (FolderID, Name) VALUES (926201, 'cft SSO folder')")
        Run("INSERT INTO authuserfolders (FolderId, ServiceId) VALUES (926201, 926301), (926201, 926302)")
        Try
            Dim read = DirectCast(GetType(SSO.Helpers.DatabaseAccess).GetMethod("GetFoldersWithService", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(New SSO.Helpers.DatabaseAccess(), {926301}), Task(Of IEnumerable(Of SSO.DomainModels.UserFolder)))
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do Until read.IsCompleted OrElse sw.ElapsedMilliseconds > 8000
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.True(Assert.Single(read.Result.Where(Function(f) f.Id = 926201)).IsEnabled)
        Finally
            Run("DELETE FROM authuserfolders WHERE FolderId = 926201")
            Run("DELETE FROM userfolders WHERE FolderID = 926201")
        End Try
    End Sub

    <Fact>
    Public Sub RouterList_DeleteRemovesOnlyTheChosenRouter()
        Run("DELETE FROM routers WHERE RouterID IN (926101, 926102)")
        Run("INSERT INTO routers (RouterID, MFG, Model) VALUES (926101, 'cft Cisco', 'RV340'), (926102, 'cft Netgear', 'R7000')")
        Try
            Using frm As New frmConfig(4), boxes As New BoxAnswerer With {.Answer = DialogResult.Yes}
                ShowWindow(frm)
                frm.lstTickets.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "cft Cisco").Selected = True
                frm.MenuItem2.PerformClick()
            End Using
            Assert.Equal("cft Netgear", CStr(Run("SELECT GROUP_CONCAT(MFG) FROM routers WHERE RouterID IN (926101, 926102)")))
        Finally
            Run("DELETE FROM routers WHERE RouterID IN (926101, 926102)")
        End Try
    End Sub

    <Fact>
    Public Sub GetStarted_MailStepSavesAfterTheMailServerAnswered()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim server As New Threading.Thread(Sub()
                                              Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                                                  reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.NewLine = vbCrLf, .AutoFlush = True}
                                                  writer.WriteLine("220 mail.example.test ESMTP")
                                                  writer.WriteLine("250 " & reader.ReadLine())
                                                  writer.WriteLine("221 " & reader.ReadLine())
                                              End Using
                                          End Sub) With {.IsBackground = True}
        server.Start()
        Dim mailServer As Object = Run("SELECT MailServer FROM config LIMIT 1")
        Try
            Using frm As New frmGetStarted(), boxes As New BoxAnswerer()
                ShowWindow(frm)
                RaiseClick(frm.btnNext)
                Do Until frm.TabControl1.SelectedIndex = 7
                    Dim before As Integer = frm.TabControl1.SelectedIndex
                    RaiseClick(frm.btnSkip)
                    Assert.NotEqual(before, frm.TabControl1.SelectedIndex)
                Loop
                Assert.False(frm.btnNext.Enabled)
                frm.txtMailServer.Text = "127.0.0.1"
                frm.txtSMTPPort.Text = port.ToString()
                RaiseClick(frm.btnSMTPTest)
                Assert.True(frm.btnNext.Enabled)
                boxes.Answer = DialogResult.Yes
                RaiseClick(frm.btnNext)
                Assert.Equal(8, frm.TabControl1.SelectedIndex)
            End Using
            Assert.Equal("127.0.0.1:" & port, Run("SELECT MailServer FROM config LIMIT 1").ToString())
        Finally
            listener.Stop()
            Run("UPDATE config SET MailServer=@p0", mailServer)
        End Try
    End Sub

    ''' <summary>
    ''' Answers each message box the code under test opens with Answer (OK until set).
    ''' </summary>
    Private Class BoxAnswerer
        Implements IDisposable
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Public Answer As DialogResult = DialogResult.OK

        Public Sub New()
            AddHandler m_Timer.Tick, Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             If f.Modal AndAlso f.GetType().Name.Contains("MessageBox") Then
                                                 f.DialogResult = Answer
                                             End If
                                         Next
                                     End Sub
            m_Timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class
End Class
