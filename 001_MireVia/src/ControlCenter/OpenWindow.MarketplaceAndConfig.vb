Imports System.Net
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces
Imports EvvaLin.Repositories.Contracts
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Data.Models
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

#Region "Property Injection"
#End Region

    Public Function LocationForm(ByVal clientId As Integer, Optional ByVal locationId As Integer = 0) As Form Implements IOpenWindow.LocationForm
        If clientId = 0 Or clientId < 1 Then
            g_Logger.LogEvent("Error Loading Location Screen - No Client Provided", EventLogEntryType.Error, 1, False)
            Return Nothing
        End If

        Dim windowText As String
        If locationId < 1 Then
            locationId = 0

            windowText = "Locations\New Location"
        Else
            windowText = String.Format("Locations\Location - {0}", locationId)
        End If

        Try
            Dim frmLoc As frmLocation
            If g_OpenWindows.List.ContainsKey(windowText) Then
                frmLoc = CType(g_OpenWindows.List(windowText), frmLocation)
                BringFormToFront(frmLoc)
            Else
                If locationId = 0 Then
                    If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ReadLocations, clientId) Then
                        _windowService.ShowDialog(String.Format("You do not have client level Location: Read access for client {0}.", getClientName(clientId, "Not Selected")), "Permission Denied", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return Nothing
                    End If

                    If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditLocations, clientId) Then
                        _windowService.ShowDialog(String.Format("You do not have client level Location: Edit access for client {0}.", getClientName(clientId, "Not Selected")), "Permission Denied", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return Nothing
                    End If

                    frmLoc = New frmLocation(Nothing, clientId, locationId)
                    g_OpenWindows.List.Add(windowText, frmLoc)
                    g_Audit.AuditAction(windowText, 44, clientId, _db, "", "", "")
                ElseIf locationId > 0 Then
                    If (Not objCache.Locations.ContainsKey(locationId)) Then
                        _windowService.ShowDialog("Location has no computers and your user profile does not have the 'Show All Locations' permission. Please contact your administrator to add the permission.", "Permission Denied", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                        Return Nothing
                    End If

                    frmLoc = New frmLocation(Nothing, clientId, locationId)
                    g_OpenWindows.List.Add(windowText, frmLoc)
                    g_Audit.AuditAction(windowText, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, clientId, _db, "", "", "")
                Else
                    Return Nothing
                End If

                SetupWindow(frmLoc, windowText, CBool(objConfig.Windows("Locations")), True, False)
            End If

            Return frmLoc
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error Opening Legacy Location Form: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            Return Nothing
        End Try
    End Function

#Region "Secure Change Password"
    Public Function ChangeUserPassword() As Boolean Implements IOpenWindow.ChangeUserPassword
        Try
            Using changePasswordViewModel = New ViewModels.Modals.ChangePasswordViewModel()
                If WindowService.ShowModal(changePasswordViewModel, "Change Password", False) <> IxbeDor.Services.WindowService.Enums.DialogResult.Ok Then Return False
                If objPlugin IsNot Nothing Then
                    For Each policy As IPolicy In objPlugin.PolicyPlugin
                        Try
                            If policy.CheckPassword(objPlugin.GetUserInfo(g_Permissions.User.UserID), changePasswordViewModel.NewPassword) Then
                                Dim message = $"The password you entered did not meet the complexity requirements of the ""{policy.Name}"" plugin. Please try again."

                                Me.WindowService.ShowDialog(message, "Error", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                                Return False
                            End If
                        Catch ex As Exception
                            LogEvent($"Error checking complexity requirements for new password in {policy.Name}: {ex.Message}")
                        End Try
                    Next
                End If

                _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (11, " & CheckString(changePasswordViewModel.NewPassword & "|" & g_Permissions.User.UserID, ");", True), False)
                g_Audit.AuditAction($"Change User Password for UserID: {g_Permissions.User.UserID} Username: {getUserName(g_Permissions.User.UserID)}", 75, g_Permissions.User.UserID, _db, "", "", "")

                If WindowService.ShowDialog($"Your password change may take up to two minutes to be applied.{Environment.NewLine}{Environment.NewLine}Please restart the Control Center to finish.", "Password Changed", IxbeDor.Services.WindowService.Classes.ButtonProviderGenerator.Generate({"RESTART", "LATER"}, Nothing)) = IxbeDor.Services.WindowService.Enums.DialogResult.Button1 Then Return True
                Return False
            End Using
        Catch ex As Exception
            LogEvent($"Error in ChangeUserPassword: {ex.Message}")
            _windowService.ShowDialog("Error occured while trying to change user password. Please try again.", "Error", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
            Return False
        End Try
    End Function
#End Region

    Public Sub ProvideFeedback() Implements IOpenWindow.ProvideFeedback
        Try
            WebsiteInDefaultBrowser("http://feedback.example/forums/5-automate-enhancements/")
        Catch ex As Exception
            LogEvent($"Error in ProvideFeedback: {ex.Message}")
        End Try
    End Sub

#Region "User Preferences"
    Public Function LaunchUserPreferences(userId As Integer, dal As IControlCenterDAL, showObjectIds As Boolean, useLightTheme As Boolean, enableContextSwitching As Boolean, profilePicture As Byte(), autoLaunchCommandConsole As Boolean) As ViewModels.Modals.UserPreferencesViewModel Implements IOpenWindow.LaunchUserPreferences
        Try
            Dim userPreferencesViewModel = New ViewModels.Modals.UserPreferencesViewModel(userId, dal, showObjectIds, useLightTheme, enableContextSwitching, profilePicture, autoLaunchCommandConsole, _restDal)
            If WindowService.ShowModal(userPreferencesViewModel, "Preferences", False) <> IxbeDor.Services.WindowService.Enums.DialogResult.Ok Then Return Nothing
            Return userPreferencesViewModel
        Catch ex As Exception
            LogEvent($"Error in LaunchUserPreferences: {ex.Message}")
            _windowService.ShowDialog("Error occured while trying to open User Preferences. Please try again.", "Error", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
            Return Nothing
        End Try
    End Function
#End Region

    Public Sub NetworkDeviceForm(id As Integer, Optional projectId As Integer = 0, Optional tabPage As frmNetDevice.NetworkDeviceTabPages = frmNetDevice.NetworkDeviceTabPages.Main) Implements IOpenWindow.NetworkDeviceForm
        Dim frmNetDevice As frmNetDevice = Nothing
        Dim windowName = $"NetworkDevice\{id}"

        If g_OpenWindows.List.ContainsKey(windowName) Then
            frmNetDevice = DirectCast(g_OpenWindows.List(windowName), frmNetDevice)
            modUtil.BringFormToFront(frmNetDevice)
        Else
            frmNetDevice = New frmNetDevice(id, projectId, frmNetDevice.NetworkDeviceTabPages.Main)

            AddHandler frmNetDevice.FormClosed, AddressOf RemoveWindowFromWinControl
            g_OpenWindows.List.Add(windowName, frmNetDevice)
            SetupWindow(frmNetDevice, windowName, Convert.ToBoolean(objConfig.Windows("Computers")), True, False)

            g_Audit.AuditAction(windowName & "-" & frmNetDevice.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, id, _db, "", "", "")
        End If

        Select Case tabPage
            Case frmNetDevice.NetworkDeviceTabPages.Monitors
                frmNetDevice.GoToTab(frmNetDevice.NetworkDeviceTabPages.Monitors)
            Case frmNetDevice.NetworkDeviceTabPages.Ports
                frmNetDevice.GoToTab(frmNetDevice.NetworkDeviceTabPages.Ports)
            Case frmNetDevice.NetworkDeviceTabPages.Tickets
                frmNetDevice.GoToTab(frmNetDevice.NetworkDeviceTabPages.Tickets)
            Case Else
                frmNetDevice.GoToTab(frmNetDevice.NetworkDeviceTabPages.Main)
        End Select
    End Sub

    Private Sub MarketplaceExecutableVersionCheck() Implements IOpenWindow.MarketplaceExecutableVersionCheck
        Dim httpSCReq As HttpWebRequest = Nothing
        Try
            Dim strDLLink As String = String.Empty
            Dim appDataPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Dim fileName As String = IO.Path.Combine(appDataPath, "SCClient\SCClient.exe")
            Try
                If Not IO.Directory.Exists(IO.Path.GetDirectoryName(fileName)) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fileName))
                End If
            Catch pathEx As IO.PathTooLongException
                MessageBox.Show($"The path '{appDataPath}' is too long.")
                Return
            Catch authEx As UnauthorizedAccessException
                MessageBox.Show($"The user is not authorized to create the path '{appDataPath}'")
                Return
            Catch directoryNotFoundEx As IO.DirectoryNotFoundException
                MessageBox.Show($"The specified path '{appDataPath}' is invalid")
                Return
            Catch notSupportedEx As NotSupportedException
                MessageBox.Show($"Path '{appDataPath}' contains a colon character (:) that is not part of a drive label ('C:\').")
                Return
            End Try

            Dim localSCVersion = New Version()
            Dim displayNewVersionWarning As Boolean = False
            Dim blnSCExeOpen As Boolean = False
            If (New IO.FileInfo(fileName)).Exists Then
                Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(fileName)
                localSCVersion = New Version(versionInfo.ProductMajorPart, versionInfo.ProductMinorPart, versionInfo.ProductBuildPart, versionInfo.ProductPrivatePart)

                Try
                    IO.File.SetAttributes(fileName, IO.FileAttributes.Normal)
                Catch catchEx As Exception
                    LogEvent("Unexpected exception when ensuring Solution Center executable was not marked read only: " & catchEx.Message)
                End Try

                Try
                    Using attribProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("attrib.exe", $"-r ""{fileName}""")
                        attribProcess.WaitForExit(250)
                    End Using
                Catch catchEx As Exception
                    LogEvent("Unexpected exception when ensuring Solution Center executable was not marked read only: " & catchEx.Message)
                End Try

                Try
                    blnSCExeOpen = System.Diagnostics.Process.GetProcessesByName("SCClient").Count > 0
                Catch invalidEx As InvalidOperationException
                    blnSCExeOpen = True
                End Try
            Else
                displayNewVersionWarning = True
            End If

            Dim strScPort = objConfig.Prop("SolutionCenterPort", "8484")

            Using objScc As New MireVia.MelriNia.CommunityConnector()
                Dim latestEvvalinVersion As MireVia.MelriNia.VersionInfo = Nothing
                objScc.Url = $"https://{MarketplaceServer}/CommunityConnector/CommunityConnector.asmx"
                Dim majorVersion = _db.GetValue("SELECT `MajorVersion` from config", "-9999", False).PadLeft(3, "0"c)
                Dim minorVersion = _db.GetValue("SELECT `MinorVersion` from config", "-9999", False).PadLeft(3, "0"c)
                Dim evvalinVersion = Convert.ToInt32($"{majorVersion}{minorVersion:d3}")
                latestEvvalinVersion = objScc.GetLatestMarketplaceVersionByEvvaLinVersion(evvalinVersion)
                If latestEvvalinVersion IsNot Nothing AndAlso latestEvvalinVersion.URL.Length > 0 Then
                    strDLLink = latestEvvalinVersion.URL
                    displayNewVersionWarning = New Version(latestEvvalinVersion.Major, latestEvvalinVersion.Minor, latestEvvalinVersion.Build, latestEvvalinVersion.Revision) > localSCVersion
                End If
            End Using

            Dim strAddress = objConfig.WebServerAddress
            If objConfig.WebServerAddress.IndexOf("/WCC2/API/") >= 0 Then
                strAddress = objConfig.WebServerAddress.Substring(0, objConfig.WebServerAddress.IndexOf("/WCC2/API/"))
            End If

            If objConfig.WebServerAddress.ToUpperInvariant().StartsWith("HTTP://") Then strAddress = strAddress.Substring(7)
            If objConfig.WebServerAddress.ToUpperInvariant().StartsWith("HTTPS://") Then strAddress = strAddress.Substring(8)
            strAddress = $"-A{strAddress}"

            Dim objSec = New Global.EvvaLin.Security.EvvaLinSecurity("YOUR_ENCRYPTION_KEY")

            If displayNewVersionWarning Then
                If blnSCExeOpen Then
                    _windowService.ShowDialog($"There is a new version of the Contoso Solution Center available, but the local file is currently in use.{Environment.NewLine}{Environment.NewLine}Please close the Solution Center and try running it again to download and install the latest update.", "Update Available", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                    Return
                End If

                Try
                    IO.File.Delete(fileName)
                Catch
                End Try

                Using WC As New WebClient
                    Dim frmP = New frmProgressDialog("Solution Center Download Progress", WC)
                    frmP.Show()
                    Try
                        AddHandler WC.DownloadProgressChanged, AddressOf frmP.DownloadProgUpdated
                        AddHandler WC.DownloadFileCompleted, AddressOf frmP.DownloadFileCompleted
                        AddHandler frmP.ProcessCanceled, Sub() WC.CancelAsync()
                        WC.DownloadFileAsync(New Uri(strDLLink, UriKind.Absolute), fileName)
                    Catch ex As Exception
                        _windowService.ShowDialog($"Solution Center Download Error Message: {ControlChars.NewLine}{ControlChars.NewLine}{ex.Message}", "Download Error", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                    End Try
                End Using
            ElseIf blnSCExeOpen Then
                _windowService.ShowDialog("The Solution Center is already open.", "Solution Center Open", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
            Else
                Try
                    System.Diagnostics.Process.Start(fileName, $"-U{objConfig.Username} {strAddress} -P{objSec.Encrypt(objConfig.Password)} -O{strScPort}")
                Catch exp As Exception
                    _windowService.ShowDialog($"Solution Center Load Error Message: {ControlChars.NewLine}{ControlChars.NewLine}{exp.Message}", "Solution Center Load Error", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                End Try
            End If
        Catch e As Exception
            LogEvent("Error at 'frmMain.vb -> MarketplaceExecutableVersionCheck'.  Message: " & e.Message)
        Finally
            If httpSCReq IsNot Nothing Then httpSCReq.Abort()
        End Try
    End Sub

    Private Sub ConfigWindows(windowName As String) Implements IOpenWindow.ConfigWindows
        Try
            Dim intWindow As Integer
            Dim sql As String = ""
            Dim blnRO As Boolean = False

            Select Case windowName
                Case "System"
                    intWindow = 1
                Case "AutoStartup"
                    intWindow = 2
                Case "Virus Scanners"
                    intWindow = 3
                Case "Router List"
                    intWindow = 4
                    blnRO = CBool(objConfig.Windows("RouterList"))
                Case "Links"
                    intWindow = 5
                Case "Smart Attributes"
                    intWindow = 6
                Case "Redirection Apps"
                    intWindow = 7
                Case "Auto Fix Actions"
                    intWindow = 8
                Case "Process List"
                    intWindow = 9
                Case "Extra Fields"
                    intWindow = 10
                Case "Time Categories"
                    intWindow = 11
                Case "Custom Commands"
                    intWindow = 12
                Case "Disk Cleanup"
                    intWindow = 13
                Case "Tweaks"
                    intWindow = 14
                Case "Application Blacklist"
                    intWindow = 15
                Case "Application Whitelist"
                    intWindow = 16
                Case "Information Base"
                    intWindow = 17
                Case "Failed Emails"
                    intWindow = 18
                Case "Regions"
                    intWindow = 19
                Case Else
                    intWindow = 99
                    sql = windowName
                    windowName = "SQL Results"
            End Select

            Dim frm_Win As frmConfig

            If g_OpenWindows.List.ContainsKey(windowName) Then
                frm_Win = CType(g_OpenWindows.List(windowName), frmConfig)
                Try
                    If sql <> "" Then frm_Win.SetSQL(sql)

                    BringFormToFront(frm_Win)
                Catch ex As Exception
                    g_Logger.LogEvent(String.Format("Error updating Config Window. Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
                End Try

            Else
                If intWindow = 99 Then
                    frm_Win = New frmConfig(sql)
                Else
                    frm_Win = New frmConfig(intWindow)
                End If

                g_OpenWindows.List.Add(windowName, frm_Win)

                SetupWindow(frm_Win, windowName, blnRO, True, False)

                If windowName = "Router List" Then
                    g_Audit.AuditAction("Open Legacy Router List", LTAuditingLib.AUDIT_EVENTS.Dataview_Opened, 9, Nothing, "", Classes.Constants.RouterListGuid.ToString(), "Router List")
                Else
                    g_Audit.AuditAction(windowName & "-" & frm_Win.Text, LTAuditingLib.AUDIT_EVENTS.Control_Center_Window_Opened, 0, _db, "", "", "")
                End If
            End If
        Catch e As Exception
            g_Logger.LogEvent(String.Format("Error opening Config Window. Message: {0}", e.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Sub EvvaLinBrowserWindow(url As String, Optional newWindow As Boolean = False) Implements IOpenWindow.EvvaLinBrowserWindow
        Try
            If String.IsNullOrWhiteSpace(url) Then Return
            If url.ToLower.StartsWith("probe://") Then
                url = url.Substring(8)

                If url.Contains("|") Then
                    RunLinkRedirector(CInt(url.Split("|"c)(0)), url.Split("|"c)(1))
                End If
            ElseIf IO.File.Exists(Environment.ExpandEnvironmentVariables(url)) Then
                RunProcess(url, "")
            ElseIf url.Length > 0 Then
                Dim menuName As String
                Dim name = Text.RegularExpressions.Regex.Match(url, "((www|http|https)+(\:\/\/|\.)+\S+|(?:[0-9]{1,3}\.){3}[0-9]{1,3}\:[0-9]+)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
                menuName = "Navigator\" & url & "\" & name

                If CBool(objConfig.Windows("Links")) Then
                    Dim frmWeb As frmWebBrowser
                    If g_OpenWindows.List.ContainsKey(menuName) Then
                        frmWeb = CType(g_OpenWindows.List(menuName), frmWebBrowser)

                        BringFormToFront(frmWeb)
                        frmWeb.BrowseToUrl(url, newWindow)
                    Else
                        frmWeb = New frmWebBrowser(url, newWindow)

                        g_OpenWindows.List.Add(menuName, frmWeb)
                        SetupWindow(frmWeb, menuName, True, True, False)
                    End If
                Else
                    RunProcess(url, "")
                End If
            End If
        Catch e As Exception
            g_Logger.LogEvent(String.Format("Error opening the LTBrowser window.  Message: {0}", e.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub
End Class
End Namespace
