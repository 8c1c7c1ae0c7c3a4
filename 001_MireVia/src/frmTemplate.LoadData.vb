' Loads one agent configuration into the editing form, either a template's settings or a single
' computer's override settings, and then fills the property list for the same record. LoadData
' first asks whether pending edits should block the reload, then rebuilds the property list's
' context menu and picks one of two parallel queries based on m_TemplateID or m_ComputerID. Each
' non-null column in the single settings row enables its editor, fills it, and ticks the matching
' override checkbox. A second query fills lstProperties. The method finishes by disabling btnSave,
' which it treats as the sign of unsaved changes.
Imports System.ComponentModel
Imports EvvaLin.Data

Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Reloads every settings control and the property list from the database for the current
    ''' template or computer. It does nothing when neither id is positive, and it does nothing when
    ''' the user's answer to the save prompt stops the load.
    ''' </summary>
    Public Sub LoadData()
        ' Row background for the property list; it starts as the default Color value and is passed
        ' through modUtil.swapColor after each row.
        Dim oColor As System.Drawing.Color

        ' btnSave being enabled is read as the sign of pending edits, so the user is prompted
        ' before those edits are overwritten.
        If (btnSave.Enabled = True) Then
            ' A True result from the prompt abandons the load, leaving all controls and btnSave
            ' exactly as they were.
            If modUtil.SaveMessage() = True Then Exit Sub
        End If

        ' Deleting properties needs at least one of the two delete permissions. The menu item is
        ' only ever disabled here, never re-enabled, so it stays as it was when either permission
        ' is present.
        If modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.SystemDeleteDevice) = False AndAlso modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.SystemDeleteTemplate) = False Then
            DeletePropertyMenu.Enabled = False
        End If

        ' A fresh context menu is created on every load, replacing the previous one, so repeated
        ' loads do not stack duplicate items.
        lstProperties.ContextMenu = New System.Windows.Forms.ContextMenu
        ' CloneMenu adds a copy of DeletePropertyMenu, so its Enabled state set just above carries
        ' into the list's menu while the original item stays where it is.
        lstProperties.ContextMenu.MenuItems.Add(DeletePropertyMenu.CloneMenu)
        modListView.ListView_AddCommonMenu(lstProperties)
        ' Managing properties is allowed only for a saved template; the computer branch below
        ' turns it off again.
        ButtonManageProperties.Enabled = m_TemplateID > 0

        Dim strSQL As String
        Dim strSQL2 As String

        ' A template id takes priority: if both ids are positive, the template query is used and
        ' the computer id is ignored.
        If m_TemplateID > 0 Then
            ' Reads the template row, left-joined to Schedules so that a template with no schedule
            ' still returns a row, with a null Schedule name. The column list and aliases match
            ' the computer query, so the loop below reads the same names whichever branch ran.
            strSQL =
                "Select Templates.`Name`" &
                ", `ReportFreq`, CONVERT(`UpdateTime` using UTF8) as UpdateTime, CONVERT(`SoftwareTime` using UTF8) as softwaretime, CONVERT(`BackupTime` using UTF8) as backuptime, CONVERT(`PatchTime` using UTF8) as patchtime, `CacheDir`, `TempDir`, `CachePatch`, `CacheSoftware`, `CacheUpdate`, `AllowVNCDisable`, `VNCMode`, `RebootMode`, Templates.`ScheduleID`" &
                ", `BackupServer`, `BackupUser`, `BackupPass`, `ServerAddress`, `TrayIcon`, `TrayText`, `SupportURL`, `ShowTicket`, `HelpURL`, `ShowHelp`, `CustomURL`, `ShowCustom`, `ShowTray`,`Debuging`,`NASDrive`, `AddRemDesc`,NewMessageText,NewRSSFeedText, EnableRSS, RSSFeedAddress1, RSSFeedAddress2, RSSFeedAddress3, RSSFeedAddress4, ShowTicketStatus, BalloonTipTitleText, VNCConnectMessage, VerifyLookupEmail, TicketFromName, TicketSubjectName, TechConnectedTitle, SystemMessageTitle, ServiceTicketTitle, InterruptUserWithChat, NewTechChatMessage, ChatTitle, NoExit, RegEditMode, FileExMode, ScreenShotMode, WindowsUpdateMode, RestartLogoffMessage, ShutdownMessage, FileExpMessage, RegExpMessage, ScreenShotMessage,EventLogMode,DisablePoweredBy,ProxyServer,ProxyUsername,ProxyPassword,CacheUsername,CachePassword,SSLPolicy,Menus,Schedules.Name As Schedule, Templates.DefaultCultureCode,HeartbeatEnable,HeartbeatFrequency from (Templates left join Schedules on Schedules.ScheduleID=Templates.ScheduleID) where TemplateID = " & CStr(m_TemplateID)

            ' Property rows are read as two positional columns, name then value, which the
            ' list-filling loop relies on.
            strSQL2 = "Select PropertyName, PropertyValue from TemplateProperties where TemplateId = " & CStr(m_TemplateID)
        ElseIf m_ComputerID > 0 Then
            ' Reads the computer's override row from ComputerConfig, joined to Schedules for the
            ' schedule name and to Computers for the Name column, filtered on the computer id.
            strSQL =
                "Select Computers.`Name`" &
                ", `ReportFreq`, CONVERT(`UpdateTime` using UTF8) as UpdateTime, CONVERT(`SoftwareTime` using UTF8) as softwaretime, CONVERT(`BackupTime` using UTF8) as backuptime, CONVERT(`PatchTime` using UTF8) as patchtime, `CacheDir`, `TempDir`, `CachePatch`, `CacheSoftware`, `CacheUpdate`, `AllowVNCDisable`, `VNCMode`, `RebootMode`, ComputerConfig.`ScheduleID`" &
                ", `BackupServer`, `BackupUser`, `BackupPass`, `ServerAddress`, `TrayIcon`, `TrayText`, `SupportURL`, `ShowTicket`, `HelpURL`, `ShowHelp`, `CustomURL`, `ShowCustom`, `ShowTray`,`Debuging`,`NASDrive`, `AddRemDesc`,NewMessageText,NewRSSFeedText, EnableRSS, RSSFeedAddress1, RSSFeedAddress2," &
                " RSSFeedAddress3, RSSFeedAddress4, ShowTicketStatus, BalloonTipTitleText, VNCConnectMessage, VerifyLookupEmail, TicketFromName, TicketSubjectName, TechConnectedTitle, SystemMessageTitle, ServiceTicketTitle, InterruptUserWithChat, " &
                "NewTechChatMessage, ChatTitle, NoExit, RegEditMode, FileExMode, ScreenShotMode, WindowsUpdateMode, RestartLogoffMessage, ShutdownMessage, FileExpMessage, RegExpMessage, ScreenShotMessage,EventLogMode,DisablePoweredBy,ProxyServer,ProxyUsername,ProxyPassword,CacheUsername,CachePassword,SSLPolicy,Menus,Schedules.Name As Schedule, ComputerConfig.DefaultCultureCode,HeartbeatEnable,HeartbeatFrequency " &
                "from (ComputerConfig left join Schedules on Schedules.ScheduleID=ComputerConfig.ScheduleID) left join Computers on ComputerConfig.ComputerID=Computers.ComputerID where Computers.ComputerID = " & CStr(m_ComputerID)

            ' Computer properties come from a separate table keyed by computer id, with the same
            ' two-column shape as the template query.
            strSQL2 = "Select PropertyName, PropertyValue from ComputerConfigProperties where ComputerId = " & CStr(m_ComputerID)
            ' In computer mode the name group is hidden, the title shows the computer's name, and
            ' the property editing buttons are disabled, so the list is read-only here.
            gbxName.Visible = False
            MyBase.Text = modDBaseHelper.getComputerName(m_ComputerID) & " Config"
            ButtonAddProperty.Enabled = False
            ButtonClearProperty.Enabled = False
            ButtonManageProperties.Enabled = False
        Else
            ' Exits before any query runs; the context menu has already been rebuilt at this
            ' point.
            Exit Sub
        End If

        ' The query helper returns a DataSet; only its first table is read.
        Dim ds As System.Data.DataSet = objDB.ExecuteDataTable(strSQL)

        ' With no row returned, every settings control keeps its current state and the method goes
        ' on to the property list.
        If ds IsNot Nothing AndAlso ds.Tables.Item(0).Rows.Count > 0 Then
            ' If more than one row comes back, each later row overwrites the controls set by the
            ' one before it, so the last row wins.
            For Each row As System.Data.DataRow In ds.Tables.Item(0).Rows
                ' Most blocks below follow one pattern: a non-null column enables its editor,
                ' loads the value, and ticks the override checkbox beside it. A null column leaves
                ' those controls untouched rather than clearing them.
                With Me
                    .txtName.Text = row.Item("Name").ToString()

                    'Setup Scheduling for Agent
                    If row.IsNull("ReportFreq") = False Then
                        ' Frequency is loaded as text. Any value other than "300" also makes
                        ' Panel3 visible; Panel3 is never hidden here.
                        cbxFreq.Enabled = True
                        cbxFreq.Text = row.Item("ReportFreq").ToString()
                        If Not (cbxFreq.Text = "300") Then
                            Panel3.Visible = True
                        End If
                        chkFrequency.Checked = True
                    End If
                    If row.IsNull("UpdateTime") = False Then
                        cbxUDay.Enabled = True
                        cbxUTime.Enabled = True
                        cbxUWindow.Enabled = True
                        ' A schedule is packed into one date value: the month gives the day list
                        ' index, the day gives the window, and the full value feeds the time
                        ' picker. For example, a stored date in March on the 4th gives
                        ' SelectedIndex 2, window text "4", and that date's time of day.
                        cbxUDay.SelectedIndex = CDate(row.Item("UpdateTime")).Month - 1
                        cbxUWindow.Text = CDate(row.Item("UpdateTime")).Day
                        cbxUTime.Value = CDate(row.Item("UpdateTime"))
                        chkU.Checked = True
                    End If
                    If row.IsNull("SoftwareTime") = False Then
                        ' Only this year check converts the value to the server time zone first;
                        ' the month, day and time below are read from the raw value. A converted
                        ' year of 2008 ticks chkPatchReboot.
                        If modUtil.ToServerTZ(CDate(row.Item("SoftwareTime"))).Year = 2008 Then
                            chkPatchReboot.Checked = True
                        Else
                            chkPatchReboot.Checked = False
                        End If

                        ' While patch-reboot is ticked, the software schedule pickers are loaded
                        ' but left disabled.
                        If (chkPatchReboot.Checked = True) Then
                            cbxSDay.Enabled = False
                            cbxSTime.Enabled = False
                            cbxSWindow.Enabled = False
                        Else
                            cbxSDay.Enabled = True
                            cbxSTime.Enabled = True
                            cbxSWindow.Enabled = True
                        End If

                        cbxSDay.SelectedIndex = CDate(row.Item("SoftwareTime")).Month - 1
                        cbxSWindow.Text = CDate(row.Item("SoftwareTime")).Day
                        cbxSTime.Value = CDate(row.Item("SoftwareTime"))
                        chkS.Checked = True
                        ' The patch-reboot checkbox becomes usable only when a software time
                        ' exists.
                        chkPatchReboot.Enabled = True
                    End If
                    If row.IsNull("BackupTime") = False Then
                        cbxBDay.Enabled = True
                        cbxBTime.Enabled = True
                        cbxBWindow.Enabled = True
                        ' Uses the same month, day and time packing as the update schedule above.
                        cbxBDay.SelectedIndex = CDate(row.Item("BackupTime")).Month - 1
                        cbxBWindow.Text = CDate(row.Item("BackupTime")).Day
                        cbxBTime.Value = CDate(row.Item("BackupTime"))
                    End If
                    If row.IsNull("PatchTime") = False Then
                        cbxPDay.Enabled = True
                        cbxPTime.Enabled = True
                        cbxPWindow.Enabled = True
                        ' Uses the same month, day and time packing as the update schedule above.
                        cbxPDay.SelectedIndex = CDate(row.Item("PatchTime")).Month - 1
                        cbxPWindow.Text = CDate(row.Item("PatchTime")).Day
                        cbxPTime.Value = CDate(row.Item("PatchTime"))
                        chkP.Checked = True
                    End If
                    If row.IsNull("CacheDir") = False Then
                        txtCacheDir.Enabled = True
                        txtCacheDir.Text = row.Item("CacheDir").ToString()
                        chkCacheDir.Checked = True
                    End If
                    If row.IsNull("TempDir") = False Then
                        txtTempDir.Enabled = True
                        txtTempDir.Text = row.Item("TempDir").ToString()
                        chkTempDir.Checked = True
                    End If
                    If row.IsNull("CacheSoftware") = False Then
                        ' The stored integer is cast straight to CheckState, so 0 means Unchecked,
                        ' 1 Checked and 2 Indeterminate; the tri-state boxes below use the same
                        ' mapping.
                        chkCApps.CheckState = CType(row.Item("CacheSoftware"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("CachePatch") = False Then
                        chkCPatch.CheckState = CType(row.Item("CachePatch"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("CacheUpdate") = False Then
                        chkCUpdate.CheckState = CType(row.Item("CacheUpdate"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("AllowVNCDisable") = False Then
                        chkAllowVNC.CheckState = CType(row.Item("AllowVNCDisable"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("VNCMode") = False Then
                        cbxVNCMode.Enabled = True
                        ' The stored mode is used directly as a list index, so the combo's item
                        ' order must match the stored numbering. A value outside the item range
                        ' makes the ComboBox throw.
                        cbxVNCMode.SelectedIndex = CInt(row.Item("VNCMode"))
                        chkVNCMode.Checked = True
                    End If
                    If row.IsNull("RebootMode") = False Then
                        cbxReboot.Enabled = True
                        ' RebootMode carries two fields. The low two bits select the reboot
                        ' option, and the bits from 3 upward select the patch-reboot option. For
                        ' example, 13 (binary 1101) gives index 1 for each, and bit 2 is read by
                        ' neither.
                        cbxReboot.SelectedIndex = CInt(row.Item("RebootMode")) And 3
                        cbxPatchReboot.Enabled = True
                        cbxPatchReboot.SelectedIndex = CInt(row.Item("RebootMode")) >> 3
                        chkReboot.Checked = True
                    End If
                    ' A schedule id of 0 is treated like no schedule, and the first entry is
                    ' selected.
                    If row.IsNull("ScheduleID") = False AndAlso CInt(row.Item("ScheduleID")) > 0 Then
                        cbxSchedule.Enabled = True
                        ' Schedule items are stored as the name, a null character, then the id.
                        ' For example, a schedule "Nightly" with id 7 must appear as "Nightly" &
                        ' vbNullChar & "7" to be found.
                        If cbxSchedule.Items.Contains(row.Item("Schedule").ToString & vbNullChar & row.Item("ScheduleID").ToString) Then
                            cbxSchedule.SelectedIndex = cbxSchedule.Items.IndexOf(row.Item("Schedule").ToString & vbNullChar & row.Item("ScheduleID").ToString)
                        Else
                            ' A schedule missing from the combo, for example deleted or renamed,
                            ' falls back to the first entry instead of failing.
                            cbxSchedule.SelectedIndex = 0
                        End If

                    Else
                        cbxSchedule.SelectedIndex = 0
                    End If
                    If row.IsNull("BackupServer") = False Then
                        txtBackupSvr.Enabled = True
                        txtBackupSvr.Text = row.Item("BackupServer").ToString()
                        chkBackupSvr.Checked = True
                    End If
                    If row.IsNull("BackupUser") = False Then
                        txtBackupUser.Enabled = True
                        txtBackupUser.Text = row.Item("BackupUser").ToString()
                        chkBackupUser.Checked = True
                    End If
                    If row.IsNull("BackupPass") = False Then
                        txtBackupPass.Enabled = True
                        txtBackupPass.Text = row.Item("BackupPass").ToString()
                        chkBackupPass.Checked = True
                    End If
                    If row.IsNull("ServerAddress") = False Then
                        txtSvrAddress.Enabled = True
                        txtSvrAddress.Text = row.Item("ServerAddress").ToString()
                        chkSvrAddress.Checked = True
                    End If
                    ' Icon decoding failures are swallowed, so a corrupt blob simply leaves the
                    ' tray icon controls as they were.
                    Try
                        If row.IsNull("TrayIcon") = False Then
                            ' The tray icon is stored as raw icon-file bytes, which are wrapped in
                            ' a stream and converted to a bitmap for the picture box.
                            Dim byteArrayIn As Byte() = CType(row.Item("TrayIcon"), Byte())

                            If byteArrayIn.Length > 0 Then
                                Dim iconStream As New System.IO.MemoryStream(byteArrayIn)
                                pbxTray.Image = New System.Drawing.Icon(iconStream).ToBitmap()
                                pbxTray.Enabled = True
                                btnLoadIcon.Enabled = True
                                chkTrayIcon.Checked = True
                            Else
                                ' An empty, non-null blob is read as "no custom icon", and the
                                ' icon override is switched off explicitly.
                                pbxTray.Enabled = False
                                btnLoadIcon.Enabled = False
                                chkTrayIcon.Checked = False
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    If row.IsNull("TrayText") = False Then
                        ' Tray text also enables the icon picture box, even when no icon was
                        ' loaded.
                        pbxTray.Enabled = True
                        txtTrayText.Enabled = True
                        txtTrayText.Text = row.Item("TrayText").ToString()
                        chkTrayText.Checked = True
                    End If
                    If row.IsNull("SupportURL") = False Then
                        txtSupport.Enabled = True
                        txtSupport.Text = row.Item("SupportURL").ToString()
                        chkSupport.Checked = True
                    End If
                    If row.IsNull("NASDrive") = False Then
                        txtNASDrive.Enabled = True
                        txtNASDrive.Text = row.Item("NASDrive").ToString()
                        chkNASDrive.Checked = True
                    End If
                    If row.IsNull("ShowTicket") = False Then
                        chkShowSupport.CheckState = CType(row.Item("ShowTicket"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("Debuging") = False Then
                        chkDebug.CheckState = CType(row.Item("Debuging"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("HelpURL") = False Then
                        txtHelp.Enabled = True
                        txtHelp.Text = row.Item("HelpURL").ToString()
                        chkHelp.Checked = True
                    End If
                    If row.IsNull("ShowHelp") = False Then
                        chkShowHelp.CheckState = CType(row.Item("ShowHelp"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("CustomURL") = False Then
                        txtCustom.Enabled = True
                        txtCustomMenu.Enabled = True
                        ' CustomURL holds the menu caption and the target joined by "|". For
                        ' example, "Tools|x" gives caption "Tools" and target "x". A value without
                        ' "|" fills only the caption, and any pieces after the second are ignored.
                        Dim urlArr() As String = row.Item("CustomURL").ToString().Split("|"c)
                        If urlArr.Length > 0 Then
                            txtCustomMenu.Text = urlArr(0)
                        End If

                        If urlArr.Length > 1 Then
                            txtCustom.Text = urlArr(1)
                        End If

                        chkCustom.Checked = True
                    End If
                    If row.IsNull("ShowCustom") = False Then
                        chkShowCustom.CheckState = CType(row.Item("ShowCustom"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("ShowTray") = False Then
                        chkShowTray.CheckState = CType(row.Item("ShowTray"), System.Windows.Forms.CheckState)
                    End If
                    If row.IsNull("AddRemDesc") = False Then
                        txtAddRem.Enabled = True
                        txtAddRem.Text = row.Item("AddRemDesc").ToString()
                        chkAddRem.Checked = True
                    End If

                    'Customized Messages    
                    If row.IsNull("NewMessageText") = False Then
                        txtNewMessageText.Enabled = True
                        txtNewMessageText.Text = row.Item("NewMessageText").ToString()
                        chkNewMessageText.Checked = True
                    End If

                    If row.IsNull("NewRSSFeedText") = False Then
                        txtNewRSSFeedText.Enabled = True
                        txtNewRSSFeedText.Text = row.Item("NewRSSFeedText").ToString()
                        chkNewRSSFeedText.Checked = True
                    End If

                    If row.IsNull("EnableRSS") = False Then
                        chkEnableRSS.CheckState = CType(row.Item("EnableRSS"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("RSSFeedAddress1") = False Then
                        txtRSSFeedAddress1.Enabled = True
                        txtRSSFeedAddress1.Text = row.Item("RSSFeedAddress1").ToString()
                        chkRSSFeedAddress1.Checked = True
                    End If

                    If row.IsNull("RSSFeedAddress2") = False Then
                        txtRSSFeedAddress2.Enabled = True
                        txtRSSFeedAddress2.Text = row.Item("RSSFeedAddress2").ToString()
                        chkRSSFeedAddress2.Checked = True
                    End If

                    If row.IsNull("RSSFeedAddress3") = False Then
                        txtRSSFeedAddress3.Enabled = True
                        txtRSSFeedAddress3.Text = row.Item("RSSFeedAddress3").ToString()
                        chkRSSFeedAddress3.Checked = True
                    End If

                    If row.IsNull("RSSFeedAddress4") = False Then
                        txtRSSFeedAddress4.Enabled = True
                        txtRSSFeedAddress4.Text = row.Item("RSSFeedAddress4").ToString()
                        chkRSSFeedAddress4.Checked = True
                    End If

                    If row.IsNull("ShowTicketStatus") = False Then

                        chkShowTicketStatus.CheckState = CType(row.Item("ShowTicketStatus"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("BalloonTipTitleText") = False Then
                        txtBalloonTipTitleText.Enabled = True
                        txtBalloonTipTitleText.Text = row.Item("BalloonTipTitleText").ToString()
                        chkBalloonTipTitleText.Checked = True
                    End If

                    If row.IsNull("VNCConnectMessage") = False Then
                        txtVNCConnectMessage.Enabled = True
                        txtVNCConnectMessage.Text = row.Item("VNCConnectMessage").ToString()
                        chkVNCConnectMessage.Checked = True
                    End If

                    If row.IsNull("VerifyLookupEmail") = False Then
                        chkVerifyLookupEmail.CheckState = CType(row.Item("VerifyLookupEmail"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("TicketFromName") = False Then
                        txtTicketFromName.Enabled = True
                        txtTicketFromName.Text = row.Item("TicketFromName").ToString()
                        chkTicketFromName.Checked = True
                    End If

                    If row.IsNull("TicketSubjectName") = False Then
                        txtTicketSubjectName.Enabled = True
                        txtTicketSubjectName.Text = row.Item("TicketSubjectName").ToString()
                        chkTicketSubjectName.Checked = True
                    End If

                    If row.IsNull("TechConnectedTitle") = False Then
                        txtTechConnectedTitle.Enabled = True
                        txtTechConnectedTitle.Text = row.Item("TechConnectedTitle").ToString()
                        chkTechConnectedTitle.Checked = True
                    End If

                    If row.IsNull("SystemMessageTitle") = False Then
                        txtSystemMessageTitle.Enabled = True
                        txtSystemMessageTitle.Text = row.Item("SystemMessageTitle").ToString()
                        chkSystemMessageTitle.Checked = True
                    End If

                    If row.IsNull("ServiceTicketTitle") = False Then
                        txtServiceTicketTitle.Enabled = True
                        txtServiceTicketTitle.Text = row.Item("ServiceTicketTitle").ToString()
                        chkServiceTicketTitle.Checked = True
                    End If

                    If row.IsNull("InterruptUserWithChat") = False Then
                        chkInterruptUserWithChat.CheckState = CType(row.Item("InterruptUserWithChat"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("NewTechChatMessage") = False Then
                        txtNewTechChatMessage.Enabled = True
                        txtNewTechChatMessage.Text = row.Item("NewTechChatMessage").ToString()
                        chkNewTechChatMessage.Checked = True
                    End If

                    If row.IsNull("ChatTitle") = False Then
                        txtChatTitle.Enabled = True
                        txtChatTitle.Text = row.Item("ChatTitle").ToString()
                        chkChatTitle.Checked = True
                    End If

                    If row.IsNull("RestartLogoffMessage") = False Then
                        txtRestartLogoffMessage.Enabled = True
                        txtRestartLogoffMessage.Text = row.Item("RestartLogoffMessage").ToString()
                        chkRestartLogoffMessage.Checked = True
                    End If

                    If row.IsNull("NoExit") = False Then
                        chkNoExit.CheckState = CType(row.Item("NoExit"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("RegEditMode") = False Then
                        cbxRegEditMode.Enabled = True
                        ' Like VNCMode, these mode columns are used directly as combo indexes, so
                        ' the item order must follow the stored numbers.
                        cbxRegEditMode.SelectedIndex = CInt(row.Item("RegEditMode"))
                        chkRegEditMode.Checked = True
                    End If

                    If row.IsNull("FileExMode") = False Then
                        cbxFileExMode.Enabled = True
                        cbxFileExMode.SelectedIndex = CInt(row.Item("FileExMode"))
                        chkFileExMode.Checked = True
                    End If

                    If row.IsNull("ScreenShotMode") = False Then
                        cbxScreenShotMode.Enabled = True
                        cbxScreenShotMode.SelectedIndex = CInt(row.Item("ScreenShotMode"))
                        chkScreenShotMode.Checked = True
                    End If

                    If row.IsNull("WindowsUpdateMode") = False Then
                        cbxWindowsUpdateMode.Enabled = True
                        cbxWindowsUpdateMode.SelectedIndex = CInt(row.Item("WindowsUpdateMode"))
                        chkWindowsUpdateMode.Checked = True
                    End If

                    If row.IsNull("ShutdownMessage") = False Then
                        txtShutdownMessage.Enabled = True
                        txtShutdownMessage.Text = row.Item("ShutdownMessage").ToString()
                        chkShutdownMessage.Checked = True
                    End If

                    If row.IsNull("FileExpMessage") = False Then
                        txtFileExpMessage.Enabled = True
                        txtFileExpMessage.Text = row.Item("FileExpMessage").ToString()
                        chkFileExpMessage.Checked = True
                    End If

                    If row.IsNull("RegExpMessage") = False Then
                        txtRegExpMessage.Enabled = True
                        txtRegExpMessage.Text = row.Item("RegExpMessage").ToString()
                        chkRegExpMessage.Checked = True
                    End If

                    If row.IsNull("ScreenShotMessage") = False Then
                        txtScreenShotMessage.Enabled = True
                        txtScreenShotMessage.Text = row.Item("ScreenShotMessage").ToString()
                        chkScreenShotMessage.Checked = True
                    End If

                    If row.IsNull("EventLogMode") = False Then
                        cbxEventLogMode.Enabled = True
                        cbxEventLogMode.SelectedIndex = CInt(row.Item("EventLogMode"))
                        chkEventLogMode.Checked = True
                    End If

                    If row.IsNull("DisablePoweredBy") = False Then
                        chkDisablePoweredBy.CheckState = CType(row.Item("DisablePoweredBy"), System.Windows.Forms.CheckState)
                    End If

                    If row.IsNull("ProxyServer") = False Then
                        txtProxyServer.Enabled = True
                        txtProxyServer.Text = row.Item("ProxyServer").ToString()
                        chkProxyServer.Checked = True
                    End If

                    If row.IsNull("ProxyUsername") = False Then
                        txtProxyUser.Enabled = True
                        txtProxyUser.Text = row.Item("ProxyUsername").ToString()
                        chkProxyUser.Checked = True
                    End If

                    If row.IsNull("ProxyPassword") = False Then
                        txtProxyPass.Enabled = True
                        txtProxyPass.Text = row.Item("ProxyPassword").ToString()
                        chkProxyPass.Checked = True
                    End If

                    If row.IsNull("CacheUsername") = False Then
                        txtCacheUsername.Enabled = True
                        txtCacheUsername.Text = row.Item("CacheUsername").ToString()
                        chkCacheUsername.Checked = True
                    End If

                    If row.IsNull("CachePassword") = False Then
                        txtCachePassword.Enabled = True
                        txtCachePassword.Text = row.Item("CachePassword").ToString()
                        chkCachePassword.Checked = True
                    End If

                    If row.IsNull("SSLPolicy") = False Then
                        ' SSLPolicy is a bit set with one checkbox per bit: 1, 2, 4, 8 and 16. For
                        ' example, 5 ticks the expired and name boxes and clears the other three.
                        ChkSSL1Expired.Checked = (CInt(row.Item("SSLPolicy")) And 1) <> 0
                        ChkSSL2CA.Checked = (CInt(row.Item("SSLPolicy")) And 2) <> 0
                        ChkSSL3Name.Checked = (CInt(row.Item("SSLPolicy")) And 4) <> 0
                        ChkSSL4Revoke.Checked = (CInt(row.Item("SSLPolicy")) And 8) <> 0
                        ChkSSL16All.Checked = (CInt(row.Item("SSLPolicy")) And 16) <> 0
                        ChkSSL1Expired.Enabled = True
                        ChkSSL2CA.Enabled = True
                        ChkSSL3Name.Enabled = True
                        ChkSSL4Revoke.Enabled = True
                        ChkSSL16All.Enabled = True
                        chkSSLPolicy.Checked = True
                    End If

                    If row.IsNull("DefaultCultureCode") = False Then
                        ' The culture code goes through the form's language pack properties rather
                        ' than a control, so those properties decide how it is shown.
                        SelectedLanguagePack = row.Field(Of String)("DefaultCultureCode")
                        LanguagePackEnabled = True
                    End If

                    ' Either heartbeat column alone is enough to turn on the heartbeat override; a
                    ' missing column leaves its own control unchanged while both controls are
                    ' still enabled.
                    If row.IsNull("HeartbeatEnable") = False OrElse row.IsNull("HeartbeatFrequency") = False Then
                        If row.IsNull("HeartbeatEnable") = False Then HeartbeatTurnOnCheckBox.Checked = CBool(row.Item("HeartbeatEnable"))
                        If row.IsNull("HeartbeatFrequency") = False Then HeartbeatIntervalTextBox.Text = row.Item("HeartbeatFrequency").ToString()

                        HeartbeatTurnOnCheckBox.Enabled = True
                        HeartbeatIntervalTextBox.Enabled = True
                        HeartbeatSettingsCheckBox.Checked = True
                    End If

                    ' Both tray menu lists are emptied for each row, so menus never accumulate
                    ' across reloads.
                    trayMenus.AllMenuList.Items.Clear()
                    trayMenus.ActiveMenuList.Items.Clear()

                    If row.IsNull("Menus") = False AndAlso row.Item("Menus").ToString <> "" Then
                        ' Leading and trailing commas are trimmed before the menu string is
                        ' parsed. The same string is passed twice, once with True for the full
                        ' list and once with False for the active list.
                        trayMenus.AllMenuList.Items.AddRange(modMenus.getTrayMenuList(row.Item("Menus").ToString.Trim(","c), True).ToArray)
                        trayMenus.ActiveMenuList.Items.AddRange(modMenus.getTrayMenuList(row.Item("Menus").ToString.Trim(","c), False).ToArray)
                    Else
                        ' With no stored menus, only the full list is filled, from an empty
                        ' string, and the active list stays empty.
                        trayMenus.AllMenuList.Items.AddRange(modMenus.getTrayMenuList("", False).ToArray)
                    End If

                    ' Selecting the first entry gives the menu editor a current item whenever the
                    ' list has any.
                    If trayMenus.AllMenuList.Items.Count > 0 Then trayMenus.AllMenuList.SelectedIndex = 0
                End With
            Next
        End If
        ' Disposal is wrapped so that no exception from it, including when the query returned
        ' Nothing, stops the property list from loading.
        Try
            ds.Dispose()
        Catch
        End Try
        ds = Nothing

        ' The property query runs even when the settings query returned no row.
        Dim ds2 As System.Data.DataSet = objDB.ExecuteDataTable(strSQL2)
        ' Every PrepareListView call is matched by the FinishListView call below, which receives
        ' the state captured here.
        Dim stateListView As modListView.ListViewState = modListView.PrepareListView(lstProperties)

        If ds2 IsNot Nothing AndAlso ds2.Tables.Count > 0 AndAlso ds2.Tables.Item(0).Rows.Count > 0 Then
            For Each row2 As System.Data.DataRow In ds2.Tables.Item(0).Rows
                ' Items.Add returns the new ListViewItem: column 0 becomes the item text and
                ' column 1 becomes its first subitem.
                With lstProperties.Items.Add(row2.Item(0).ToString())
                    .BackColor = oColor
                    .SubItems.Add(row2.Item(1).ToString())
                End With

                ' Each row's color is derived from the previous row's, starting from the default
                ' Color value.
                oColor = modUtil.swapColor(oColor)
            Next
        End If

        ' Runs whether or not any property rows were added, so the list is always returned to its
        ' finished state.
        modListView.FinishListView(stateListView, True)

        Try
            ds2.Dispose()
        Catch
        End Try
        ds2 = Nothing

        ' Property names are filled in only for templates, and the call passes an empty string.
        If m_TemplateID > 0 Then
            FillInPropertyNames("")
        End If

        ' Disabled last, after every control has been set, so the freshly loaded state counts as
        ' unchanged and the next reload does not prompt.
        btnSave.Enabled = False
    End Sub

End Class
