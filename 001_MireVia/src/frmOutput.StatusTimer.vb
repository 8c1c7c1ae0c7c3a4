' Drives the per-computer output window's context menus and its status countdown. The menu
' handlers act on the clicked item's text: some show or hide a panel button and its splitter, some
' start LabVNC or a VNC viewer, and the rest copy list details or open cross-reference and
' template windows. tmrStatus_Tick works out how long until the computer's next expected check-in,
' re-reads LastContact and Flags from the computers table around that moment, and writes a
' countdown or an offline notice to the status bar. The m_Next* strings, m_LastStatusRead and the
' fast-talk, master and offline flags carry over between ticks, so each tick builds on what the
' last one left.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Imports Interfaces.Common
Imports EvvaLinCommon

Imports MySql.Data.MySqlClient
Imports DevExpress.XtraGrid

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database object used only by the status timer's LastContact/Flags query.
    ''' </summary>
    Dim objDBTimer As db
    Dim m_FastTalkIMG As Integer
    ''' <summary>
    ''' The countdown is kept as strings, so the tick compares it as text ("0", "-30"), not as
    ''' numbers.
    ''' </summary>
    Dim m_NextUpdateMinutes As String
    Dim m_NextUpdateSeconds As String
    Dim m_bLockDown As Boolean
    Dim Tunnel As ucNewTunnel
    ''' <summary>
    ''' Time of the last Flags/LastContact read, which limits how often the tick goes to the
    ''' database; it starts at Date.MinValue, so the first focused tick always reads.
    ''' </summary>
    Dim m_LastStatusRead As Date

    Friend WithEvents splitBar_Inventory As System.Windows.Forms.Splitter
    Friend WithEvents splitBar_Browsers As System.Windows.Forms.Splitter
    Friend WithEvents splitBar_Network As System.Windows.Forms.Splitter
    Friend WithEvents splitBar_Redirectors As System.Windows.Forms.Splitter
    Friend WithEvents lstStartup As System.Windows.Forms.ListView
    Friend WithEvents tabShadow As System.Windows.Forms.TabPage
    Friend WithEvents tabJobs As System.Windows.Forms.TabPage
    Friend WithEvents lstSPHistory As System.Windows.Forms.ListView
    Friend WithEvents lstSPJobs As System.Windows.Forms.ListView

    ''' <summary>
    ''' Chooses an action from the clicked item's Text, so a menu caption change breaks its case
    ''' here. Toggle cases set a button and splitter for toggleButtons at the end, while the other
    ''' cases act directly and return early. Any exception is discarded.
    ''' </summary>
    Private Sub MenuHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objMenu As MenuItem
            Dim objSplitBar As Splitter
            objMenu = CType(sender, MenuItem)
            objSplitBar = Nothing

            Dim objButton As Button = Nothing
            Select Case objMenu.Text
                Case "Refresh"
                    objButton = btnRefresh
                    objSplitBar = splitBar_Refresh
                Case "FastTalk", "FasTalk"
                    objButton = btnFasTalk
                    objSplitBar = splitBar_FastTalk
                Case "History"
                    objButton = btnShowHistory
                    objSplitBar = splitBar_History
                Case "Inventory"
                    objButton = btnInventory
                    objSplitBar = splitBar_Inventory
                Case "Browsers"
                    objButton = btnBrowsers
                    objSplitBar = splitBar_Browsers
                Case "Network"
                    objButton = btnNetwork
                    objSplitBar = splitBar_Network
                Case "ReDirectors"
                    objButton = btnRedirectors
                    objSplitBar = splitBar_Redirectors
                Case "EvvaLin"
                    objButton = btnEvvalin
                    objSplitBar = splitBar_EvvaLin
                Case "Prompt for Address"
                    objMenu.Checked = Not objMenu.Checked
                    Exit Sub
                ' Only the check mark changes here; other code reads the Checked state when it
                ' connects.
                Case "Use Local LabVNC(Skip Redirector)"
                    objMenu.Checked = Not objMenu.Checked
                    Exit Sub
                Case "Direct Redirection(Local Redirector)"
                    objMenu.Checked = Not objMenu.Checked
                    ' Keeps item 5 of the Redirectors button's menu checked the same way as this
                    ' item.
                    btnRedirectors.ContextMenu.MenuItems(5).Checked = objMenu.Checked
                    Exit Sub
                Case "LabVNC to Computer"
                    objButton = btnLabVnc
                    ' The button's Tag is swapped to the current computer ID for both sendCommand
                    ' calls and put back afterwards, so the button keeps its usual target.
                    Dim useTag As Object = objButton.Tag
                    objButton.Tag = m_intComputerID
                    ' Clearing item 1 of the button's menu before sending means the command goes
                    ' out without that option set.
                    objButton.ContextMenu.MenuItems(1).Checked = False
                    sendCommand(
                        btnLabVnc,
                        e
                    )
                    sendCommand(
                        sender,
                        e
                    )

                    objButton.Tag = useTag
                    Exit Sub
                Case "LabVNC to Users Session"
                    objButton = btnLabVnc
                    Dim windowsTag As Object = objButton.Tag
                    'Save the tag incase we are LabVNCing to a Computer and not the Users Session...
                    objButton.Tag = m_intComputerID

                    'Mark this item as Checked on the Users Screen
                    'that way when we call the command it knows 
                    'we want the users session, not the computer
                    objMenu.Checked = True

                    'This will send the users screen command
                    sendCommand(
                        sender,
                        e
                    )
                    'and this will update the icon...
                    sendCommand(
                        btnLabVnc,
                        e
                    )

                    objButton.Tag = windowsTag
                    Exit Sub
                Case "VNC to Computers Local IP(direct)"
                    Dim VNCViewerExe As String = "vncviewer.exe"
                    ' The viewer name is picked by later lines overriding earlier ones: the
                    ' default, then the setting, then mobile or MAC computers, which win over the
                    ' setting.
                    If My.Settings.AltVNCViewer Then VNCViewerExe = "vncview41.exe"
                    If objCache.Mobiles.Contains(m_intComputerID) OrElse objCache.MACs.Contains(m_intComputerID) Then VNCViewerExe = "vncview33.exe"
                    Try
                        If Not File.Exists(Application.StartupPath & "\" & VNCViewerExe) Then
                            ' If the viewer is not next to the application, it is extracted there;
                            ' an extraction failure is ignored and RunProcess is still tried.
                            modFileIO.ExtractFile(VNCViewerExe, Application.StartupPath, False)
                        End If
                    Catch
                    End Try
                    ' The viewer's command line is the configured VNCOptions followed by the
                    ' computer's LocalAddress from computersHash.
                    RunProcess(Application.StartupPath & "\" & VNCViewerExe, objConfig.Windows("VNCOptions").ToString & " " & computersHash("LocalAddress").ToString)

                    Exit Sub
                Case "VNC to Computers Router IP(direct)"
                    Dim VNCViewerExe As String = "vncviewer.exe"
                    If My.Settings.AltVNCViewer Then VNCViewerExe = "vncview41.exe"
                    If objCache.Mobiles.Contains(m_intComputerID) OrElse objCache.MACs.Contains(m_intComputerID) Then VNCViewerExe = "vncview33.exe"
                    Try
                        If Not File.Exists(Application.StartupPath & "\" & VNCViewerExe) Then
                            modFileIO.ExtractFile(VNCViewerExe, Application.StartupPath, False)
                        End If

                    Catch
                    End Try
                    ' Same launch as the local-IP case, but it connects to RouterAddress.
                    RunProcess(Application.StartupPath & "\" & VNCViewerExe, objConfig.Windows("VNCOptions").ToString & " " & computersHash("RouterAddress").ToString)

                    Exit Sub
            End Select

            If Not objButton Is Nothing Then
                ' After the toggle, the menu check follows the button's visibility, so the check
                ' mark always matches what is on screen.
                toggleButtons(objButton, objSplitBar)
                objMenu.Checked = objButton.Visible
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enables the first item of the popup only when the list it opened over has at least one
    ''' selected row; other source controls leave it unchanged.
    ''' </summary>
    Private Sub SensorMenu_PopUp(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ContextMenu Then
            If TypeOf DirectCast(sender, ContextMenu).SourceControl Is ListView Then
                DirectCast(sender, ContextMenu).MenuItems(0).Enabled = (CType(DirectCast(sender, ContextMenu).SourceControl, ListView).SelectedItems.Count > 0)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the second column (SubItems(1)) of the first selected row to the clipboard; nothing
    ''' happens with no selection or with a source that is not a ListView.
    ''' </summary>
    Private Sub Copy2Clip(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim objMenu As MenuItem

            objMenu = CType(sender, MenuItem)

            Select Case objMenu.Text
                Case "Copy Details"
                    Dim objListView As Control = objMenu.GetContextMenu.SourceControl
                    If TypeOf objListView Is ListView Then

                        If CType(objListView, ListView).SelectedItems.Count > 0 Then
                            Dim strDetails As String

                            strDetails = CType(objListView, ListView).SelectedItems(0).SubItems(1).Text

                            Clipboard.SetDataObject(strDetails)
                        End If
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EditConfig(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Opens the templates window for this computer; the other arguments are passed as
            ' Nothing or 0.
            objFrmMain.OpenWindow_Templates(Nothing, Nothing, 0, m_intComputerID)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a cross-reference window for the list the menu was opened on. The list's Name gives
    ''' the view type, and the menu text gives the scope 0, 1 or 2.
    ''' </summary>
    Private Sub CrossReference(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim objMenu As MenuItem

            objMenu = CType(sender, MenuItem)
            Dim objListView As Control = objMenu.GetContextMenu.SourceControl
            If TypeOf objListView Is ListView Then
                Dim objCrossRef As frmCrossRef
                Dim lstView As ListView
                Dim strViewType As String

                lstView = CType(objListView, ListView)
                objCrossRef = New frmCrossRef
                ' Lists other than the three named ones pass an empty view type.
                strViewType = ""
                Select Case lstView.Name
                    Case "lstStartup"
                        strViewType = "autostartup"
                    Case "lstProcesses"
                        strViewType = "processes"
                    Case "lstPorts"
                        strViewType = "computers"
                End Select

                Select Case objMenu.Text
                    Case "This Location"
                        objCrossRef.displayData(lstView, m_intComputerID, strViewType, 0)
                    Case "This Client"
                        objCrossRef.displayData(lstView, m_intComputerID, strViewType, 1)
                    Case "All Clients"
                        objCrossRef.displayData(lstView, m_intComputerID, strViewType, 2)
                End Select

                ' The window is shown even if the menu text matched none of the three scopes.
                objCrossRef.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs each tick: it may read the computer's status from the database, then shows the
    ''' countdown. It does nothing while the form lacks focus, and it re-enables itself at
    ''' EnableTimer on every path that gets past the focus check.
    ''' </summary>
    Private Sub tmrStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        Try

            If Me.IsDisposed OrElse Not ContainsFocus Then Exit Sub
            ' The timer is turned off for the rest of the tick so a slow database read cannot
            ' overlap with the next tick.
            tmrStatus.Enabled = False

            ShowTipToUser("ComputerWelcome", My.Resources.tipComputerWelcome)


            Try
                'Make Sure we have a tunnel if there is one.
                If CBool(objConfig.Prop("NewTunnels", "False")) Then
                    ' The tunnel key is built from TunnelID, user name, computer name and ID; a
                    ' matching entry adds one ucNewTunnel to the status bar, and no match removes
                    ' and disposes it.
                    If Tunnels.ContainsKey("Tunnel_" & TunnelID & "_" & objConfig.Username & "_" & getComputerName(ComputerID) & "_" & ComputerID) Then
                        ' Only one tunnel control is created per form; later ticks reuse it.
                        If Tunnel Is Nothing Then
                            Tunnel = New ucNewTunnel("", ComputerID, "Tunnel_" & TunnelID & "_" & objConfig.Username & "_" & getComputerName(ComputerID) & "_" & ComputerID)
                            Tunnel.Dock = DockStyle.Right
                            Tunnel.Cursor = Cursors.Hand
                            barStatus.Controls.Add(Tunnel)
                            Tunnel.Tag = ComputerID
                            Tunnel.Timer1.Start()
                        End If
                    Else
                        barStatus.Controls.Remove(Tunnel)
                        If Tunnel IsNot Nothing Then Tunnel.Timer1.Stop() : Tunnel.Dispose()
                        Tunnel = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try


            ' Date.Parse below raises if the Tag is not a date, and the outer Catch then shows the
            ' "Last Status Missing" message.
            Dim strLastRunStatus As String = txtLastContact.Tag.ToString
            Dim objDiff As Long
            Dim intSeconds As Integer

            ' The expected check-in interval is 5 seconds in fast-talk mode, 30 seconds for master
            ' or probe computers, and otherwise the update interval in minutes times 60.
            If m_bFastTalk = True Then
                intSeconds = 5
            ElseIf (m_bMaster Or m_bProbe) Then
                intSeconds = 30
            Else
                intSeconds = (m_intUpdateInterval * 60)
            End If

            ' Seconds until the next expected contact: last contact plus the interval minus now.
            ' Example: last contact 10:00:00, a 5-minute interval (300 s) and now 10:03:20 give
            ' 100, shown as 1 minute 40 seconds.
            objDiff = CLng(Date.Parse(strLastRunStatus).AddSeconds(intSeconds).Subtract(LTNow(False)).TotalSeconds)
            ' Mod and \ both keep the sign, so an overdue computer shows negative parts: -45 gives
            ' seconds "-45" and minutes "0".
            m_NextUpdateSeconds = CStr(objDiff Mod 60)
            m_NextUpdateMinutes = CStr(CInt(objDiff) \ 60)

            ' A computer is offline once minutes falls below -16, which with truncating division
            ' means at least 1020 seconds overdue (-1020 \ 60 = -17).
            If CInt(m_NextUpdateMinutes) < -16 Then
                m_bOffline = True
            Else
                m_bOffline = False
            End If


            'If a Screen Shot or MsgBox TAsk is running dont re-run.
            If (Now.Subtract(m_LastStatusRead).TotalSeconds > 30) AndAlso (Not m_Refreshing) Then
                'm_LastStatusRead will still be <> Now if the Timer didnt call it...(as we set m_LastStatusRead=now in the timer)..
                'if the windows is doing a refresh then there is no point
                'doing it again, wait until the process is complete before changing the time of the
                'next thing.
            Else
                If m_bOffline OrElse m_Refreshing Then GoTo ShowStatus
                ' When the minutes part is "0" or "1" (near or just past the due time), the listed
                ' second values force a read. Example: 90 seconds left gives "1" and "30", which
                ' forces a read.
                If m_NextUpdateMinutes = "0" OrElse m_NextUpdateMinutes = "1" Then
                    Select Case m_NextUpdateSeconds
                        Case "-30"
                            GoTo CheckStatus
                        Case "-1"
                            GoTo CheckStatus
                        Case "-3"
                            GoTo CheckStatus
                        Case "-4"
                            GoTo CheckStatus
                        Case "-6"
                            GoTo CheckStatus
                        Case "-10"
                            GoTo CheckStatus
                        Case "-15"
                            GoTo CheckStatus
                        Case "-30"
                            GoTo CheckStatus
                        Case "-45"
                            GoTo CheckStatus
                        Case "-59"
                            GoTo CheckStatus
                        Case "30"
                            GoTo CheckStatus
                    End Select
                End If
                ' A read also happens when the seconds part is exactly "0"; every other value only
                ' redraws the status.
                If m_NextUpdateSeconds <> "0" Then GoTo ShowStatus
            End If
CheckStatus:

            Dim objStatusTable As Hashtable

            ' Reads LastContact and Flags for this computer; ComputerSetDate is given the new
            ' LastContact.
            objStatusTable = objDBTimer.GetValuesTable("select LastContact,Flags from computers where computerID = '" & m_intComputerID & "'", True)
            ComputerSetDate(objStatusTable("LastContact").ToString, Me)

            computersHash("flags") = CInt(objStatusTable("Flags"))

            ' Flag bits: 4 is lockdown, 1 is fast talk and 16 is master. A flag cleared in the
            ' database turns the mode off on this tick.
            m_bLockDown = ((4 And CInt(objStatusTable("Flags"))) <> 0)
            m_bFastTalk = ((1 And CInt(objStatusTable("Flags"))) <> 0)
            m_bMaster = ((16 And CInt(objStatusTable("Flags"))) <> 0)

            objStatusTable = Nothing

            ' Marks the read time so the 30-second check above limits later reads.
            m_LastStatusRead = Now
            strLastRunStatus = txtLastContact.Tag.ToString
            ' If the refreshed Tag is not a date, the display is skipped and the timer is only
            ' re-enabled.
            If strLastRunStatus IsNot Nothing AndAlso IsDate(strLastRunStatus) Then


                If m_bFastTalk = True Then
                    intSeconds = 5
                ElseIf (m_bMaster Or m_bProbe) Then
                    intSeconds = 30
                Else
                    intSeconds = (m_intUpdateInterval * 60)
                End If

                objDiff = CLng(Date.Parse(strLastRunStatus).AddSeconds(intSeconds).Subtract(LTNow(False)).TotalSeconds)
                ' The countdown is recomputed with the new flags, and the seconds shown are moved
                ' ahead by 2.
                m_NextUpdateSeconds = CStr((objDiff Mod 60) + 2)
                m_NextUpdateMinutes = CStr(CInt(objDiff) \ 60)

                If CInt(m_NextUpdateMinutes) < -16 Then
                    m_bOffline = True
                Else
                    m_bOffline = False
                End If
            Else
                GoTo EnableTimer
            End If
ShowStatus:

            ' Offline status takes priority over the countdown; the fast-talk icon is not changed
            ' while offline.
            If (m_bOffline) Then
                ComputerStatusBar("Not Connected", Me)

            Else
                Try
                    ComputerStatusBar("Next Status " & m_NextUpdateMinutes & " minute(s) : " & addZero(m_NextUpdateSeconds) & " seconds", Me)
                Catch
                End Try

                Try
                    ' In fast-talk mode the icon steps on each tick, and m_FastTalkInterval counts
                    ' 5, 4, 3, 2, 1 and then wraps back to 5.
                    If (m_bFastTalk) Then
                        cycleFastTalkIMG()

                        m_FastTalkInterval -= 1

                        If (m_FastTalkInterval = 0) Then
                            m_FastTalkInterval = 5
                        End If
                    Else
                        ' Outside fast talk the icon goes back to image 0, if the image list has
                        ' any.
                        m_FastTalkIMG = 0
                        m_FastTalkInterval = 5
                        If imgFastTalk.Images.Count <> 0 Then btnFasTalk.Image = imgFastTalk.Images(m_FastTalkIMG)
                    End If
                Catch
                End Try
            End If
        Catch ex As Exception
            ' Reached when the last-contact Tag cannot be parsed or any step above raises outside
            ' its own inner Try.
            ComputerStatusBar("Last Status Missing, Computer has yet to Connect", Me)
        End Try
EnableTimer:
        ' Always runs after the Try, so the timer restarts after the error message too.
        tmrStatus.Enabled = True
    End Sub

    ''' <summary>
    ''' Callback for a System.Threading timer passed in a clsTimerState. It stops that timer and
    ''' then restarts it with a 1000 ms delay and period, so the next callback is one second after
    ''' this one. Failures are logged.
    ''' </summary>
    Private Sub Update_Status(ByVal state As Object)
        Try
            Dim tst As clsTimerState = CType(state, clsTimerState)
            Try
                tst.myTimer.Change(Timeout.Infinite, Timeout.Infinite)
            Catch
            End Try

            Try
                tst.myTimer.Change(1000, 1000)
            Catch
            End Try

            tst = Nothing
        Catch ex As Exception
            g_Logger.LogEventHandler("OutPut Timer Main ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first computer ID given is kept in m_intComputerID; later calls change just the
    ''' screenshot's Tag and request.
    ''' </summary>
    Friend Sub displayData(ByVal computerID As Integer)
        Me.Cursor = Cursors.AppStarting
        If m_intComputerID = 0 Then
            m_intComputerID = computerID
        End If
        pbxScreenShot.Tag = computerID
        pbxScreenShot.Image = Nothing

        ' The screenshot is not fetched on a slow link, and the picture stays blank.
        If (Not objConfig.SlowLink) Then
            barStatus.Text = "Getting Screenshot"
            getScreenShot(computerID, 0)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the backup jobs and history lists unless LT_HideLegacyLTBackup is "1". When
    ''' tabJobs.Tag is 0 the lists are filled and the tab is enabled; otherwise the tab is disabled
    ''' and the panel is shown.
    ''' </summary>
    Friend Sub fillShadowProtect()
        Try
            If (Not objConfig.Prop("LT_HideLegacyLTBackup", "0").Equals("1")) Then
                If CInt(tabJobs.Tag) = 0 Then
                    ' Maps numeric status codes 1 to 13 to names by array index; a code of 0 or 14
                    ' gives Nothing, and any code above 14 raises and ends the method through the
                    ' outer Catch.
                    Dim strStatus(14) As String
                    strStatus(1) = "init"
                    strStatus(2) = "ready"
                    strStatus(3) = "queued"
                    strStatus(4) = "running"
                    strStatus(5) = "aborting"
                    strStatus(6) = "aborted"
                    strStatus(7) = "failed"
                    strStatus(8) = "failedqueued"
                    strStatus(9) = "completed"
                    strStatus(10) = "completedqueued"
                    strStatus(11) = "deleted"
                    strStatus(12) = "expired"
                    strStatus(13) = "disabled"

                    Dim objState As ListViewState

                    objState = PrepareListView(lstSPJobs)
                    lstSPJobs.Tag = m_intComputerID
                    Dim mds As DataSet = objDB.ExecuteDataTable("Select JobID,Status,LastStatus,NextRunTime,TaskID From SPJobs Where ComputerID=" & m_intComputerID)
                    If mds IsNot Nothing AndAlso mds.Tables(0).Rows.Count > 0 Then
                        For Each mdr As DataRow In mds.Tables(0).Rows

                            With lstSPJobs.Items.Add("Scheduled Backup Job")
                                .ImageIndex = 1
                                .Tag = mdr(0).ToString
                                ' Both status columns store the row's TaskID in their Tag, and the
                                ' item's Tag holds the JobID.
                                .SubItems.Add(strStatus(CInt(mdr(1)))).Tag = mdr("TaskID").ToString
                                .SubItems.Add(strStatus(CInt(mdr(2)))).Tag = mdr("TaskID").ToString

                                .SubItems.Add(mdr(3).ToString)
                                .SubItems.Add(mdr(0).ToString)
                            End With
                        Next
                    End If
                    ' Dispose is wrapped because mds may be Nothing when the query returns no
                    ' DataSet.
                    Try : mds.Dispose() : Catch : End Try
                    mds = Nothing
                    FinishListView(objState, True)

                    objState = PrepareListView(lstSPHistory)
                    lstSPHistory.Tag = m_intComputerID
                    ' History is ordered newest first, so the top row is the latest run.
                    mds = objDB.ExecuteDataTable("Select JobID,StartTime,EndTime,BackupType,Source,Destination,Status,Events From SPHistory Where ComputerID=" & m_intComputerID & " Order by StartTime DESC")
                    If mds IsNot Nothing AndAlso mds.Tables(0).Rows.Count > 0 Then
                        For Each mdr As DataRow In mds.Tables(0).Rows
                            With lstSPHistory.Items.Add(mdr(1).ToString)
                                .ImageIndex = 5
                                .Tag = mdr(0).ToString

                                .SubItems.Add(mdr(2).ToString)
                                ' BackupType 0 is shown as a full backup, and any other value as
                                ' incremental.
                                If CInt(mdr(3)) = 0 Then
                                    .SubItems.Add("Full Backup")
                                Else
                                    .SubItems.Add("Incremental Backup")
                                End If

                                .SubItems.Add(mdr(4).ToString)
                                .SubItems.Add(mdr(5).ToString)
                                .SubItems.Add(mdr(6).ToString)
                                .SubItems.Add(mdr(7).ToString)
                            End With
                        Next
                    End If
                    Try : mds.Dispose() : Catch : End Try
                    mds = Nothing
                    FinishListView(objState, True)
                    ' Loads the details of the first job; this needs at least one job row,
                    ' otherwise the indexing raises and the outer handler exits before the
                    ' controls below are enabled.
                    SetSPData(lstSPJobs.Items(0).Tag.ToString)
                    For Each obj As Control In tabShadow.Controls
                        If Not obj.Enabled Then obj.Enabled = True
                    Next
                    ' With job data loaded, the panel is hidden and disabled.
                    pnlSellShadowProtect.Enabled = False
                    pnlSellShadowProtect.Visible = False
                Else
                    For Each obj As Control In tabShadow.Controls
                        obj.Enabled = False
                    Next
                    pnlSellShadowProtect.Enabled = True
                    pnlSellShadowProtect.Visible = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
