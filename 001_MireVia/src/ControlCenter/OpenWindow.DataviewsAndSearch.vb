Imports System.ComponentModel
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Enums
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces
Imports EvvaLin.RepositoryAccess
Imports IxbeDor.Services.SearchService
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Namespace ControlCenter
Partial Public Class OpenWindow
    Implements IOpenWindow

    Public Sub WebsiteInDefaultBrowser(url As String) Implements IOpenWindow.WebsiteInDefaultBrowser
        Try
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo(url)

            Try
                Process.Start(startInfo)
            Catch ex As Exception
                Process.Start("iexplore.exe", startInfo.FileName)
            End Try
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening website: {0}  Message: {1}", url, ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub
#Region "Dataviews"
    Public Sub EvvaLinDataview(viewId As Integer, Optional type As Integer = 0, Optional id As Integer = 0, Optional nodeKey As String = "",
                               Optional extraWhere As String = "", Optional extraWhereOnly As Boolean = False, Optional disableSave As Boolean = False) Implements IOpenWindow.EvvaLinDataview
        Try
            If String.IsNullOrWhiteSpace(nodeKey) Then
                nodeKey = String.Format("Dataviews\Dataview - {0}\Type - {1}\ID - {2}", viewId, type, id)
            End If

            If g_OpenWindows.List.ContainsKey(nodeKey) Then

                Dim frm = DirectCast(g_OpenWindows.List(nodeKey), frmDataView)

                If nodeKey = "Dataview Main" AndAlso Not frm.LoadingList Then
                    frm.UpdateList(viewId, type, id, extraWhere, extraWhereOnly, Nothing)
                End If

                BringFormToFront(frm)
            Else
                Dim frmDv = New frmDataView(viewId, type, id, extraWhere, extraWhereOnly, disableSave, Nothing)
                g_OpenWindows.List.Add(nodeKey, frmDv)

                Dim alwaysOnTop As Boolean = False

                If nodeKey = "Dataview Main" OrElse nodeKey.Contains("navigation\") Then alwaysOnTop = True

                SetupWindow(frmDv, nodeKey, alwaysOnTop, True, False)

                g_Audit.AuditAction(nodeKey & "-" & frmDv.Text, AuditObject.Window, viewId, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in OpenWindow OpenDataview. Message: {0}", ex.Message), EventLogEntryType.Information, 1, False)
        End Try
    End Sub
#End Region 'Dataviews


    Public Sub LegacyMessages() Implements IOpenWindow.LegacyMessages
        Try
            If Not g_Permissions.SystemAccess(UserPermissions.FullSystemAccess) Then
                ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
                Return
            End If

            If g_OpenWindows.List.ContainsKey("MSGS") Then
                BringFormToFront(DirectCast(g_OpenWindows.List("MSGS"), frmAlerts))
            Else
                Dim a As New frmAlerts(-1, 0, 0, "", "")
                g_OpenWindows.List.Add("MSGS", a)
                SetupWindow(a, "MSGS", CBool(objConfig.Windows("Alerts")), True, False)
                g_Audit.AuditAction("MSGS-" & a.Text, AuditObject.Window, 0, _db, "", "", "")
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Legacy Messages.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub AdvancedSearch(Optional searchString As String = "", Optional category As modEnums.SearchCategory = modEnums.SearchCategory.Computers_Fast) Implements IOpenWindow.AdvancedSearch
        Try
            Dim key As String = "TicketSearch\Search"
            Dim frm As frmDataMine

            If g_OpenWindows.List.ContainsKey(key) Then
                frm = DirectCast(g_OpenWindows.List(key), frmDataMine)
                frm.Focus()
                frm.DoSearch(searchString, category)
            Else
                frm = New frmDataMine(searchString, category)
                g_OpenWindows.List.Add(key, frm)
                SetupWindow(frm, key, CBool(objConfig.Windows("Search")), True, False)
                g_Audit.AuditAction(key & "-" & frm.Text, AuditObject.Window, 0, _db, "", "", "")

                If String.IsNullOrEmpty(searchString) Then
                    frm.TabControl1.SelectedTab = frm.TabAdvancedSearch
                End If
            End If

            frm = Nothing
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error opening Advanced Search window.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    Public Sub ChangePassword() Implements IOpenWindow.ChangePassword
        Dim old As String = modMainHelper.InputBox("Enter old password: ", "Old password", "", "*"c, Nothing)

        Do Until old = objConfig.Password

            If old = vbNullString Then Exit Sub

            _windowService.ShowDialog("The password you entered does not match the old password", "Password Missmatch", DialogButtons.Ok)

            old = modMainHelper.InputBox("Enter old password: ", "Old password", "", "*"c, Nothing)
        Loop

        Dim new1 As String
NewPassword:
        Do
            new1 = modMainHelper.InputBox("Enter new password: ", "New Password", "", "*"c, Nothing)

            If new1 = objConfig.Password Then
                _windowService.ShowDialog("The password you entered matches the old password. Please select a different password.", "Criteria Failure", DialogButtons.Ok)
            ElseIf new1 = vbNullString Then
                Exit Sub
            ElseIf new1.Length <= 3 Then
                _windowService.ShowDialog("The password you entered is too short. Please enter a password that is at least 4 characters long.", "Criteria Failure", DialogButtons.Ok)
            Else
                old = new1 ' Everything is fine, so let's use this same variable to hold the value of the new password

                ' let new1 hold the value of the confirmation password.
                new1 = modMainHelper.InputBox("Confirm new password: ", "Confirm password", "", "*"c, Nothing)

                If new1 = vbNullString Then Exit Sub

                If new1 <> old Then
                    _windowService.ShowDialog("The passwords you entered don't match", "Criteria Failure", DialogButtons.Ok)
                Else
                    Try
                        If Not IsNothing(objPlugin) Then
                            For Each pol As IPolicy In objPlugin.PolicyPlugin
                                If pol.CheckPassword(objPlugin.GetUserInfo(g_Permissions.User.UserID), new1) Then
                                    _windowService.ShowDialog(String.Format("The password you entered did not meet the complexity requirements of the ""{0}"" plugin. Please try again.", pol.Name), "Password Complexity Failure", DialogButtons.Ok)
                                    GoTo NewPassword
                                End If
                            Next
                        End If
                    Catch
                        LogEvent("Error changing password in plugins")
                    End Try

                    Exit Do
                End If
            End If
        Loop

        'If we get here, go ahead and change the password
        objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (11, " & CheckString(new1 & "|" & CStr(g_Permissions.User.UserID), ");", True), False)
        _windowService.ShowDialog("Your password change has been applied. This may take up to two minutes to complete. Please close and reopen the Control Center.", "Password Change Applied", DialogButtons.Ok)
    End Sub

    Public Sub Console(Optional parent As Object = Nothing) Implements IOpenWindow.Console
        Try
            Dim key As String = "CONSOLE\Console"
            If g_OpenWindows.List.ContainsKey(key) Then
                If objFrmConsole.WindowState = FormWindowState.Minimized Then
                    objFrmConsole.WindowState = FormWindowState.Normal
                End If
                objFrmConsole.Focus()
            Else
                objFrmConsole = New frmConsole(parent)
                g_OpenWindows.List.Add(key, objFrmConsole)
                objFrmConsole.Tag = key
                objFrmConsole.FormBorderStyle = FormBorderStyle.Sizable
                objFrmConsole.Show()
            End If
        Catch ex As Exception
            _windowService.ShowDialog("Could not open Console. Check logs for more details.", "Error", DialogButtons.Ok)
            g_Logger.LogEvent("Error opening Console.  Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub
End Class
End Namespace
