' Shows and stores client display options: per-window flags kept in objConfig.Windows, the news
' feed setting, the tips prompt flag in the registry, and a button that wipes saved window
' layouts. On load the check boxes are filled from config, and each click writes its value back at
' once, so there is no separate save step. The VNC options panel is enabled only when a LabVNC row
' exists in the redirectors table. Closing the form goes through g_OpenWindows.Close.
Imports Microsoft.Win32
Imports EvvaLinCommon

Public Class frmOptions
    ''' <summary>
    ''' A new ToolTip is created on every refreshToolTips call, and it gets tips only when
    ''' ShowToolTips is set.
    ''' </summary>
    Private tTip As ToolTip

    Private Sub refreshToolTips()
        With Me
            tTip = New ToolTip
            If objConfig.Windows("ShowToolTips") Then
                tTip.RemoveAll()
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
                tTip.SetToolTip(.grpMDI, Justify("All unchecked windows will open in there own frame and not bound to the evvalin system.", 30))
                tTip.SetToolTip(.btnClear, Justify("Clear all stored window sizes, start positions and navigation tree expansions.", 30))
            End If
        End With
    End Sub

    Public Sub New(ByVal parent As Form)
        InitializeComponent()

    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadMDISettings()
        VnC_Options1.LoadSettings()

        ' The count comes back as a string and is compared with "0". A count of 2 gives "2", which
        ' enables the panel, and a count of zero disables it.
        If "0".Equals(objdbCMD.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0")) Then
            VnC_Options1.Enabled = False
        Else
            VnC_Options1.Enabled = True
        End If

        chkAskAboutTips.Checked = RegTech.GetValue("AskAboutTips", True)

        ' Only users with ViewSQLDebug can change this box, but its checked state is still loaded
        ' from config like the others.
        chkSQLDebug.Enabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewSQLDebug)

    End Sub
    Private Sub frmOptions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        g_OpenWindows.Close(sender, e)
    End Sub
    ''' <summary>
    ''' Runs on load and again on F5. Options_Click stores each box under its Tag, so a box's Tag
    ''' must match the key read here or its value will not come back.
    ''' </summary>
    Private Sub LoadMDISettings()
        chkAlerts.Checked = objConfig.Windows("Alerts")
        chkAgents.Checked = objConfig.Windows("Monitors")
        chkParts.Checked = objConfig.Windows("Parts")
        chkQuotes.Checked = objConfig.Windows("Quotes")
        chkLinks.Checked = objConfig.Windows("Links")
        chkTimesheet.Checked = objConfig.Windows("Timesheet")
        chkTickets.Checked = objConfig.Windows("Tickets")
        chkRouterList.Checked = objConfig.Windows("RouterList")
        chkDisableClients.Checked = objConfig.Windows("DisableClients")
        chkSQLDebug.Checked = objConfig.Windows("SQLDebug")
        chkAutoRefresh.Checked = objConfig.Windows("AutoRefresh")
        chkWebConnect.Checked = objConfig.Windows("WebConnect")
        chkOfflineRefresh.Checked = objConfig.Windows("OfflineRefresh")
        chkEPanelSizes.Checked = objConfig.Windows("EPanelSizes")
        chkEPanelHeaders.Checked = objConfig.Windows("EPanelHeaders")
        cbxScheduledScripts.Checked = objConfig.Windows("ScheduledScripts")
        cbxSearch.Checked = objConfig.Windows("Search")
        ' Unlike the other boxes, this one is a string property and not a Windows flag. Any value
        ' other than "1" leaves it unchecked, and it has its own click handler.
        chkEnableNewsFeed.Checked = (objConfig.Prop("LTNewsEnabled", "-9999") = "1")
        chkHUD.Checked = objConfig.Windows("HUD")
    End Sub

    ''' <summary>
    ''' One handler serves all the flag boxes. If the sender is not a CheckBox or its Tag is
    ''' Nothing, the error is swallowed and nothing is stored.
    ''' </summary>
    Private Sub Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlerts.Click, chkAgents.Click, chkParts.Click, chkQuotes.Click, chkLinks.Click, chkTimesheet.Click, chkTickets.Click, chkRouterList.Click, chkAutoRefresh.Click, chkDisableClients.Click, chkOfflineRefresh.Click, chkSQLDebug.Click, cbxScheduledScripts.Click, chkEPanelHeaders.Click, chkEPanelSizes.Click, chkWebConnect.Click, cbxSearch.Click, chkHUD.Click
        Try
            Dim chkTmp As CheckBox = CType(sender, CheckBox)
            objConfig.Windows(chkTmp.Tag.ToString) = chkTmp.Checked
        Catch
        End Try
    End Sub

    Private Sub btnClear_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If MessageBox.Show("Clear window positions and dataview settings?", "Control Center", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
            Try
                ' Each key is opened only to test that it exists, then closed before its tree is
                ' deleted. A failure on any key jumps to the Catch, so the later keys are left in
                ' place.
                Dim subKey As RegistryKey = RegTech.OpenSubKey("WindowSettings")
                If subKey IsNot Nothing Then
                    subKey.Close()
                    RegTech.DeleteSubKeyTree("WindowSettings")
                End If
                subKey = RegTech.OpenSubKey("Navigation")
                If subKey IsNot Nothing Then
                    subKey.Close()
                    RegTech.DeleteSubKeyTree("Navigation")
                End If

                ' These two list paths are removed straight from HKEY_CURRENT_USER, not through
                ' RegTech.
                subKey = Registry.CurrentUser.OpenSubKey("Software\Evvalin\Client\Lists\")
                If subKey IsNot Nothing Then
                    subKey.Close()
                    Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\Lists\")
                End If
                subKey = Registry.CurrentUser.OpenSubKey("Software\Evvalin\Client\List\")
                If subKey IsNot Nothing Then
                    subKey.Close()
                    Registry.CurrentUser.DeleteSubKeyTree("Software\Evvalin\Client\List\")
                End If

            Catch ex As Exception
                LogEvent(String.Format("Error clearing window and dataview settings: {0}", ex.Message))
            End Try
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmOptions_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            With tabMain
                ' F6 and F8 both close the form. Errors in any key action are swallowed.
                Select Case e.KeyCode
                    Case Keys.F1
                        OpenHelp(Me.Name)
                    Case Keys.F5
                        LoadMDISettings()
                    Case Keys.F8
                        Me.Close()
                    Case Keys.F6
                        Me.Close()
                    Case Keys.F12
                        Search(Me)
                    Case Keys.F9
                        ' F9 and F10 step through tabs with wraparound. With three tabs, F9 on
                        ' index 0 goes to 2, and F10 on index 2 goes to 0.
                        If (.SelectedIndex = 0) Then
                            .SelectedIndex = .TabCount - 1
                        Else
                            .SelectedIndex -= 1
                        End If
                    Case Keys.F10
                        If (.SelectedIndex = .TabCount - 1) Then
                            .SelectedIndex = 0
                        Else
                            .SelectedIndex += 1
                        End If
                End Select
            End With
        Catch
        End Try
    End Sub

    Private Sub chkAskAboutTips_Click(sender As Object, e As EventArgs) Handles chkAskAboutTips.Click
        Dim chkAboutTips As CheckBox = CType(sender, CheckBox)
        ' Click fires after the toggle, so the value saved is the new state.
        RegTech.SetValue("AskAboutTips", chkAboutTips.Checked)
    End Sub

    ''' <summary>
    ''' This handler runs on Click, not CheckedChanged, so it does not fire when LoadMDISettings sets
    ''' the box on load or F5.
    ''' </summary>
    Private Sub chkEnableNewsFeed_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableNewsFeed.Click
        ' The setting is saved before the window and button change. The Contains checks keep the
        ' button from being added twice or removed when it is absent, and a news window is opened
        ' only if none is live.
        objConfig.SaveProp("LTNewsEnabled", If(chkEnableNewsFeed.Checked, "1", "0"), objdbfrm)
        If chkEnableNewsFeed.Checked Then
            If objFrmLTNewsFeed Is Nothing OrElse objFrmLTNewsFeed.IsDisposed Then objFrmMain.OpenWindow_LTNewsFeed()
            If Not objFrmMain.tsMain.Items.Contains(objFrmMain.btnLTNews) Then
                objFrmMain.tsMain.Items.Add(objFrmMain.btnLTNews)
                objFrmMain.btnLTNews.Visible = True
            End If
        Else
            If (objFrmLTNewsFeed IsNot Nothing) AndAlso (Not objFrmLTNewsFeed.IsDisposed) Then objFrmLTNewsFeed.Close()
            If objFrmMain.tsMain.Items.Contains(objFrmMain.btnLTNews) Then
                objFrmMain.tsMain.Items.Remove(objFrmMain.btnLTNews)
            End If
        End If
        ' Focus returns to this form after the news window may have been opened or closed.
        Me.Focus()
    End Sub

End Class
