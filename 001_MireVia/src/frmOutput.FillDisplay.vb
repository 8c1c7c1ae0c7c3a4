' Fills the computer detail form and handles its right-click commands. filldisplay calls a series
' of fill routines and then loads the contact, client, location, asset, heartbeat and BIOS fields
' from computersHash. doPostEvents copies identity values into fields, builds the window title,
' decodes the flag bits, starts the status timer and may start a screenshot watcher. FillSnmpTraps
' and FillTftpServerTab rebuild list views and attach context menus. Those menus route to
' TrapCommands and TFTPCommands, which pick an action by menu caption and source control name. The
' code shares computersHash, ProbeHash, objDB and m_intComputerID.
Imports EvvaLin.NetworkDiscovery
Imports LTServiceOSInfo
Imports System.IO
Imports System.Security.AccessControl
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Form

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must hold a "TFTPFiles" entry before FillTftpServerTab runs. A Hashtable returns Nothing for
    ''' a missing key, ToString on that throws, and FillTftpServerTab has no handler of its own.
    ''' </summary>
    Friend ProbeHash As Collections.Hashtable
    ''' <summary>
    ''' Copy of the comment box text taken in doPostEvents.
    ''' </summary>
    Private strComments As String
    ''' <summary>
    ''' Set from computersHash in doPostEvents, along with the client ID and computer name below.
    ''' </summary>
    Friend m_intLocationID As Integer
    Private m_intClientID As Integer
    Private m_strComputerName As String
    ''' <summary>
    ''' Asset tag as loaded by filldisplay. It is updated only when the AssetTag lookup succeeds.
    ''' </summary>
    Private oldAssetText As String

    Friend WithEvents txtComment As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the SNMP trap list for this computer and its context menu. Any error is logged and
    ''' the list is left as far as it got.
    ''' </summary>
    Private Sub FillSnmpTraps()
        Dim newMenuItem As MenuItem
        Dim dsTraps As DataSet
        Try
            lstSNMPTraps.Items.Clear()
            lstSNMPTraps.BeginUpdate()
            ' The LEFT JOIN keeps traps that have no alert template; their template column is then
            ' blank. The column positions here are the indexes read by number below, for example 5
            ' is OID and 11 is the template name.
            objDB.SQLString = String.Format("SELECT A.TrapID,A.Name,A.IPAddress,A.Comparor,A.Result,A.OID,A.GenericCompare,A.GenericResult,A.SpecificCompare,A.SpecificResult,A.AlertMessage,B.Name AS AlertTemplateName,A.EvaluationOrder FROM snmptraps A LEFT JOIN alerttemplate B ON A.AlertActionID = B.AlertActionID WHERE A.ComputerID={0} ORDER BY A.Name", m_intComputerID)
            dsTraps = objDB.ExecuteDataTable(objDB.SQLString)
            ' With no rows the list stays empty, but the context menu is still built so "Add Trap"
            ' stays available.
            If dsTraps IsNot Nothing AndAlso dsTraps.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In dsTraps.Tables(0).Rows
                    Dim obj As ListViewItem = lstSNMPTraps.Items.Add(row(1).ToString)
                    ' The TrapID kept in Tag is what TrapCommands reads back for Edit and Delete.
                    obj.Tag = row(0)
                    obj.SubItems.Add(row(2).ToString)
                    obj.SubItems.Add(row(5).ToString)
                    ' A stored 0 shows as blank. Any other code is converted with CInt, looked up
                    ' in modEnums.Comparors and passed through
                    ' StringUtilities.InsertSpacesBeforeCapitals. The generic and specific
                    ' comparors below follow the same rule.
                    obj.SubItems.Add(If(row(3).ToString = "0", "", StringUtilities.InsertSpacesBeforeCapitals(System.Enum.GetName(GetType(modEnums.Comparors), CInt(row(3))))))
                    obj.SubItems.Add(row(4).ToString)
                    obj.SubItems.Add(If(row(6).ToString = "0", "", StringUtilities.InsertSpacesBeforeCapitals(System.Enum.GetName(GetType(modEnums.Comparors), CInt(row(6))))))
                    obj.SubItems.Add(row(7).ToString)
                    obj.SubItems.Add(If(row(8).ToString = "0", "", StringUtilities.InsertSpacesBeforeCapitals(System.Enum.GetName(GetType(modEnums.Comparors), CInt(row(8))))))
                    obj.SubItems.Add(row(9).ToString)
                    ' Sub-items do not follow query order: the template name (column 11) is shown
                    ' before the alert message (column 10).
                    obj.SubItems.Add(row(11).ToString)
                    obj.SubItems.Add(row(10).ToString)
                    obj.SubItems.Add(row(12).ToString)
                    obj = Nothing
                Next
                dsTraps.Dispose()
            End If
            dsTraps = Nothing
            modMainHelper.setColumnWidth(lstSNMPTraps, 350)
            lstSNMPTraps.EndUpdate()
            ' A new menu is made on every refill. TrapCommands matches these exact captions, so a
            ' renamed caption stops that action. "Refresh" matches no branch and only refills the
            ' list.
            lstSNMPTraps.ContextMenu = New ContextMenu()
            newMenuItem = New MenuItem("Add Trap", New EventHandler(AddressOf TrapCommands))
            lstSNMPTraps.ContextMenu.MenuItems.Add(newMenuItem)
            newMenuItem = New MenuItem("Edit Trap", New EventHandler(AddressOf TrapCommands))
            lstSNMPTraps.ContextMenu.MenuItems.Add(newMenuItem)
            newMenuItem = New MenuItem("Delete Trap", New EventHandler(AddressOf TrapCommands))
            lstSNMPTraps.ContextMenu.MenuItems.Add(newMenuItem)
            newMenuItem = New MenuItem("Refresh", New EventHandler(AddressOf TrapCommands))
            lstSNMPTraps.ContextMenu.MenuItems.Add(newMenuItem)
        Catch e As Exception
            LogEvent("Error at 'frmOutput.vb -> FillSnmpTraps'.  Message: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the probe's local TFTP files, the server-side TFTP files and the device picker used
    ''' for sending.
    ''' </summary>
    Private Sub FillTftpServerTab()
        Dim newMenuItem As MenuItem
        lstLocalTFTP.Items.Clear()
        Dim strFilesList As String
        strFilesList = ProbeHash("TFTPFiles").ToString
        ' The list needs at least one ";". Entries are ";"-separated and fields are ","-separated.
        ' For example "cfg.bin,12,x;" gives a row "cfg.bin", "12kb", "x", while a lone entry with
        ' no ";" is skipped. Each kept entry needs three comma fields.
        If strFilesList.Length > 0 AndAlso strFilesList.IndexOf(";"c) > -1 Then
            Dim strarrDataList() As String = strFilesList.Split(";"c)
            For Each strFileInfo As String In strarrDataList
                If strFileInfo.TrimEnd.Length > 0 AndAlso strFileInfo.IndexOf(","c) > -1 Then
                    Dim arrFile() As String = strFileInfo.Split(","c)
                    ' The name and third field are URL-decoded. The size is shown raw with "kb"
                    ' appended.
                    With lstLocalTFTP.Items.Add(System.Web.HttpUtility.UrlDecode(arrFile(0)))
                        .SubItems.Add(arrFile(1) & "kb")
                        .SubItems.Add(System.Web.HttpUtility.UrlDecode(arrFile(2)))
                    End With
                End If
            Next
        End If
        modMainHelper.setColumnWidth(lstLocalTFTP, 350)
        lstLocalTFTP.ContextMenu = New ContextMenu()
        newMenuItem = New MenuItem("Delete", New EventHandler(AddressOf TFTPCommands))
        lstLocalTFTP.ContextMenu.MenuItems.Add(newMenuItem)
        newMenuItem = New MenuItem("Transfer", New EventHandler(AddressOf TFTPCommands))
        lstLocalTFTP.ContextMenu.MenuItems.Add(newMenuItem)
        lstEvvalinTFTP.Items.Clear()
        ' A server name starting with "http" means files are listed through the web service.
        ' Otherwise they are read from the ElnoLin folder.
        If objConfig.ServerName.ToLower.StartsWith("http") Then
            Dim strFileList As String
            ' An empty ALTSCREENSHOTURL uses the default web service. Otherwise a separate proxy
            ' is pointed at that base address plus "/Evvalin/ControlCenter.asmx".
            If objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                ' Files are requested under the computer ID plus ".1", for example "42.1" for
                ' computer 42.
                strFileList = db.WebDB.GetFileList(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString & ".1")
            Else
                Dim objWebControlCenter As WebControlCenter.WebControlCenter = Nothing
                objWebControlCenter = New WebControlCenter.WebControlCenter()
                objWebControlCenter.Url = objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx"
                ' A CookieContainer lets the proxy keep any session cookie the service sets for
                ' this call.
                objWebControlCenter.CookieContainer = New System.Net.CookieContainer
                objWebControlCenter.EnableDecompression = True
                strFileList = objWebControlCenter.GetFileList(objConfig.WebUsername, objConfig.WebPassword, Me.ComputerID.ToString & ".1")
                objWebControlCenter.Dispose()
                objWebControlCenter = Nothing
            End If
            ' Empty pieces, such as one after a trailing ";", are skipped. Web-listed items get an
            ' icon and a Tag but no size or date columns.
            Dim files() As String = strFileList.Split(";"c)
            lstEvvalinTFTP.Tag = "http"
            For Each file As String In files
                If file <> "" Then
                    With lstEvvalinTFTP.Items.Add(file)
                        .ImageIndex = GetExtensionImage(file)
                        .Tag = file
                    End With
                End If
            Next
        Else
            ' In the folder branch, size uses integer division, so a 1500-byte file shows "1kb"
            ' and a 900-byte file "0kb". A missing folder leaves the list empty.
            If Directory.Exists(objConfig.Main.Item("ElnoLin").ToString & "\Transfer\TFTP\") Then
                Dim di As New System.IO.DirectoryInfo(objConfig.Main.Item("ElnoLin").ToString & "\Transfer\TFTP\")
                Dim files() As System.IO.FileInfo = di.GetFiles()
                For Each file As FileInfo In files
                    With lstEvvalinTFTP.Items.Add(file.Name)
                        .SubItems.Add(CStr(file.Length \ 1024) & "kb")
                        .SubItems.Add(file.LastWriteTime.ToString)
                    End With
                Next
            End If
        End If
        modMainHelper.setColumnWidth(lstEvvalinTFTP, 350)
        lstEvvalinTFTP.ContextMenu = New ContextMenu()
        newMenuItem = New MenuItem("Transfer", New EventHandler(AddressOf TFTPCommands))
        lstEvvalinTFTP.ContextMenu.MenuItems.Add(newMenuItem)
        cbxTFTPSend.Items.Clear()
        cbxTFTPSend.Items.AddRange(objDB.GetValues("Select convert(concat(`Name`,'(',`IPAddress`,')',CHAR(0),`IPAddress`) using Latin1) from NetworkDevices Where LocationID=" & computersHash("LocationID").ToString & " Order By Name").ToArray())
        ' Clears any selection so no device is preselected after a refill.
        cbxTFTPSend.SelectedIndex = -1
        cbxTFTPSend.Text = ""
    End Sub

    Public Sub TFTPCommands(ByVal sender As Object, ByVal e As EventArgs)
        Dim objMNU As MenuItem
        Dim msgstring As String
        Try
            objMNU = CType(sender, MenuItem)
            ' Commands are chosen by the source control's name and the caption text. Any list
            ' other than lstLocalTFTP is handled as lstEvvalinTFTP, and the captions must match
            ' the menu items built in FillTftpServerTab.
            If objMNU.GetContextMenu.SourceControl.Name = "lstLocalTFTP" Then
                msgstring = objMNU.Text
                Select Case msgstring
                    Case "Delete"
                        ' With nothing selected, SelectedItems(0) throws and the Catch logs it and
                        ' ends the command.
                        sendCommand(m_intComputerID, RemoteCommandIDs.DelFile, "%ltsvcdir%\TFTP\" & lstLocalTFTP.SelectedItems(0).Text, -1, False, 0, Me.Tag.ToString, False, False, False, 0, 0, "", "", 0)
                        ' Only Delete asks the agent to resend inventory; a local Transfer does
                        ' not.
                        sendCommand(m_intComputerID, RemoteCommandIDs.ReSendNetworkInventory, "", -1, False, 0, Me.Tag.ToString, False, False, False, 0, 0, "", "", 0) 'Refresh TFTP List
                    Case "Transfer"
                        ' Only the first selected file is uploaded, from the agent-side TFTP
                        ' folder.
                        sendCommand(m_intComputerID, RemoteCommandIDs.Upload, "%ltsvcdir%\TFTP\" & lstLocalTFTP.SelectedItems(0).Text, -1, False, 0, Me.Tag.ToString, False, False, False, 0, 0, "", "", 0)
                End Select
            Else
                msgstring = objMNU.Text
                Select Case msgstring
                    Case "Transfer"
                        ' The parameter is "source|destination". For example, "cfg.bin" becomes
                        ' "TFTP/cfg.bin|%ltsvcdir%\TFTP\cfg.bin", the server path followed by the
                        ' agent path.
                        sendCommand(m_intComputerID, RemoteCommandIDs.DownLoad_LT, "TFTP/" & lstEvvalinTFTP.SelectedItems(0).Text & "|%ltsvcdir%\TFTP\" & lstEvvalinTFTP.SelectedItems(0).Text, -1, False, 0, Me.Tag.ToString, False, False, False, 0, 0, "", "", 0)
                        sendCommand(m_intComputerID, RemoteCommandIDs.ReSendNetworkInventory, "", -1, False, 0, Me.Tag.ToString, False, False, False, 0, 0, "", "", 0) 'Refresh TFTP List
                End Select
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> TFTPCommands'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the syslog and SNMP trap menus. Any source control other than lstSyslogTraps is
    ''' handled as the SNMP list.
    ''' </summary>
    Public Sub TrapCommands(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim objMNU As MenuItem = CType(sender, MenuItem)
            Dim intTrapID As Integer = 0
            If objMNU.GetContextMenu.SourceControl.Name = "lstSyslogTraps" Then
                ' The ID comes from the first selected item and stays 0 with no selection. Edit
                ' and Delete then do nothing, while Add opens the dialog with ID 0.
                If lstSyslogTraps.SelectedItems.Count > 0 Then intTrapID = lstSyslogTraps.SelectedItems(0).Tag
                If objMNU.Text = "Add Trap" OrElse (objMNU.Text = "Edit Trap" AndAlso intTrapID > 0) Then
                    ' With several items selected, Add or Edit opens one modal dialog per selected
                    ' trap, one after another.
                    If lstSyslogTraps.SelectedItems.Count > 1 Then
                        For Each objTrap As ListViewItem In lstSyslogTraps.SelectedItems
                            intTrapID = CInt(objTrap.Tag)
                            Dim objFrmTrap As New frmProbeSyslogTrapDialog(intTrapID, m_intComputerID)
                            objFrmTrap.ShowDialog(Me)
                        Next
                    Else
                        Dim objFrmTrap As New frmProbeSyslogTrapDialog(intTrapID, m_intComputerID)
                        objFrmTrap.ShowDialog(Me)
                    End If
                ElseIf objMNU.Text = "Delete Trap" AndAlso intTrapID > 0 Then
                    If lstSyslogTraps.SelectedItems.Count > 1 Then
                        ' A multi-delete asks once, then runs one DELETE per selected TrapID.
                        If MsgBox("Delete these traps?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            For Each objTrap As ListViewItem In lstSyslogTraps.SelectedItems
                                intTrapID = CInt(objTrap.Tag)
                                objDB.Execute("DELETE FROM syslogtraps WHERE TrapID=" & intTrapID)
                            Next
                        End If
                    Else
                        If MsgBox("Delete this trap?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then objDB.Execute("DELETE FROM syslogtraps WHERE TrapID=" & intTrapID)
                    End If
                End If
                ' The list is refilled after every command, including a cancelled one and
                ' "Refresh".
                FillSyslogTraps()
            Else
                If lstSNMPTraps.SelectedItems.Count > 0 Then intTrapID = lstSNMPTraps.SelectedItems(0).Tag
                If objMNU.Text = "Add Trap" OrElse (objMNU.Text = "Edit Trap" AndAlso intTrapID > 0) Then
                    If lstSNMPTraps.SelectedItems.Count > 1 Then
                        For Each objTrap As ListViewItem In lstSNMPTraps.SelectedItems
                            intTrapID = CInt(objTrap.Tag)
                            Dim objFrmTrap As New frmProbeSNMPTrapDialog(intTrapID, m_intComputerID)
                            objFrmTrap.ShowDialog(Me)
                        Next
                    Else
                        Dim objFrmTrap As New frmProbeSNMPTrapDialog(intTrapID, m_intComputerID)
                        objFrmTrap.ShowDialog(Me)
                    End If
                ElseIf objMNU.Text = "Delete Trap" AndAlso intTrapID > 0 Then
                    If lstSNMPTraps.SelectedItems.Count > 1 Then
                        If MsgBox("Delete these traps?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            For Each objTrap As ListViewItem In lstSNMPTraps.SelectedItems
                                intTrapID = CInt(objTrap.Tag)
                                objDB.Execute("DELETE FROM snmptraps WHERE TrapID=" & intTrapID)
                            Next
                        End If
                    Else
                        If MsgBox("Delete this trap?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then objDB.Execute("DELETE FROM snmptraps WHERE TrapID=" & intTrapID)
                    End If
                End If
                FillSnmpTraps()
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> TrapCommands'.  Message: " & ex.Message)
        End Try
    End Sub

    '''<summary>
    '''Fills the lists/listviews of rich information
    '''</summary>
    Friend Sub filldisplay()
        ' Starts cursor
        Me.Cursor = Cursors.AppStarting
        Try
            barStatus.Text = "Filling Network Information"
            fillDevices()
        Catch ex As Exception
        End Try

        Try
            fillNetwork()
        Catch ex As Exception
        End Try

        Try
            barStatus.Text = "Filling Hardware Information"
            fillHardware()
        Catch ex As Exception
        End Try

        Try
            barStatus.Text = "Filling LT Options"
            fillLTOptions()
        Catch ex As Exception
        End Try

        Try
            ' The status text is set after fillSysInfo returns, so "Filling Device Information"
            ' shows while the next step runs.
            fillSysInfo()
            barStatus.Text = "Filling Device Information"
        Catch ex As Exception
        End Try

        ' From here to the BIOS fill everything sits in one Try, so an error skips the remaining
        ' fields. FillMaintenanceMode still runs because it is outside this Try.
        Try
            barStatus.Text = "Filling Virus Info"
            fillVirusScanner()
            Try
                ' Tag keeps the state as loaded next to the shown state. The stored value is cast
                ' directly to CheckState: 0 is unchecked, 1 checked, 2 indeterminate.
                chkMaster.Tag = CType(computersHash("Master"), CheckState)
                chkMaster.CheckState = CType(computersHash("Master"), CheckState)
            Catch ex As Exception
            End Try

            ' Tag stays 1 while the list is rebuilt, selected and passed once through
            ' cbxContacts_SelectedIndexChanged, and is reset to 0 afterwards.
            cbxContacts.Tag = 1
            cbxContacts.BeginUpdate()
            cbxContacts.Items.Clear()
            ' The "Not Selected" entry carries value 0. It is the fallback selection if the
            ' contact lookup below throws.
            cbxContacts.Items.Add("Not Selected" & vbNullChar & "0")
            cbxContacts.Items.AddRange(objCache.GetContactListing(CInt(computersHash("ClientID").ToString), objDB))
            cbxContacts.EndUpdate()
            cbxContacts.SelectedIndex = 0
            Try
                ' If reading or finding ContactID throws, the selection stays on "Not Selected".
                cbxContacts.SelectedIndex = FindInCombo(cbxContacts, CInt(computersHash("ContactID")), -1)
            Catch ex As Exception
            End Try
            cbxContacts_SelectedIndexChanged(cbxContacts, Nothing)

            cbxContacts.Tag = 0

            ' Tag holds the raw ID and Text the name, with "Not Selected" as the fallback.
            ' Location follows the same pattern.
            txtClientID.Tag = computersHash("ClientID").ToString
            txtClientID.Text = getClientName(CInt(computersHash("ClientID")), "Not Selected")

            txtLocationID.Tag = computersHash("LocationID").ToString
            txtLocationID.Text = getLocationName(CInt(computersHash("LocationID")), "Not Selected")
            Try
                ' A missing or unparsable asset date sets both Tag and Value to the current time.
                dtpAssetDate.Tag = DateTime.Parse(computersHash("Assetdate").ToString)
                dtpAssetDate.Value = DateTime.Parse(computersHash("Assetdate").ToString)
            Catch ex As Exception
                dtpAssetDate.Tag = Now()
                dtpAssetDate.Value = Now()
            End Try

            txtInstalledDate.Text = computersHash("DateAdded").ToString

            Try
                txtAssetTag.Text = computersHash("AssetTag").ToString
                oldAssetText = txtAssetTag.Text
            Catch
            End Try
            ' A missing or blank value shows "No Heartbeat Data". A value that will not parse is
            ' shown raw; otherwise it is converted by FromServerDate.
            If computersHash.ContainsKey("LastHeartbeatTime") AndAlso computersHash("LastHeartbeatTime").ToString.Trim <> "" Then
                Try
                    LastHeartbeatTextBox.Text = FromServerDate(DateTime.Parse(computersHash("LastHeartbeatTime").ToString)).ToString
                Catch
                    LastHeartbeatTextBox.Text = computersHash("LastHeartbeatTime").ToString
                End Try
            Else
                LastHeartbeatTextBox.Text = "No Heartbeat Data"
            End If
            Try
                fillBios()
            Catch
            End Try
        Catch ex As Exception
        End Try
        Me.FillMaintenanceMode()
        ' Resets cursor back to default
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' am loading up the data that is needed for the form updates
    ''' </summary>
    Private Sub doPostEvents()
        ' Copies identity values from computersHash into fields, builds the title, decodes flags
        ' and starts background refresh. Any error inside the Try is swallowed.
        barStatus.Text = "Base Data Load Complete, Starting Timer"
        Dim sElnoLin As String
        Try
            strComments = txtComment.Text
            m_strComputerName = computersHash("Name").ToString
            m_intClientID = CInt(computersHash("ClientID"))
            m_intLocationID = CInt(computersHash("LocationID"))

            ' For example "ClientA \ Site1 \ PC1 ( 42 )", with "Not Selected" for an unknown
            ' client or location.
            m_strTitle = getClientName(m_intClientID, "Not Selected") & " \ " & getLocationName(m_intLocationID, "Not Selected") & " \ " & m_strComputerName & " ( " & m_intComputerID & " )"
            m_strTitle &= Space(5) & "Phone: " & computersHash("Phone").ToString
            ' Shows the machine's local time: the viewer's UTC offset is removed, then
            ' the stored TimeZone hours are added. For example, a viewer at UTC+2 at 14:30 with
            ' TimeZone -5 gets 14:30 - 2 = 12:30, then - 5 = 07:30. The full local offset is
            ' used, so a +5:30 zone is treated as +5.5.
            m_strTitle &= Space(5) & "Time: " & DateTime.Now.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(Now()).TotalHours * -1).AddHours(CDbl(computersHash("TimeZone"))).ToShortTimeString

            barStatus.Text = "Refreshing Tooltips"
            Call refreshToolTips()

            ' Flags is a bitmask: 1 is FastTalk, 4 LockDown and 16 Master. For example, 21
            ' (16+4+1) sets all three, and 5 sets LockDown and FastTalk but not Master.
            m_bLockDown = (4 And CInt(computersHash("flags"))) <> 0
            m_bFastTalk = (1 And CInt(computersHash("flags"))) <> 0
            m_bMaster = (16 And CInt(computersHash("flags"))) <> 0
            barStatus.Text = " "

            ' The timer is only started when idle, so a repeat call does not restart it.
            If Not tmrStatus.Enabled Then
                barStatus.Text = "Starting Timer"
                tmrStatus.Enabled = True
                tmrStatus.Start()
            End If
            ' The watcher is used only with a folder-based server on a non-slow link, and only if
            ' the ScreenShots folder exists. It is created once and reused afterwards.
            If Not objConfig.ServerName.ToLower.StartsWith("http") AndAlso Not MireVia.objConfig.SlowLink Then
                sElnoLin = objConfig.Main.Item("ElnoLin").ToString & "\ScreenShots\"
                If Directory.Exists(objConfig.Main.Item("ElnoLin").ToString & "\ScreenShots\") Then
                    Try
                        If m_ssWatcher Is Nothing Then
                            m_ssWatcher = New clsFileWatcher
                            m_ssWatcher.Watch(sElnoLin, "*.jpg")
                        End If
                    Catch
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
        ' These screenshot menu items are enabled even when the steps above failed, because they
        ' sit outside the Try.
        mnuScreenshot.MenuItems(0).Enabled = True
        mnuScreenshot.MenuItems(1).Enabled = True
        mnuScreenshot.MenuItems(2).Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the network device whose IP matches the router address box.
    ''' </summary>
    Public Sub NEtdeviceClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Backslashes and quotes are doubled so the address stays inside the SQL string
            ' literal. With no matching device, "-9999" is passed to OpenWindow_NetDevice.
            modMain.objFrmMain.OpenWindow_NetDevice(Nothing, Nothing, objDB.GetSQL("SELECT DeviceID FROM networkdevices WHERE IPAddress = '" & Me.txtRouterAddress.Text.Replace("\", "\\").Replace("'", "''") & "'", "-9999"))
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> txtRouterAddress -> openDeviceMenuItem'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
