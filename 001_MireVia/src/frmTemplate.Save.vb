Imports EvvaLin.Interfaces

''' <summary>
''' Saving the template or the computer's settings, written the
''' way LoadData reads them back: an option whose check box is off is stored as NULL (not set), a
''' three-state check box in its middle state as NULL, and each agent time as a date whose month
''' is the day choice + 1, whose day is the window and whose time is the chosen time (the year
''' 2008 for software installs that wait for the patch reboot).
''' </summary>
Partial Public Class frmTemplate

    ''' <summary>
    ''' Mono's data binding cannot give the language pack combo a value it does not list: it hands
    ''' DBNull back to SelectedLanguagePack and Load stops there, before LoadData. So the combo
    ''' starts at the first pack offered until LoadData sets the stored one (saved only when
    ''' LanguagePackEnabled).
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If _selectedLanguagePack Is Nothing Then _selectedLanguagePack = AvailableLanguagePacks.Select(Function(c) c.Name).FirstOrDefault()
        MyBase.OnLoad(e)
    End Sub

    Private Function SettingValues() As Dictionary(Of String, Object)
        Dim v As New Dictionary(Of String, Object)
        Dim text = Function(chk As CheckBox, value As String) If(chk.Checked, CObj(value), Nothing)
        Dim state = Function(chk As CheckBox) If(chk.CheckState = CheckState.Indeterminate, Nothing, CObj(CInt(chk.CheckState).ToString()))
        Dim time = Function(chk As CheckBox, day As ComboBox, window As ComboBox, at As DateTimePicker, year As Integer) _
            If(chk.Checked, CObj(New Date(year, Math.Max(0, day.SelectedIndex) + 1, CInt(Math.Max(1, Val(window.Text))), at.Value.Hour, at.Value.Minute, 0).ToString("yyyy-MM-dd HH:mm:ss")), Nothing)
        v("ReportFreq") = text(chkFrequency, CInt(Val(cbxFreq.Text)).ToString())
        v("UpdateTime") = time(chkU, cbxUDay, cbxUWindow, cbxUTime, 2007)
        v("SoftwareTime") = time(chkS, cbxSDay, cbxSWindow, cbxSTime, If(chkPatchReboot.Checked, 2008, 2007))
        v("BackupTime") = time(chkB, cbxBDay, cbxBWindow, cbxBTime, 2007)
        v("PatchTime") = time(chkP, cbxPDay, cbxPWindow, cbxPTime, 2007)
        v("CacheDir") = text(chkCacheDir, txtCacheDir.Text)
        v("TempDir") = text(chkTempDir, txtTempDir.Text)
        v("CachePatch") = state(chkCPatch)
        v("CacheSoftware") = state(chkCApps)
        v("CacheUpdate") = state(chkCUpdate)
        v("AllowVNCDisable") = state(chkAllowVNC)
        v("VNCMode") = text(chkVNCMode, cbxVNCMode.SelectedIndex.ToString())
        v("RebootMode") = text(chkReboot, ((cbxReboot.SelectedIndex And 3) Or (Math.Max(0, cbxPatchReboot.SelectedIndex) << 3)).ToString())
        v("ScheduleID") = GetIDFromCombo(cbxSchedule).ToString()
        v("BackupServer") = text(chkBackupSvr, txtBackupSvr.Text)
        v("BackupUser") = text(chkBackupUser, txtBackupUser.Text)
        v("BackupPass") = text(chkBackupPass, txtBackupPass.Text)
        v("ServerAddress") = text(chkSvrAddress, txtSvrAddress.Text)
        ' The icon is written when one was loaded from a file (its path is in the picture's Tag).
        If Not chkTrayIcon.Checked Then
            v("TrayIcon") = Nothing
        ElseIf pbxTray.Tag IsNot Nothing AndAlso IO.File.Exists(pbxTray.Tag.ToString()) Then
            v("TrayIcon") = IO.File.ReadAllBytes(pbxTray.Tag.ToString())
        End If
        v("TrayText") = text(chkTrayText, txtTrayText.Text)
        v("SupportURL") = text(chkSupport, txtSupport.Text)
        v("ShowTicket") = state(chkShowSupport)
        v("HelpURL") = text(chkHelp, txtHelp.Text)
        v("ShowHelp") = state(chkShowHelp)
        v("CustomURL") = text(chkCustom, txtCustomMenu.Text & "|" & txtCustom.Text)
        v("ShowCustom") = state(chkShowCustom)
        v("ShowTray") = state(chkShowTray)
        v("Debuging") = state(chkDebug)
        v("NASDrive") = text(chkNASDrive, txtNASDrive.Text)
        v("AddRemDesc") = text(chkAddRem, txtAddRem.Text)
        For Each pair In {Tuple.Create("NewMessageText", chkNewMessageText, txtNewMessageText), Tuple.Create("NewRSSFeedText", chkNewRSSFeedText, txtNewRSSFeedText),
                          Tuple.Create("RSSFeedAddress1", chkRSSFeedAddress1, txtRSSFeedAddress1), Tuple.Create("RSSFeedAddress2", chkRSSFeedAddress2, txtRSSFeedAddress2),
                          Tuple.Create("RSSFeedAddress3", chkRSSFeedAddress3, txtRSSFeedAddress3), Tuple.Create("RSSFeedAddress4", chkRSSFeedAddress4, txtRSSFeedAddress4),
                          Tuple.Create("BalloonTipTitleText", chkBalloonTipTitleText, txtBalloonTipTitleText), Tuple.Create("VNCConnectMessage", chkVNCConnectMessage, txtVNCConnectMessage),
                          Tuple.Create("TicketFromName", chkTicketFromName, txtTicketFromName), Tuple.Create("TicketSubjectName", chkTicketSubjectName, txtTicketSubjectName),
                          Tuple.Create("TechConnectedTitle", chkTechConnectedTitle, txtTechConnectedTitle), Tuple.Create("SystemMessageTitle", chkSystemMessageTitle, txtSystemMessageTitle),
                          Tuple.Create("ServiceTicketTitle", chkServiceTicketTitle, txtServiceTicketTitle), Tuple.Create("NewTechChatMessage", chkNewTechChatMessage, txtNewTechChatMessage),
                          Tuple.Create("ChatTitle", chkChatTitle, txtChatTitle), Tuple.Create("RestartLogoffMessage", chkRestartLogoffMessage, txtRestartLogoffMessage),
                          Tuple.Create("ShutdownMessage", chkShutdownMessage, txtShutdownMessage), Tuple.Create("FileExpMessage", chkFileExpMessage, txtFileExpMessage),
                          Tuple.Create("RegExpMessage", chkRegExpMessage, txtRegExpMessage), Tuple.Create("ScreenShotMessage", chkScreenShotMessage, txtScreenShotMessage),
                          Tuple.Create("ProxyServer", chkProxyServer, txtProxyServer), Tuple.Create("ProxyUsername", chkProxyUser, txtProxyUser),
                          Tuple.Create("ProxyPassword", chkProxyPass, txtProxyPass), Tuple.Create("CacheUsername", chkCacheUsername, txtCacheUsername),
                          Tuple.Create("CachePassword", chkCachePassword, txtCachePassword)}
            v(pair.Item1) = text(pair.Item2, pair.Item3.Text)
        Next
        v("EnableRSS") = state(chkEnableRSS)
        v("ShowTicketStatus") = state(chkShowTicketStatus)
        v("VerifyLookupEmail") = state(chkVerifyLookupEmail)
        v("InterruptUserWithChat") = state(chkInterruptUserWithChat)
        v("NoExit") = state(chkNoExit)
        v("DisablePoweredBy") = state(chkDisablePoweredBy)
        v("RegEditMode") = text(chkRegEditMode, cbxRegEditMode.SelectedIndex.ToString())
        v("FileExMode") = text(chkFileExMode, cbxFileExMode.SelectedIndex.ToString())
        v("ScreenShotMode") = text(chkScreenShotMode, cbxScreenShotMode.SelectedIndex.ToString())
        v("WindowsUpdateMode") = text(chkWindowsUpdateMode, cbxWindowsUpdateMode.SelectedIndex.ToString())
        v("EventLogMode") = text(chkEventLogMode, cbxEventLogMode.SelectedIndex.ToString())
        v("SSLPolicy") = text(chkSSLPolicy, ((If(ChkSSL1Expired.Checked, 1, 0)) Or (If(ChkSSL2CA.Checked, 2, 0)) Or (If(ChkSSL3Name.Checked, 4, 0)) Or
                                            (If(ChkSSL4Revoke.Checked, 8, 0)) Or (If(ChkSSL16All.Checked, 16, 0))).ToString())
        v("Menus") = String.Join(",", trayMenus.ActiveMenuList.Items.Cast(Of Object)().Select(Function(m) m.ToString().Substring(m.ToString().IndexOf(ChrW(0)) + 1)))
        v("DefaultCultureCode") = If(LanguagePackEnabled, CObj(SelectedLanguagePack), Nothing)
        v("HeartbeatEnable") = text(HeartbeatSettingsCheckBox, If(HeartbeatTurnOnCheckBox.Checked, "1", "0"))
        v("HeartbeatFrequency") = text(HeartbeatSettingsCheckBox, CInt(Val(HeartbeatIntervalTextBox.Text)).ToString())
        Return v
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If m_ComputerID <= 0 AndAlso txtName.Text.Trim() = "" Then
            MsgBox("You must enter a name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim values As Dictionary(Of String, Object) = SettingValues()
            Dim query As New ParameterizedQuery3
            For Each kv In values
                query.Parameters.Add(New QueryParameter With {.Name = "@" & kv.Key, .Data = If(TypeOf kv.Value Is String, CStr(kv.Value), Nothing), .Value = If(TypeOf kv.Value Is Byte(), kv.Value, Nothing)})
            Next
            Dim columns As List(Of String) = values.Keys.ToList()
            If m_ComputerID > 0 Then
                query.Query = "INSERT INTO computerconfig (ComputerID, " & String.Join(", ", columns.Select(Function(c) "`" & c & "`")) & ") VALUES (@ComputerID, " &
                    String.Join(", ", columns.Select(Function(c) "@" & c)) & ") ON DUPLICATE KEY UPDATE " & String.Join(", ", columns.Select(Function(c) "`" & c & "`=VALUES(`" & c & "`)"))
                query.Parameters.Add(New QueryParameter("@ComputerID", m_ComputerID.ToString()))
                If Not objDB.ParameterizedNonQuery(query) Then Throw New Exception("the settings were not stored")
                g_Audit.AuditAction("Computer settings updated", 3, m_ComputerID, objDB)
            Else
                query.Parameters.Add(New QueryParameter("@Name", txtName.Text.Trim()))
                If m_TemplateID > 0 Then
                    query.Query = "UPDATE templates SET Name=@Name, " & String.Join(", ", columns.Select(Function(c) "`" & c & "`=@" & c)) & " WHERE TemplateID=@TemplateID"
                    query.Parameters.Add(New QueryParameter("@TemplateID", m_TemplateID.ToString()))
                    If Not objDB.ParameterizedNonQuery(query) Then Throw New Exception("the template was not stored")
                    g_Audit.AuditAction("Template " & txtName.Text & " Updated", 3, m_TemplateID, objDB)
                Else
                    query.Query = "INSERT INTO templates (Name, " & String.Join(", ", columns.Select(Function(c) "`" & c & "`")) & ") VALUES (@Name, " &
                        String.Join(", ", columns.Select(Function(c) "@" & c)) & "); SELECT LAST_INSERT_ID();"
                    m_TemplateID = CInt(Val(objDB.ParameterizedScalar(query, "0")))
                    If m_TemplateID <= 0 Then Throw New Exception("the template was not stored")
                    g_Audit.AuditAction("Template " & txtName.Text & " Added", 2, m_TemplateID, objDB)
                    btnSave.Text = "Save"
                    Text = txtName.Text.Trim()
                    ButtonManageProperties.Enabled = True
                    ' Kept under the saved template's key, so that the next Add Template opens a new window.
                    g_OpenWindows.RekeyForm(Me, "Templates\Template - " & m_TemplateID)
                End If
                ' The properties of the list replace the stored ones.
                Dim remove As New ParameterizedQuery3 With {.Query = "DELETE FROM TemplateProperties WHERE TemplateId=@id"}
                remove.Parameters.Add(New QueryParameter("@id", m_TemplateID.ToString()))
                objDB.ParameterizedNonQuery(remove)
                For Each item As ListViewItem In lstProperties.Items
                    Dim insert As New ParameterizedQuery3 With {.Query = "INSERT INTO TemplateProperties (TemplateId, PropertyName, PropertyValue) VALUES (@id, @name, @value)"}
                    insert.Parameters.Add(New QueryParameter("@id", m_TemplateID.ToString()))
                    insert.Parameters.Add(New QueryParameter("@name", item.Text))
                    insert.Parameters.Add(New QueryParameter("@value", If(item.SubItems.Count > 1, item.SubItems(1).Text, "")))
                    objDB.ParameterizedNonQuery(insert)
                Next
                If AvPolicyComboBox.SelectedItem IsNot Nothing Then SaveAVTemplate()
                objCache.ReloadTemplate = True
                FullTreeRefresh()
            End If
            btnSave.Enabled = False
        Catch ex As Exception
            MessageBox.Show("The template could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
