' This code is the load and close handling for a per-computer console form. On load it restores
' the saved bounds, applies branding icons and a 24-hour picker format where needed, builds menus,
' loads data and alerts, and records the active user for this console. It then sends or offers the
' FastTalk command depending on the heartbeat and configuration settings. On closing it saves list
' layouts, stops the status timer, may offer to turn FastTalk off, saves the bounds of the form
' and its buttons, and reports the close to g_OpenWindows. getFlags decodes the computer's bitmask
' columns from computersHash into read-only checkboxes, menu states, m_bMaster and m_bProbe.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnBegin As System.Windows.Forms.Button
    Friend WithEvents btnInventory As System.Windows.Forms.Button
    Friend WithEvents btnBrowsers As System.Windows.Forms.Button
    Friend WithEvents btnNetwork As System.Windows.Forms.Button
    Friend WithEvents btnRedirectors As System.Windows.Forms.Button
    Friend WithEvents btnLabVnc As System.Windows.Forms.Button
    Friend WithEvents imgHardware As System.Windows.Forms.ImageList
    Friend WithEvents chkMaster As System.Windows.Forms.CheckBox
    Friend WithEvents btnEvvalin As System.Windows.Forms.Button
    Friend WithEvents dtpNextRun As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkLocalSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkProbe As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Database helper that closing uses to count running scripts and to look up the redirectors
    ''' table, so it must be set before the form closes.
    ''' </summary>
    Private objDB As db
    ''' <summary>
    ''' Row of computer values keyed by column name; load and getFlags read "HeartbeatEnable",
    ''' "flags" and "FeatureFlags" from it, so it must be filled before the form loads.
    ''' </summary>
    Friend computersHash As Hashtable

#Region "Private Variables"
    Private m_strTitle As String
    ''' <summary>
    ''' Shared by every instance of the form; load hands it to the chat control as ConsoleID and
    ''' stores it in g_ActiveUsers.
    ''' </summary>
    Private Shared m_ActiveUser As Integer
    ''' <summary>
    ''' Identifies the computer for the chat control, the MACs/Unix cache lookups and the
    ''' RunningScripts count on close.
    ''' </summary>
    Friend m_intComputerID As Integer
    Private m_bOffline As Boolean
    ''' <summary>
    ''' Together with m_bOffline, this decides whether load sends or offers FastTalk and whether
    ''' close offers to turn it off.
    ''' </summary>
    Private m_bFastTalk As Boolean
    ''' <summary>
    ''' Set by getFlags from flag bit 16; m_bProbe is set from bit 128.
    ''' </summary>
    Private m_bMaster As Boolean
    Private m_bProbe As Boolean
#End Region

#Region "Private Functions"

    Private Sub frmOutput_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Restores the bounds that setObjectBounds saved when the form last closed.
        Settings.getObjectBounds(Me)

        ' Branding entry 4 must hold an Icon; it replaces image slots 3 and 43 with 16x16
        ' thumbnails, and any failure is swallowed so the default images stay.
        If modMain.objConfig.Branding.ContainsKey(4) Then
            Try
                imgButtons.Images(3) = CType(modMain.objConfig.Branding.Item(4), Icon).ToBitmap().GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
                imgHardware.Images(43) = CType(modMain.objConfig.Branding.Item(4), Icon).ToBitmap().GetThumbnailImage(16, 16, Nothing, IntPtr.Zero)
            Catch
            End Try
        End If

        ' A short time pattern ending in "t" carries an AM/PM designator, as in "h:mm tt";
        ' otherwise the pickers switch to a 24-hour format, so 5:05 PM shows as 17:05.
        If Not System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
            dtpNextRun.CustomFormat = "MM/dd/yyyy HH:mm"
            dtpSNMPTrapsReceivedDateTo.CustomFormat = "MM/dd/yyyy HH:mm"
            dtpSNMPTrapsReceivedDateFrom.CustomFormat = "MM/dd/yyyy HH:mm"

            dtpNextRun.CustomFormat = "MM/dd/yyyy HH:mm"
            dtpNextRun.CustomFormat = "MM/dd/yyyy HH:mm"
        End If

        ' Drag-and-drop is turned on only when the form is not an MDI child.
        If MdiParent Is Nothing Then
            AllowDrop = True
        End If

        ltChat.ComputerID = m_intComputerID
        ltChat.ConsoleID = m_ActiveUser

        ' Menus are built before RefreshDisplay loads data, and the status bar names each step; an
        ' exception here silently skips the rest of this block, while fillAlerts has its own
        ' handler so its failure does not.
        Try
            barStatus.Text = "Building Menus"
            buildMenus()

            barStatus.Text = "Loading Data"

            RefreshDisplay(False)

            Try
                barStatus.Text = "Filling Alert Info"
                fillAlerts()
            Catch ex As Exception
            End Try

            Loaded = False


        Catch ex As Exception
        End Try

        Try
            ' Computers found in the MACs or Unix cache start in "/tmp/" as their current
            ' directory.
            If objCache.MACs.Contains(m_intComputerID) Or objCache.Unix.Contains(m_intComputerID) Then
                txtCurrentDirectory.Text = "/tmp/"
            End If
        Catch ex As Exception
        End Try

        ' The title is replaced by m_strTitle unless QAMode is set; QAMode counts as "False" when
        ' it is not configured.
        If Not CBool(objConfig.Prop("QAMode", "False")) Then
            Text = m_strTitle
        End If

        ' If this console doesn't already have a user, assign them the current one.
        Try
            ' The form's Tag keys the console: the first open records m_ActiveUser, and later
            ' opens reuse the stored value as the user combo's index, so it must be a valid index.
            If Not g_ActiveUsers.ContainsKey(Tag) Then
                g_ActiveUsers.Add(Tag, m_ActiveUser)
            Else
                cbxUserName.SelectedIndex = CInt(g_ActiveUsers.Item(Tag))
            End If
        Catch
        End Try

        Try
            Cursor = Cursors.Default

            ' FastTalk is considered only when heartbeat is not enabled (HeartbeatEnable not 1) or
            ' the config forces it, and only when it is off and the computer is online;
            ' AutoFastTalk sends the command at once, while ShowFastTalk asks first.
            If CInt(computersHash("HeartbeatEnable")) <> 1 OrElse objConfig.HBForceFasTalk Then
                If CBool(objConfig.Windows("AutoFastTalk")) And Not m_bFastTalk And Not m_bOffline Then
                    sendCommand(ComputerID, RemoteCommandIDs.FastTalk, "1", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                ElseIf CBool(objConfig.Windows("ShowFastTalk")) And Not m_bFastTalk And Not m_bOffline Then
                    Dim msgReturned As MsgBoxResult = MsgBox("[ FasTalk is currently DISABLED ]" & vbCrLf & vbCrLf & _
                                                             "  Enabling FasTalk will increase the rate in which the remote PC " & vbCrLf & _
                                                             "  will communicate back to the EvvaLin Collection Server. " & vbCrLf & _
                                                             "  ( This warning can be turned off from the Options Window. ) " & vbCrLf & vbCrLf & _
                                                             "    * Enable FasTalk Now?", MsgBoxStyle.YesNo, "Enable FasTalk?")
                    If msgReturned = MsgBoxResult.Yes Then
                        sendCommand(ComputerID, RemoteCommandIDs.FastTalk, "1", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                    End If
                End If
            End If

            tabClients.SelectedTab = tabWelcome
            ' BeginInvoke queues FillGauges on the UI thread, so it runs after this handler
            ' returns.
            BeginInvoke(New MethodInvoker(AddressOf FillGauges))
        Catch ex As Exception
        Finally
            ' Runs even when an earlier step fails, so the form is always shown with its layout
            ' resumed.
            ResumeLayout()
            Visible = True
        End Try

        Loaded = True
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for 100 ms and then focuses the form; errors are ignored.
    ''' </summary>
    Private Sub DeselectText()
        Try
            Thread.Sleep(100)
            Focus()
        Catch
        End Try
    End Sub

    Private Sub frmOutput_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.FormClosing
        Try

            ' Saves each list's layout and then releases the status timer; one failure skips the
            ' remaining saves and the timer cleanup.
            Try
                llvApplicationLog.SaveListInfo() : llvOtherLogs.SaveListInfo()
                llvSecurityLog.SaveListInfo() : llvSyslogLog.SaveListInfo()
                llvSystemLog.SaveListInfo() : llvWUpdateLog.SaveListInfo()
                lstSoftware.SaveListInfo()

                tmrStatus.Stop()
                tmrStatus.Dispose()
                tmrStatus = Nothing
            Catch
            End Try

            ' The FastTalk prompt is considered only when the count of running scripts for this
            ' computer is below 1.
            If CInt(objDB.GetValue("Select Count(*) From RunningScripts Where ComputerID=" & m_intComputerID, "-9999")) < 1 Then
                ' With AutoFastTalk on, nothing is asked; only ShowFastTalk with FastTalk enabled
                ' brings up the prompt.
                If CBool(objConfig.Windows("AutoFastTalk")) And m_bFastTalk Then
                ElseIf CBool(objConfig.Windows("ShowFastTalk")) And m_bFastTalk Then
                    Dim msgReturned As MsgBoxResult = MsgBox("[ FasTalk is currently ENABLED ]" & vbCrLf & vbCrLf & _
                                                             "  When you are done using the computer disable fasTalk to decrease the load on the server. " & vbCrLf & _
                                                             "  ( This warning can be turned off from the Options Window. ) " & vbCrLf & vbCrLf & _
                                                             "    * Disable FasTalk Now?", MsgBoxStyle.YesNo, "Enable FasTalk?")

                    If msgReturned = MsgBoxResult.Yes Then
                        Try
                            ' Reuses the FastTalk button's click handler to turn FastTalk off,
                            ' passing the closing event's arguments.
                            btnFastTalk_Click(btnFasTalk, e) ' Disable FasTalk
                        Catch
                        End Try
                    End If
                End If
            End If

        Catch

        End Try

        ' The btnLabVnc bounds are saved only when the redirectors table has a row with that name;
        ' the other buttons are saved every time.
        Settings.setObjectBounds(Me)
        If Not ("0".Equals(objDB.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0"))) Then
            Settings.setObjectBounds(btnLabVnc)
        End If
        Settings.setObjectBounds(btnInventory)
        Settings.setObjectBounds(btnEvvalin)
        Settings.setObjectBounds(btnFasTalk)
        Settings.setObjectBounds(btnRedirectors)
        Settings.setObjectBounds(btnRefresh)
        Settings.setObjectBounds(btnShowHistory)
        Settings.setObjectBounds(btnNetwork)
        Settings.setObjectBounds(btnBegin)
        Settings.setObjectBounds(btnBrowsers)

        ' Reports the close to g_OpenWindows, with this form as the sender.
        g_OpenWindows.Close(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Decodes the flag bits: 1 FastTalk, 4 locked down, 64 local system, 128 probe, 1024 reboot,
    ''' 2048 virtual machine, 4096 virtual host and 16384 tunnels. For example, flags = 1029
    ''' (1024+4+1) checks FastTalk, LockedDown and Reboot.
    ''' </summary>
    Private Sub getFlags()
        Try
            ' An empty value skips decoding; a non-numeric value throws at CInt and is logged
            ' below.
            If computersHash("flags").ToString <> "" Then
                Dim flags As Integer = CInt(computersHash("flags"))
                chkFastTalk.Checked = ((flags And 1) <> 0)
                chkFastTalk.Enabled = False
                chkLockedDown.Checked = ((flags And 4) <> 0)
                chkLockedDown.Enabled = False
                chkVirtualMachine.Checked = ((flags And 2048) <> 0)
                chkVirtualMachine.Enabled = False
                chkVirtualHost.Checked = ((flags And 4096) <> 0)
                chkVirtualHost.Enabled = False
                chkTunnels.Checked = ((CInt(computersHash("flags")) And 16384) <> 0)
                chkTunnels.Enabled = False
                chkReboot.Checked = ((CInt(computersHash("flags")) And 1024) <> 0)
                chkReboot.Enabled = False
                chkProbe.Checked = ((CInt(computersHash("flags")) And 128) <> 0)
                ' The probe box becomes enabled only when its bit is set, and this code never
                ' disables it; Tag keeps each box's state as loaded.
                If chkProbe.Checked Then chkProbe.Enabled = True
                chkProbe.Tag = chkProbe.CheckState
                chkLocalSystem.Checked = ((CInt(computersHash("flags")) And 64) <> 0)
                chkLocalSystem.Tag = chkLocalSystem.CheckState

                ' The menus may be Nothing. When they exist, item 1 of mnuEventLogs and items 4
                ' (LockDown) and 5 (Disable LockDown) of mnuProcess must be present.
                If mnuEventLogs IsNot Nothing Then
                    ' Bit 8 sets or clears the check mark on event-log menu item 1.
                    If ((CInt(computersHash("flags")) And 8) <> 0) Then
                        mnuEventLogs.MenuItems.Item(1).Checked = True
                    Else
                        mnuEventLogs.MenuItems.Item(1).Checked = False
                    End If
                End If
                If mnuProcess IsNot Nothing Then
                    ' Bit 4, the same bit as locked down, switches the text of menu item 4 between
                    ' "Update LockDown" and "LockDown".
                    If ((CInt(computersHash("flags")) And 4) <> 0) Then
                        mnuProcess.MenuItems.Item(4).Text = "Update LockDown"
                        mnuProcess.MenuItems.Item(5).Enabled = True
                    Else
                        mnuProcess.MenuItems.Item(4).Text = "LockDown"
                        mnuProcess.MenuItems.Item(5).Enabled = True
                    End If
                End If

                ' Bit 16 marks this computer as master, drawing the checkbox text in white and
                ' setting m_bMaster.
                If ((CInt(computersHash("flags")) And 16) <> 0) Then
                    chkMaster.ForeColor = Color.White
                    m_bMaster = True
                Else
                    chkMaster.ForeColor = Color.Black
                    m_bMaster = False
                End If

                ' Bit 32768 draws the tunnels checkbox text in white.
                If ((CInt(computersHash("flags")) And 32768) <> 0) Then
                    chkTunnels.ForeColor = Color.White
                Else
                    chkTunnels.ForeColor = Color.Black
                End If

                m_bProbe = ((CInt(computersHash("flags")) And 128) <> 0)

            End If

            ' FeatureFlags bits 4 and 16 are tested on their own; mask 18 (2+16) checks
            ' chkTunnelVPN when either bit 2 or bit 16 is set.
            If computersHash("FeatureFlags").ToString <> "" Then
                chkHPiLO.Checked = ((CInt(computersHash("FeatureFlags")) And 4) <> 0)
                chkProcessFilter.Checked = ((CInt(computersHash("FeatureFlags")) And 16) <> 0)
                chkTunnelVPN.Checked = ((CInt(computersHash("FeatureFlags")) And 18) <> 0)
            End If
        Catch ex As Exception
            ' Any error is logged with its message, and the remaining flags are left as they were.
            LogEvent("Set Computer Flags Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has the event-handler signature so it can be wired to a menu or control event; it expands
    ''' every node of treeRSOP.
    ''' </summary>
    Public Sub ExpandAll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        treeRSOP.ExpandAll()
    End Sub

    Public Sub CollapseAll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        treeRSOP.CollapseAll()
    End Sub
#End Region

End Class
