' Drives the main window's startup and shutdown, plus a few helpers that build device menus, open
' HUD windows and show the user's status. Load runs only after login state, config and permissions
' exist: it brands the window, builds the tree and menus, applies permission gates, runs startup
' checks and then starts the timers. FormClosing asks up to two questions, about closing and about
' unsaved windows, before it runs the logout report. Permissions are read through g_Permissions,
' and settings through objConfig and the registry.
Imports EvvaLinCommon
Imports IxbeDor
Imports EvvaLin.Interfaces
Imports EvvaLin
Imports MireVia.Localization
Imports EvvaLin.Data
Imports EvvaLin.Constants
Imports EvvaLin.Extensions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form and controls"

    Private Sub frmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close prompt is skipped when Windows is shutting down or Application.Exit was
        ' called, so neither case is held up by a dialog.
        If (My.MySettings.Default.PromptOnClose And (e.CloseReason <> CloseReason.WindowsShutDown) And (e.CloseReason <> CloseReason.ApplicationExitCall)) Then
            Dim foundTopForm As Boolean = False
            ' The first TopMost form found owns the message box, so the box is not hidden behind a
            ' window that stays on top.
            For Each frmFoundForm As Form In Application.OpenForms
                If (frmFoundForm.TopMost) Then
                    If (MessageBox.Show(frmFoundForm, "Do you really want to close the Control Center?", "Close Control Center", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
                        ' Cancelling resets ccClosing and stops the close before the unsaved-data
                        ' check and the logout report run.
                        ccClosing = False
                        e.Cancel = True
                        Exit Sub
                    Else
                        foundTopForm = True
                        Exit For
                    End If
                End If
            Next

            If (Not foundTopForm) Then
                ' With no TopMost form the box has no owner and defaults to No, so pressing Enter
                ' keeps the window open.
                If (MessageBox.Show("Do you really want to close the Control Center?", "Close Control Center", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                    ccClosing = False
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' This check runs even when PromptOnClose is off.
        Dim unsavedNames As Generic.List(Of String) = g_OpenWindows.GetListOfUnsavedWindows()
        If (unsavedNames.Count > 0) Then
            Dim msg As String
            If (unsavedNames.Count = 1) Then
                msg = String.Format("'{0}' still has unsaved data.", unsavedNames(0))
            Else
                ' The count goes into {1} and the first name into {0}. With three unsaved windows,
                ' the first named Alerts, this reads "3 windows, including 'Alerts', still have
                ' unsaved data."
                msg = String.Format("{1} windows, including '{0}', still have unsaved data.", unsavedNames(0), unsavedNames.Count)
            End If
            msg &= " Continuing may result in lost data. Continue?"
            If MsgBox(msg, vbYesNo, CStr(objConfig.Branding(2))) = vbNo Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If (g_Permissions.User.LogoutReport) Then
            ' Builds a report selection formula for this user, e.g. "{users.userid}=42". It runs
            ' only after every cancel path has been passed.
            Dim criteria As String = "{users.userid}=" & CStr(g_Permissions.User.UserID)
            RunReport("\Reports\logout.rpt", criteria, objConfig.Username, Me, "", False, False)
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DevExpress.UserSkins.BonusSkins.Register()

        ' objDB must be assigned first, because the tree, hyperlink and status steps below query
        ' through it.
        objDB = objdbMain
        objFrmLoading.SetStatus("Loading Tooltips")
        refreshToolTips()
        KeyPreview = True
        If g_bLoggedIn Then
            Me.Cursor = Cursors.AppStarting

            'Brand System
            objFrmLoading.SetStatus("Branding System")
            'Attempt to set branded icon and name
            Try
                ' A branded title replaces the designer title only when it is longer than one
                ' character.
                If CStr(objConfig.Branding(2)).Length > 1 Then
                    Me.Text = CStr(objConfig.Branding(2))
                End If
                If objConfig.Branding.ContainsKey(4) Then
                    Me.Icon = DirectCast(objConfig.Branding(4), Icon)
                    ' The navigation image list's first slot gets a 16x16 thumbnail of the branded
                    ' icon, so it matches the window icon.
                    Me.imgListNav.Images(0) = Me.Icon.ToBitmap().GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
                End If
            Catch
            End Try

            objFrmLoading.SetStatus("Opening Console")
            OpenWindow_Console()
            ' The size is set before getObjectBounds, so whatever that call applies takes
            ' precedence over 900x700.
            Me.Size = New Drawing.Size(900, 700)
            Settings.getObjectBounds(Me)
            objFrmLoading.SetStatus("Loading Timers")
            bShowIDs = CBool(modMain.RegTech.GetValue("ShowIDs", False))

            If (bShowIDs) Then ToolsMenu_ShowIDs.Checked = True
            ' Timers are bound to TimersMenu, so the menu must exist before this point.
            g_Timers = New clsTimers(Me.TimersMenu)

            Try
                If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.HyperLinksAccess)) Then
                    objFrmLoading.SetStatus("Scanning Hyperlinks")
                    LinkStartup(objDB)
                End If
            Catch exAdd As Exception
            End Try
            ' The per-user key embeds the user ID, e.g. "LTUser_42_LimitToPrimaryClients"; a
            ' missing key reads as "False".
            If CBool(objConfig.Prop("LTUser_" & CStr(g_Permissions.User.UserID) & "_LimitToPrimaryClients", "False")) Then
                OnlyPrimaryClients = True
            End If

            objFrmLoading.SetStatus("Init Tree")
            FillStaticNodes()


            objFrmLoading.SetStatus("Building Menus")
            buildMenus()
            ' The tree is put into the View All panel before refreshNodes fills it.
            navMain.Panel_ViewAll.Controls.Add(Me.treeMain)
            objFrmLoading.SetStatus("Loading Tree")
            refreshNodes(True, False)
            Me.lblNavTitle.Text = "Current User [ " & objConfig.Username & " ]"
            ' Selecting Nodes(0) needs the static nodes and refresh to have produced at least one
            ' root node.
            Me.treeMain.SelectedNode = Me.treeMain.Nodes(0)
            Settings.getObjectBounds(pnlNav)
            pnlNav.Visible = CBool(objConfig.Windows("Navigation_Visible"))
            If CBool(modMain.RegTech.GetValue("AskAboutTips", True)) Then
                objFrmLoading.SetStatus("Loading Tips")
                OpenTips()
            End If

            If (g_Permissions.User.LoginReport) Then
                Dim criteria As String = "{users.userid}=" & CStr(g_Permissions.User.UserID)
                RunReport("\Reports\login.rpt", criteria, objConfig.Username, Nothing, "", False, False)
            End If
            'Launch News Feed Window
            Try
                'Check if user has enabled the 'LT News' plugin enabled in the global control center options Advanced tab
                If objConfig.Prop("LTNewsEnabled", "-9999") = "-9999" Then
                    ' "-9999" marks an unset property, so the news plugin is switched on by
                    ' default the first time.
                    objConfig.SaveProp("LTNewsEnabled", "1", objdbMain)
                End If
                If objConfig.Prop("LTNewsEnabled", "-9999") = "1" Then
                    'First check and see if the user has permission for this plugin
                    If objConfig.Prop("LTNewsPermission", "0") = "0" OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewLTNews) Then
                        Me.btnLTNews.Visible = True
                        ' The button is shown only when LTNewsPermission is "0", meaning no
                        ' restriction, or when the user holds ViewLTNews.
                        RefreshLTNewsFeedButtonUnviewedCount()

                        'Setup the defaults in the config table if this is the first time this person has run this
                        If (objConfig.Prop("LTNewsShowOnStartup", "-9999") = "-9999") Then objConfig.SaveProp("LTNewsShowOnStartup", "1", objdbMain)
                        ' Each unset news setting is written once with its default, so later reads
                        ' find stored values rather than the sentinel.
                        If (objConfig.Prop("LTNewsTimeframe", "-9999") = "-9999") Then objConfig.SaveProp("LTNewsTimeframe", "1", objdbMain)
                        If (objConfig.Prop("LTNewsUpdateList", "-9999") = "-9999") Then objConfig.SaveProp("LTNewsUpdateList", "3", objdbMain)
                        If (objConfig.Prop("LTNewsUpdateServer", "-9999") = "-9999") Then objConfig.SaveProp("LTNewsUpdateServer", "1", objdbMain)
                        If (objConfig.Prop("LTNewsRetention", "-9999") = "-9999") Then objConfig.SaveProp("LTNewsRetention", "3", objdbMain)

                        'Show the news feed
                        If (objConfig.Prop("LTNewsShowOnStartup", "1") = "1") Then OpenWindow_LTNewsFeed()
                    End If
                End If
            Catch exAdd As Exception
                LogEvent("Error at 'frmMain.vb -> Load - News Feed Starting'.  Message: " & exAdd.Message)
            End Try
        Else
            Me.Close()
        End If

        ' The loading form is disposed here, so no SetStatus calls may follow.
        objFrmLoading.Dispose()
        objFrmLoading = Nothing

        'Begin switching on UI Access
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DBImport) Then
            ImportMenu_SQLFile.Enabled = False
        End If
        Dim keyValid As Boolean = True
        Try
            ' The 64-bit registry view is opened explicitly, so the same key is read whether the
            ' process runs as 32 or 64 bit. Any exception in this block marks the key invalid.
            Using regKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64).OpenSubKey("SOFTWARE\EvvaLin\Agent\")
                If regKey Is Nothing OrElse regKey.GetValue("CDKey", Nothing).ToString() Is Nothing Then
                    keyValid = False
                End If
                regKey.Close()
            End Using
        Catch ex As Exception
            keyValid = False
        End Try

        ' Marketplace is removed when permission is missing, when no CDKey was found, or when the
        ' server name starts with "http".
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.MarketplaceAccess) OrElse Not keyValid OrElse objConfig.ServerName.StartsWith("http") Then
            ToolsMenu.MenuItems.Remove(ToolsMenu_Marketplace)
        End If
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManagedServiceCatalog) Then
            ToolsMenu.MenuItems.Remove(ToolsMenu_ManagedServiceCatalog)
        End If

        ' FormMainTechStatus 
        UpdateFormMainTechStatus()

        Me.Show()
        If objConfig.Branding.ContainsKey(3) Then
            If CStr(objConfig.Branding(3)).Length > 1 Then
                MsgBox(CStr(objConfig.Branding(3)))
            End If
        End If

        'Version Check
        If Not CBool(objConfig.Branding(8)) Then
            Try
                Dim request As System.Net.WebRequest
                Dim response As System.Net.WebResponse = Nothing

                Try
                    request = System.Net.WebRequest.Create("http://license.vendor.example/license/version.aspx")
                    request.Timeout = 10000
                    response = request.GetResponse()
                    ' The header and ClientVersion are compared as versions; ClientVersion's
                    ' digits are read as StartMe reads them, e.g. "110245" is 110.245.
                    If New Version(response.Headers("WKSVersion3").ToString) > New Version(objConfig.Main("ClientVersion").ToString.Insert(3, ".")) Then
                        MsgBox("An Update is available for your system, please download it at support.vendor.example", vbExclamation)
                    End If
                    response.Close()
                    request = Nothing
                    response = Nothing
                Catch
                Finally
                    ' Closing the response in Finally releases the connection when parsing or
                    ' comparison throws after GetResponse succeeded.
                    If response IsNot Nothing Then response.Close()
                End Try
            Catch exAdd As Exception
            End Try
        End If
        ' Produces a title like "Brand - server1 - ( Encrypted Compression ) - User : jdoe". Flags
        ' appear in the order Encrypted, Slow Link, Compression, and the brackets are omitted when
        ' none are set.
        Me.Text = Me.Text & " - " & objConfig.ServerName & _
            IIf(objConfig.Encrypt Or objConfig.Compression Or objConfig.SlowLink, " - (" & _
            IIf(objConfig.Encrypt, " Encrypted", "").ToString & _
            IIf(objConfig.SlowLink, " Slow Link", "").ToString & _
            IIf(objConfig.Compression, " Compression", "").ToString & _
            " )", "").ToString
        Me.Text &= " - User : " & objConfig.Username
        tmMail.Enabled = True
        ' Calling the handler directly gives one refresh now, rather than waiting a full interval
        ' after the timer is enabled.
        tmRefresh_Elapsed(tmRefresh, Nothing)
        tmRefresh.Enabled = True

        ' The computer count is captured before setStatus, which is expected to display it.
        m_ComputerCount = g_Permissions.ComputerIDList.Count
        setStatus()

        'Open default web page
        Try
            If CBool(objConfig.Prop("OpenStartupWebPage", "True")) AndAlso CBool(objConfig.Prop("LTUser_" & CStr(g_Permissions.User.UserID) & "_OpenStartupWebPage", "True")) Then
                OpenWindow_Link(objConfig.Prop("InitialWebPage", "http://www.vendor.example/Startup.html"), Nothing, False)
            End If
        Catch exAdd As Exception
        End Try

        LoadMIBFilesIntoGlobalTable(True)

        ' The last button is read from this user's registry subkey, defaulting to
        ' btnNavigationMenus. It is looked for on the main strip, then on the overflow strip, and
        ' a name found on neither does nothing.
        Dim lastNavButtonName As String = RegTech.CreateSubKey(User).GetValue("LastNavigationButtonClicked", "btnNavigationMenus").ToString()
        If (Me.navMain.navButtons.tsMain.Items.ContainsKey(lastNavButtonName)) Then
            DirectCast(Me.navMain.navButtons.tsMain.Items(lastNavButtonName), ToolStripButton).PerformClick()
        ElseIf (Me.navMain.navButtons.tsOverflow.Items.ContainsKey(lastNavButtonName)) Then
            DirectCast(Me.navMain.navButtons.tsOverflow.Items(lastNavButtonName), ToolStripButton).PerformClick()
        End If
        lastNavButtonName = Nothing

        'Plugin Handling
        If Not objPlugin Is Nothing Then
            'Plugin IMenu2
            Try
                If Not objPlugin.MenuPlugin Is Nothing Then
                    For Each item As IMenu In objPlugin.MenuPlugin
                        ' Only IMenu2 plugins contribute toolbar items. Each plugin has its own
                        ' Try, so one failing plugin does not stop the rest; the outer Try covers
                        ' enumerating MenuPlugin itself.
                        If Not TypeOf (item) Is IMenu2 Then Continue For
                        Try
                            Dim plugin As IMenu2 = DirectCast(item, IMenu2)

                            Dim tsItems As ToolStripItem() = plugin.CreateMainToolStrip()
                            If tsItems Is Nothing OrElse tsItems.Length = 0 Then Continue For

                            For Each tsItem As ToolStripItem In tsItems
                                Me.tsMain.Items.Add(tsItem)
                            Next
                        Catch exAdd As Exception
                            LogEvent("Error Loading IMenu2 plugin - " & exAdd.Message)
                        End Try
                    Next
                End If
            Catch exAdd As Exception
                LogEvent("Error loading plugin IMenu2 - " & exAdd.Message)
            End Try
        End If

        'check for default admin login
        Try
            ' Skipped in QA mode. Otherwise the default Admin/Admin login forces a password change
            ' before the user can continue.
            If Not CBool(objConfig.Prop("QAMode", "False")) AndAlso objConfig.Username = "Admin" AndAlso objConfig.Password = "Admin" Then
                MessageBox.Show("The Admin password is set to the default. It must be changed to continue.", "Update Admin Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Dim bDone As Boolean = False
                Do
                    Dim password As String = InputBox("Enter new password", "New Password", "", "*"c, Nothing)
                    Dim password2 As String = InputBox("Confirm new password", "New Password", "", "*"c, Nothing)
                    If password <> password2 Then
                        MessageBox.Show("Passwords do not match. Please try again.", "Password Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' A password needs at least six characters. Two empty prompts match each
                        ' other but fail this length check, so the loop asks again.
                        If password.Length > 5 Then
                            Try
                                If Not objPlugin Is Nothing Then
                                    For Each Item As IPolicy In objPlugin.PolicyPlugin
                                        ' CheckPassword returning True means the policy rejected
                                        ' the password. Clearing it makes the length test below
                                        ' fail, so nothing is queued.
                                        If Item.CheckPassword(objPlugin.GetUserInfo(g_Permissions.User.UserID), password) Then
                                            MessageBox.Show("Password did not meet complexity requirements of the " & Item.Name & " plugin. Please try again.", "Password Too Simple", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            password = ""
                                        End If
                                    Next
                                End If
                            Catch
                            End Try
                            If password.Length > 5 Then
                                ' The change is queued as agent command 11, with parameters
                                ' joining the password and user ID by a pipe, e.g. "newpass1|42".
                                ' That is why a restart is required.
                                objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (11," & CheckString(password & "|" & g_Permissions.User.UserID, ");", True))
                                MessageBox.Show("You must close and restart the Control Center. Please allow up to two minutes for the changes to take effect.", "Relaunch Control Center", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                bDone = True
                            End If
                        Else
                            MessageBox.Show("Password was too short. Please try again.", "Password Too Short", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Loop While Not bDone
            End If
        Catch ex As Exception
            LogEvent("Error Changing Admins Password - " & ex.Message)
        End Try

        'Check if we've run the startup Wizard before.. if not let's do something about it
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AdminsGroup) AndAlso CStr(objConfig.Prop("RanGettingStarted", "0")) = "0" Then
            OpenWindow_GettingStarted()
        End If
        localizer = LocalizationService.Instance
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Public so the status can be refreshed after it changes elsewhere. Load calls it once.
    ''' </summary>
    Public Sub UpdateFormMainTechStatus()
        Try

            ' When no Users_Extend row exists the default "-1" is returned, which falls to UNKNOWN
            ' below.
            Dim nResult As Integer = CType(objDB.GetValue(String.Format("select Users_Extend.Status From Users_Extend Where Users_Extend.UserID = {0}", g_Permissions.User.UserID), "-1"), Integer)
            Select Case nResult
                Case 1
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_IN.Text")
                Case 2
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_Busy.Text")
                Case 3
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_Out.Text")
                Case Else
                    StatusMenu.Text = FormLocalizer.GetString("StatusMenu_UNKNOWN.Text")
            End Select
        Catch exAdd As Exception
            ' On failure the error is logged and StatusMenu keeps its previous text.
            LogEvent("Error Setting form main status")
        End Try

    End Sub
    Private Sub AddNetworkDeviceMenu(menu As ContextMenu, deviceID As Integer)
        Dim permitCompID As Integer
        ' A failed parse leaves permitCompID at 0, and the "-9999" default is negative, so neither
        ' passes the positive-ID test for asset editing below.
        Integer.TryParse(objDB.GetValue(String.Format("SELECT ComputerId From NetworkDevices where DeviceId = {0}", deviceID), "-9999"), permitCompID)

        menu.MenuItems.Add(CType(RedirectorDevice, MenuItem))

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeviceCreate) Then
            ' Delete and Ignore share the sendCommand handler, and each receives the clicked item
            ' as sender.
            menu.MenuItems.Add(New MenuItem("Delete Device", AddressOf sendCommand))
            menu.MenuItems.Add(New MenuItem("Ignore Device", AddressOf sendCommand))
        End If

        If permitCompID > 0 AndAlso g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.AssetEdit, permitCompID) Then
            ' A "-" caption makes a WinForms MenuItem render as a separator.
            menu.MenuItems.Add(New MenuItem("-"))
            menu.MenuItems.Add(New MenuItem("Add New Monitor", AddressOf sendCommand))
        End If

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RemoteControlScripting) Then
            menu.MenuItems.Add(mnuNetDeviceScripts)
        End If
    End Sub
    ''' <summary>
    ''' Toolbar buttons carry the HUD ID in Tag. Menu items are either the localized "New HUD" entry
    ''' or an existing HUD with its ID in Tag.
    ''' </summary>
    Private Sub HUDMenuClick(sender As Object, e As EventArgs)
        Try
            If TypeOf sender Is ToolStripButton Then
                Dim clickedbutton As ToolStripButton = DirectCast(sender, ToolStripButton)
                Dim hudID As Integer = CInt(clickedbutton.Tag)
                OpenWindow_HUD(clickedbutton.Text, Nothing, hudID)
            Else
                Dim mnuitem As MenuItem = DirectCast(sender, MenuItem)
                Dim hudID As Integer = 0
                Dim hudName As String = ""
                ' The new-HUD entry is recognised by comparing against its localized text, so both
                ' strings must come from the same resource key.
                If mnuitem.Text = FormLocalizer.GetString("DashboardsMenu_NewHUD.Text") Then
                    hudName = InputBox("Enter name of Heads Up Display", "HUD Name", "", " "c, Nothing)
                    If hudName = "" Then Exit Sub
                    ' The new row gets two 0.5 section sizes, is enabled and has a fresh GUID. The
                    ' returned value becomes hudID, and fillHUDS then rebuilds the HUD list.
                    hudID = objDB.ExecuteSQLL(String.Format("INSERT INTO hudmain (Name, WindowTitle, SectionType, Section1HW, Section2HW, Enabled, GUID) VALUES ({0} {1} 1, '.5', '.5', 1, '{2}');", CheckString(hudName, ",", True), CheckString(hudName, ",", True), System.Guid.NewGuid().ToString("D")))
                    fillHUDS(objDB)
                Else
                    hudID = CInt(mnuitem.Tag)
                    hudName = mnuitem.Text
                End If
                refreshNodes(False, True)
                ' The window opens only for a positive ID. Any exception in this handler is
                ' swallowed, and nothing opens.
                If hudID > 0 Then
                    OpenWindow_HUD(hudName, Nothing, hudID)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
