' Refreshes a form that shows one remote computer, and handles files or URLs dropped onto it.
' RefreshDisplay loads the computer's row into computersHash and passes key fields to the main
' form's cache. It then computes and caches the user's permissions for the computer. It shows or
' hides tabs, buttons and menu commands by permission, flag bits and OS, rebuilds the redirector
' menu, and finally fills the display and alerts. SetDefaultRemote runs last because it reads the
' menu just rebuilt. m_Refreshing blocks re-entry, and Loaded stays False while a refresh is in
' progress. Dropped files or URLs become a download command sent to the computer.
Imports System.IO

Imports System.Net
Imports Microsoft.Win32
Imports EvvaLinCommon.PermissionsManager

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

#Region " Public "

    Public ReadOnly Property isTrayRunning() As Boolean
        Get
            Return m_bTrayRunning
        End Get
    End Property

    Public ReadOnly Property isFastTalk() As Boolean
        Get
            Return m_bFastTalk
        End Get
    End Property

    Public ReadOnly Property ActiveUser() As Integer
        Get
            Return m_ActiveUser
        End Get
    End Property

    ''' <summary>
    ''' The computer this form shows; it is the key for the data query, for the permission lookups
    ''' and for every command sent from here.
    ''' </summary>
    Public ReadOnly Property ComputerID() As Integer
        Get
            Return m_intComputerID
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Stores the default redirector in m_DefaultRemoteControl and updates the check marks in the
    ''' redirector menu. When no menu collection is passed, it uses btnRedirectors' context menu,
    ''' whose first entry holds the TaggedMenuItem children tagged with redirector IDs.
    ''' </summary>
    Friend Sub SetDefaultRemote(ByVal ID As Integer, Optional ByVal mnus As Menu.MenuItemCollection = Nothing)
        Try
            If mnus Is Nothing AndAlso Not btnRedirectors.ContextMenu Is Nothing Then
                mnus = btnRedirectors.ContextMenu.MenuItems
            End If

            ' defRC stays 0 when a real ID is given, or when RSCCConfig is missing or has no rows.
            Dim defRC = 0

            ' An ID below 1 means the computer has no redirector of its own, so the global one is
            ' used. For example, ID 0 with GlobalRedirector 0 gives defRC 8, and
            ' m_DefaultRemoteControl becomes 8.
            If ID < 1 Then
                If Not objCache.RSCCConfig Is Nothing AndAlso objCache.RSCCConfig.Tables(0).Rows.Count > 0 Then
                    defRC = CType(objCache.RSCCConfig.Tables(0).Rows(0)("GlobalRedirector"), Integer)

                    If defRC < 1 Then defRC = 8
                End If
            End If

            m_DefaultRemoteControl = If(ID < 1, defRC, ID)

            ' Without a menu, only the field is updated.
            If mnus Is Nothing Then Return

            ' Each item is unchecked first and re-checked only when its Tag equals ID and ID is
            ' above 0. With an ID below 1, no tagged item is checked here; the two fixed entries
            ' below cover that case. A child that is not a TaggedMenuItem fails the cast and ends
            ' in the Catch.
            For Each tmi As TaggedMenuItem In mnus(0).MenuItems
                tmi.Checked = False
                If tmi.Tag IsNot Nothing Then
                    If CType(tmi.Tag, Integer) = ID OrElse _
                        (ID < 1 AndAlso CType(tmi.Tag, Integer) = defRC) Then
                        If CType(tmi.Tag, Integer) = ID AndAlso CType(tmi.Tag, Integer) > 0 Then
                            tmi.Checked = True
                        End If
                    End If
                End If
                ' Children one level down follow the same rule; deeper levels are not visited.
                For Each tmi2 As TaggedMenuItem In tmi.MenuItems
                    tmi2.Checked = False
                    If tmi2.Tag IsNot Nothing Then
                        If CType(tmi2.Tag, Integer) = ID OrElse _
                            (ID < 1 AndAlso CType(tmi2.Tag, Integer) = defRC) Then
                            If CType(tmi2.Tag, Integer) = ID AndAlso CType(tmi2.Tag, Integer) > 0 Then
                                tmi2.Checked = True
                            End If
                        End If
                    End If

                Next
            Next

            ' The first two entries of the submenu stand for ID 0 and ID -1. ID 0 checks the first
            ' entry, ID -1 checks the second, and any other ID clears both.
            If ID = 0 AndAlso (CType(mnus(0), TaggedMenuItem)).MenuItems.Count > 1 Then
                CType(mnus(0), TaggedMenuItem).MenuItems(0).Checked = True
            Else
                CType(mnus(0), TaggedMenuItem).MenuItems(0).Checked = False
            End If
            If ID = -1 AndAlso (CType(mnus(0), TaggedMenuItem)).MenuItems.Count > 1 Then
                CType(mnus(0), TaggedMenuItem).MenuItems(1).Checked = True
            Else
                CType(mnus(0), TaggedMenuItem).MenuItems(1).Checked = False
            End If

        Catch ex As Exception
            ' A failure is only logged, and m_DefaultRemoteControl may already hold the new value.
            LogEvent("Exception in SetDefaultRemote:" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Public entry point; it always does a full refresh, since Quick keeps its default.
    ''' </summary>
    Public Sub RDisplay()
        If m_Refreshing Then Return
        RefreshDisplay()
    End Sub

    Friend Sub RefreshDisplay(Optional Quick As Boolean = False)
        ' Guards against re-entry, for example from events raised while controls change below. The
        ' flag is cleared at the end on both the success path and the failure path.
        If m_Refreshing Then Return
        m_Refreshing = True
        Loaded = False
        Try
            ' The status timer pauses during the refresh and is restarted only on the success
            ' path, so after an exception it stays stopped.
            tmrStatus.Stop()
            ComputerStatusBar("Generating Computer Data", Me)

            ' Loads one row for m_intComputerID, joined with its location, agent data and
            ' heartbeat data. ScannerName falls back to 'None' and HeartbeatEnable to 0 when no
            ' matching row exists. Later code reads the result by column name.
            Dim ht As Hashtable = objDB.GetValuesTable("select computers.`ComputerID`, computers.`ClientID`, computers.`LocationID`, computers.`Name`, `Domain`, `Username`, `PCDate`, `TimeZone`, `OS`, `WinDir`, `Version`, `BiosName`, `BiosVer`, `BiosMFG`, `BiosFlash`, `USB`, `Tape`, `Sound`, `SCSI`, `Serial`, `Parallel`, `IRQ`, `DMA`, computers.`Address`, `Ports`, computers.`Comment`, computers.`Permissions`, `ServiceVersion`, `LastContact`, computers.`Password`, `Memory`, `Video`, `Processors`, `Nic`, `DNSInfo`, `LastInventory`, `CPUUsage`, `TotalMemory`, `MemoryAvail`, `LocalAddress`, `RouterAddress`, computers.`flags`, computers.`ServiceVersion`, `Modems`, `DistributedApps`, `Shares`, `BrowseList`, `VirusScanner`, `VirusDefs`, `VirusAP`, `WindowsUpdate`, `AssetTag`, `UserAccounts`, `Licenses`, `LicensesInUse`, computers.`ContactID`, `UpTime`, `DataIn`, `DataOut`, `UPS`, `Tweaks`, `tempfiles`, `Assetdate`, `MAC`, computers.`DateAdded`, `bandwidth`,computers.`LastUserName`,`RunLevel`,AgentComputerData.Indicator,AgentComputerData.Master,AgentComputerData.NoAlerts,AgentComputerData.UpTimeStart,AgentComputerData.UpTimeEnd,Locations.Phone,IFNULL((Select Name From VirusScanners where VScanID=Computers.VirusScanner),'None') as ScannerName,FeatureFlags,DefaultRedirector,ManagementIP,ManagementPort,IdleTime,ScoreCPU,ScoreD3D,ScoreDisk,ScoreGraphics,ScoreMemory,PowerProfiles,CurrentPwrProfile,LastHeartbeatTime,IFNULL((SELECT HeartbeatEnable FROM computerconfig WHERE ComputerID = Computers.ComputerID ),0) as HeartbeatEnable from (computers Join Locations Using (LocationID)) left join AgentComputerData Using (ComputerID) left join heartbeatcomputers Using (ComputerID) where computers.computerID = '" & Me.m_intComputerID & "'", True)

            ' If the query returns Nothing, computersHash keeps its earlier contents, so old data
            ' is shown again. If it was never filled, the lookups below throw and land in the
            ' outer Catch.
            If Not ht Is Nothing Then
                computersHash = Nothing
                computersHash = ht
            End If
            ht = Nothing

            getFlags()
            ' CInt, CLng and Date.Parse throw on DBNull or text that cannot be parsed, and that
            ' skips the rest of the refresh.
            objFrmMain.SetComputerCacheInfo(
                CInt(computersHash("ComputerID")), CInt(computersHash("ClientID")), CInt(computersHash("LocationID")),
                Date.Parse(computersHash("LastContact").ToString), computersHash("OS").ToString(), CInt(computersHash("flags")),
                computersHash("Username").ToString(), computersHash("Name").ToString(), CInt(computersHash("DefaultRedirector")), CLng(computersHash("IdleTime")), computersHash("ServiceVersion").ToString())
            Try
                ' Turns the nav image for this computer into an HICON. Clone gives the form an
                ' icon that does not depend on the handle, so the handle can be destroyed in
                ' Finally; without DestroyIcon, every refresh would leak a GDI handle. An icon
                ' error is logged and does not stop the refresh.
                Dim hIcon As IntPtr = CType(objFrmMain.imgListNav.Images(objCache.GetComputerIcon(CInt(computersHash("ComputerID")), Nothing)), System.Drawing.Bitmap).GetHicon()
                Try
                    Icon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
                Finally
                    LibWrap.DestroyIcon(hIcon)
                End Try
            Catch ex As Exception
                LogEvent("Set ComputerIcon Error: " & ex.Message)
            End Try
            Try
                ' Permissions are computed once per computer and cached: the client's bits are
                ' ORed with the user's UserSec row for this computer. "-9999" marks a missing row.
                ' For example, client 5 with a user row of 2 gives 7.
                If Not g_Permissions.ComputerPerm.ContainsKey(m_intComputerID) Then
                    Dim cperms As Long = CLng(g_Permissions.ClientPerm(CInt(computersHash("ClientID"))))
                    Dim uperms As Long = CLng(objDB.GetSQL("Select Permission From UserSec Where UserID=" & g_Permissions.User.UserID & " and ComputerID=" & m_intComputerID, "-9999"))
                    If uperms <> -9999 Then cperms = cperms Or uperms
                    If g_Permissions.ComputerPerm.ContainsKey(m_intComputerID) Then
                        g_Permissions.ComputerPerm(m_intComputerID) = cperms
                    Else
                        g_Permissions.ComputerPerm.Add(m_intComputerID, cperms)
                    End If
                End If
            Catch ex As Exception
                LogEvent("Computer load permissions error:" & ex.Message)
            End Try
            ' Bit 128 shows the Probe tab, bit 256 selects the tabJobs tag, and bit 16384 enables
            ' the full redirector menu.
            Dim fl As Integer = CInt(computersHash("flags").ToString)

            ' Of the tabs this method removes, only tabProbe and tabMonitors are ever added back
            ' here. Any other tab removed on one refresh stays gone on later refreshes of the same
            ' form.
            If Not g_Permissions.ComputerAccess(ComputerPermissions.PC_Report, m_intComputerID) Then
                Panel29.Visible = False
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.LAN_SCAN, m_intComputerID) Then
                boxLAN.Visible = False
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Backup, m_intComputerID) Then
                tabClients.TabPages.Remove(tabBackup)
            End If
            If Not g_Permissions.SystemAccess(UserPermissions.ManageClient) AndAlso CBool(objConfig.Prop("HideNetworkTab", "False")) Then
                tabClients.TabPages.Remove(tabNetwork)
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Remote_Control, m_intComputerID) Then

                btnNetwork.Visible = False
                btnLabVnc.Visible = False
                btnEvvalin.Visible = False
                btnFasTalk.Visible = False
                btnBrowsers.Visible = False
                btnInventory.Visible = False
            Else
                btnNetwork.Visible = True
                btnLabVnc.Visible = True
                btnEvvalin.Visible = True
                btnFasTalk.Visible = True
                btnBrowsers.Visible = True
                btnInventory.Visible = True
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Client_Modify, m_intComputerID) Then

                btnBackup.Visible = False
                chkMaster.Enabled = False
                chkProbe.Enabled = False

                chkLocalSystem.Enabled = False
                dtpAssetDate.Enabled = False
                cbxContacts.Enabled = False
            Else
                btnBackup.Visible = True
                chkMaster.Enabled = True
                chkProbe.Enabled = True
                chkLocalSystem.Enabled = True
                dtpAssetDate.Enabled = True
                cbxContacts.Enabled = True
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.DOS_Command_Prompt, m_intComputerID) Then
                tabClients.TabPages.Remove(tabCMD)
            End If
            If Not g_Permissions.SystemAccess(UserPermissions.IncidentManagement) Then
                tabClients.TabPages.Remove(tabIncidents)
            End If
            ' The Telnet check runs after the Remote_Control check and can override it. btnLabVnc
            ' ends visible only when both rights are granted; Remote_Control without Telnet hides
            ' it.
            If Not g_Permissions.ComputerAccess(ComputerPermissions.Telnet, m_intComputerID) Then
                btnLabVnc.Visible = False
                btnRedirectors.Visible = False
                tabClients.TabPages.Remove(tabTelnet)
            Else
                btnLabVnc.Visible = g_Permissions.ComputerAccess(ComputerPermissions.Remote_Control, m_intComputerID)
                btnRedirectors.Visible = True
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.LabScripts, m_intComputerID) Then
                tabClients.TabPages.Remove(tabScripts)
                tabClients.TabPages.Remove(tabRSOP)
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.EditPermissions, m_intComputerID) Then
            End If
            If Not g_Permissions.ComputerAccess(ComputerPermissions.ShowHistory, m_intComputerID) Then
                btnShowHistory.Visible = False
            Else
                btnShowHistory.Visible = True
            End If
            gbxBackupPath.Visible = True
            ' For example, flags 16512 (16384 + 128) shows the Probe tab and selects the full
            ' redirector menu.
            If (fl And 128) <> 0 Then
                Try
                    If Not tabClients.TabPages.Contains(tabProbe) Then tabClients.TabPages.Add(tabProbe)
                Catch
                End Try

            Else
                tabClients.TabPages.Remove(tabProbe)
            End If

            ' tabJobs.Tag becomes 0 when bit 256 is set and 1 otherwise; this method only writes
            ' it.
            If (fl And 256) <> 0 Then
                Try

                    tabJobs.Tag = 0
                Catch

                End Try
            Else
                tabJobs.Tag = 1

            End If

            ' The old context menu is disposed before it is replaced, so repeated refreshes do not
            ' pile up menus. CloneMenu copies the template menus, which leaves them intact for the
            ' next refresh.
            If btnRedirectors.ContextMenu IsNot Nothing Then btnRedirectors.ContextMenu.Dispose()
            If (fl And 16384) <> 0 AndAlso Not CBool(objConfig.Prop("DISABLETUNNELS", "False")) Then
                Dim conmen As New ContextMenu

                conmen.MenuItems.Add(RedirectorAgentSelector.CloneMenu())
                btnRedirectors.ContextMenu = conmen
            Else
                Dim conmen As New ContextMenu

                conmen.MenuItems.Add(RedirectorAgentSelectorBasic.CloneMenu())
                btnRedirectors.ContextMenu = conmen
            End If

            ' Windows CE is matched case-sensitively, while Linux and Darwin are matched on
            ' lowercased text. These systems lose the Windows-only tabs and panels. The
            ' mnuCommands entries are addressed by position, so reordering that menu changes which
            ' commands get disabled. No path in this method enables them again, apart from the
            ' Linux one below.
            If (computersHash("OS").ToString.IndexOf("Windows CE") > -1 OrElse computersHash("OS").ToString.ToLower.IndexOf("linux") > -1) OrElse _
                computersHash("OS").ToString.ToLower.IndexOf("darwin") > -1 Then
                tabClients.TabPages.Remove(tabHotfix)
                tabClients.TabPages.Remove(tabShadow)
                tabClients.TabPages.Remove(tabSpyware)
                tabClients.TabPages.Remove(tabBackup)
                If Not IsLinux() Then
                    tabClients.TabPages.Remove(tabDistributedApps)
                End If
                TAppagesLogs.TabPages.Remove(tabLogUpdate)
                chkProbe.Enabled = False

                chkLocalSystem.Enabled = False

                ' The shares box width follows the form width, leaving 635 pixels for the boxes
                ' beside it.
                boxLocalShares.Width = Me.Width - 635

                boxNicIPs.Width = 300

                boxPorts.Width = 300
                boxIRQ.Visible = False
                boxDMA.Visible = False

                boxAddress.Visible = False
                boxCOMPorts.Visible = False

                Panel5.Height = 0
                objFrmMain.mnuCommands.MenuItems(0).MenuItems(7).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(3).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(4).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(6).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(7).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(8).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(10).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(11).Enabled = False
                objFrmMain.mnuCommands.MenuItems(1).MenuItems(12).Enabled = False
                objFrmMain.mnuCommands.MenuItems(2).MenuItems(3).Enabled = False
                objFrmMain.mnuCommands.MenuItems(3).MenuItems(0).Enabled = False
                objFrmMain.mnuCommands.MenuItems(5).MenuItems(0).Enabled = False
                objFrmMain.mnuCommands.MenuItems(5).MenuItems(1).Enabled = False
                objFrmMain.mnuCommands.MenuItems(5).MenuItems(3).Enabled = False
                objFrmMain.mnuCommands.MenuItems(5).MenuItems(4).Enabled = False
                objFrmMain.mnuCommands.MenuItems(5).MenuItems(5).Enabled = False
                objFrmMain.mnuCommands.MenuItems(6).MenuItems(2).Enabled = False
                objFrmMain.mnuCommands.MenuItems(4).MenuItems(8).Enabled = False
                Panel97.Visible = False
                Panel9.Visible = False
                Panel8.Visible = False
                Panel100.Visible = False
                Panel4.Height = Me.Height - (pnlOsBios.Height + 150)

                pnlDriveInfo.Visible = False
                ' Linux gets back Panel9 and the menu command disabled above, and gains the
                ' Monitors tab.
                If computersHash("OS").ToString.ToLower.IndexOf("linux") > -1 Then
                    Panel9.Visible = True
                    objFrmMain.mnuCommands.MenuItems(2).MenuItems(3).Enabled = True
                    If Not tabClients.TabPages.Contains(tabMonitors) Then
                        tabClients.TabPages.Add(tabMonitors)
                    End If
                End If
                ' The Devices tab stays only when the trimmed Memory value is exactly "Obsolete".
                If Not computersHash("Memory").ToString().Trim() = "Obsolete" Then
                    tabClients.TabPages.Remove(tabDevices)
                End If
            End If
            ' The setting is compared as the text "1", so values such as "True" do not hide the
            ' tab.
            If objConfig.Prop("LT_HideLegacyLTBackup", "0").Equals("1") Then
                tabClients.TabPages.Remove(tabShadow)
            End If
            If computersHash("OS").ToString.ToLower.IndexOf("darwin") > -1 Then
                tabClients.TabPages.Remove(tabSelfProbing)
            End If
            If Not objFrmMain.ClientReportIndex Is Nothing Then objFrmMain.ClientReportIndex.Enabled = False
            If Not objFrmMain.LocationReportIndex Is Nothing Then objFrmMain.LocationReportIndex.Enabled = False
            ' LocationID "1" always disables the probe checkbox, even when Client_Modify enabled
            ' it above.
            If computersHash("LocationID").ToString = "1" Then
                chkProbe.Enabled = False
            End If

            pbxScreenShot.Tag = ComputerID
            ' A screenshot is fetched only when the link is not slow and none is shown yet, so
            ' later refreshes keep the first image.
            If Not objConfig.SlowLink AndAlso pbxScreenShot.Image Is Nothing Then
                barStatus.Text = "Getting Screenshot"
                getScreenShot(ComputerID, 0)
            End If

            ' These run only after computersHash and the tab set are final. SetDefaultRemote must
            ' follow the menu rebuild above, because it checks entries in the new menu.
            filldisplay()

            fillAlerts()
            SetDefaultRemote(CInt(computersHash("DefaultRedirector")), Nothing)

            tmrStatus.Start()
        Catch ex As Exception
            ' The flag is cleared here and again at the end; the timer stays stopped.
            m_Refreshing = False
            LogEvent("Refresh Display Error: " & ex.Message)
        End Try
        Try
            ' Post events run even after a failed refresh, and any error they raise is ignored.
            doPostEvents()
        Catch
        End Try
        Loaded = True
        m_Refreshing = False
    End Sub
    ''' <summary>
    ''' Selects the page whose Tag text equals selTab. Only pages still in tabClients can match, and
    ''' a page with no Tag throws, which silently ends the search.
    ''' </summary>
    Friend Sub selectTab(ByVal selTab As String)
        Try
            For Each t As TabPage In tabClients.TabPages
                If t.Tag.ToString = selTab Then
                    tabClients.SelectedTab = t

                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Activating a minimized form restores it to normal size.
    ''' </summary>
    Private Sub frmOutput_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal

            Return
        End If
    End Sub

#Region " Drag Drop "

    ''' <summary>
    ''' Only file drops and URL drops get the Link effect; any other data keeps the default effect,
    ''' so no drop follows.
    ''' </summary>
    Private Sub frmOutput_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent("FileName", False) OrElse e.Data.GetDataPresent("UniformResourceLocator", False) Then
            e.Effect = DragDropEffects.Link
        End If
    End Sub

    Private Sub frmOutput_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            If e.Data.GetDataPresent("FileName", False) Then
                Dim DragFiles As String() = CType(e.Data.GetData("FileName"), String()) ' CAST to STRING() Array)
                Dim FiletoTransfer As String
                For Each FiletoTransfer In DragFiles
                    ' Relative names become full paths before they are shown and copied.
                    FiletoTransfer = New FileInfo(FiletoTransfer).FullName
                    If MsgBox("Upload File " & FiletoTransfer & " to this computers %windir%\Temp\ Directory", vbYesNo, "Upload") = vbYes Then
                        ' A server name starting with "http" means files go through the web
                        ' service; otherwise they are copied into the ElnoLin share.
                        If objConfig.ServerName.ToLower.StartsWith("http") Then
                            Try
                                ' With no ALTSCREENSHOTURL set, the default web DB is used.
                                ' Otherwise a WebControlCenter proxy is aimed at that base address
                                ' with the fixed service path appended.
                                If objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                                    db.WebDB.UploadFile(objConfig.WebUsername, objConfig.WebPassword, Path.GetFileName(FiletoTransfer), GetFileasByte(FiletoTransfer))
                                Else
                                    Dim cc As WebControlCenter.WebControlCenter = Nothing
                                    cc = New WebControlCenter.WebControlCenter
                                    cc.Url = objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx"
                                    cc.CookieContainer = New System.Net.CookieContainer
                                    cc.EnableDecompression = True
                                    cc.UploadFile(objConfig.WebUsername, objConfig.WebPassword, Path.GetFileName(FiletoTransfer), GetFileasByte(FiletoTransfer))
                                    cc.Dispose()
                                    cc = Nothing
                                End If

                                Dim cmdId As Integer = 0
                                ' The command asks the agent to fetch "CCUpload/name" into
                                ' %windir%\Temp\name, with source and destination separated by
                                ' "|". It is sent only if the upload did not throw.
                                sendCommand(m_intComputerID, RemoteCommandIDs.DownLoad_LT, "CCUpload/" & Path.GetFileName(FiletoTransfer) & "|%windir%\Temp\" & Path.GetFileName(FiletoTransfer), -1, False, 0,
                                       Me.Tag.ToString, False, False, False, 0, 0, "", "", cmdId)

                            Catch ex As Exception
                                MsgBox("File Upload via HTTP failed, file size must be less than 10mb, users must have access to write to the CCUpload folder.", MsgBoxStyle.Critical)
                            End Try
                        Else
                            If Directory.Exists(objConfig.Main("ElnoLin").ToString) Then
                                If Not Directory.Exists(objConfig.Main("ElnoLin").ToString & "\Transfer\CCUpload\") Then Directory.CreateDirectory(objConfig.Main("ElnoLin").ToString & "\Transfer\CCUpload\")
                                ' The file is copied when it is new on the server or when the user
                                ' agrees to replace it. The command below is sent either way, so
                                ' declining makes the agent fetch the copy already on the server.
                                If Not File.Exists(objConfig.Main("ElnoLin").ToString & "\Transfer\CCUpload\" & Path.GetFileName(FiletoTransfer)) OrElse MsgBox("Replace File On server?", MsgBoxStyle.YesNo) = vbYes Then
                                    File.Copy(FiletoTransfer, objConfig.Main("ElnoLin").ToString & "\Transfer\CCUpload\" & Path.GetFileName(FiletoTransfer), True)
                                End If
                                Dim cmdId As Integer = 0
                                sendCommand(m_intComputerID, RemoteCommandIDs.DownLoad_LT, "CCUpload/" & Path.GetFileName(FiletoTransfer) & "|%windir%\Temp\" & Path.GetFileName(FiletoTransfer), -1, False, 0,
                                       Me.Tag.ToString, False, False, False, 0, 0, "", "", cmdId)
                            Else
                                MsgBox("ElnoLin Folder does not exist, File Upload Disabled.", MsgBoxStyle.Critical)
                            End If
                        End If
                    End If
                Next
            ElseIf e.Data.GetDataPresent("UniformResourceLocator", False) Then
                ' The dropped URL is read from the "Text" format, not from the format tested
                ' above. The outer Catch reports any failure.
                Dim URL As String = CStr(e.Data.GetData("Text"))
                If MsgBox("Download " & URL & " to this computers %windir%\Temp\ Directory", vbYesNo, "URL Transmit") = vbYes Then
                    Dim cmdId As Integer = 0
                    ' The target name comes from the end of the URL; for example, a URL ending in
                    ' "/tools/setup.exe" is saved as %windir%\Temp\setup.exe.
                    sendCommand(m_intComputerID, RemoteCommandIDs.DownLoad, URL & "|%windir%\Temp\" & Path.GetFileName(URL), -1, False, 0,
                                       Me.Tag.ToString, False, False, False, 0, 0, "", "", cmdId)
                End If
            End If
        Catch ex As Exception
            ' Any error not caught inside the drop, including a failed URL read, is reported here.
            MsgBox("Transfer failed: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

End Class
