Imports System.IO
Imports EvvaLin.Interfaces

' The fill routines of the computer screen that no other part holds: each fills its tab's lists
' from the computer's row (computersHash, the old colon-delimited inventory strings) or from the
' computer's rows in the inventory tables.
Partial Public Class frmOutput

    ' Details kept next to the lists for the selected-item views and menus.
    Private startupHash As Hashtable
    Private m_printerAttribs As Hashtable
    Private m_videoDetails As Hashtable
    Private m_nicDetails As Hashtable
    Private usersHash As Hashtable
    Private m_DriveSmartStatus As Hashtable
    ' Commands sent from this window, newest last.
    Private Shared m_LastCommands As ArrayList
    Private mnuRedirect As ContextMenu
    Private m_bTrayRunning As Boolean
    Private m_DefaultRemoteControl As Integer

#Region "Helpers"

    ''' <summary>
    ''' Runs a query over this computer's rows; @cid is the computer's ID.
    ''' </summary>
    Private Function ComputerRows(ByVal sql As String) As DataTable
        Dim query As New ParameterizedQuery With {.Query = sql}
        query.Parameters.Add(New QueryParameter("@cid", m_intComputerID.ToString()))
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function

    ' A column the row does not carry reads as an empty string.
    Private Shared Function ColText(ByVal dr As DataRow, ByVal name As String) As String
        If Not dr.Table.Columns.Contains(name) OrElse dr.IsNull(name) Then Return ""
        Return dr(name).ToString
    End Function

    ' A computersHash entry that is missing reads as an empty string.
    Private Function HashText(ByVal key As String) As String
        If computersHash Is Nothing OrElse Not computersHash.ContainsKey(key) OrElse computersHash(key) Is Nothing Then Return ""
        Return computersHash(key).ToString
    End Function

    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal Value As String, ByVal Shown As Boolean) As ListViewItem.ListViewSubItem
        ' A shown column puts the value in Text. A hidden column puts the column name in Text and
        ' keeps the value in Tag.
        Dim t As New ListViewItem.ListViewSubItem
        If Shown Then
            t.Text = Value
        Else
            t.Text = name
            t.Tag = Value
        End If
        Return t
    End Function

    ' Two-digit seconds for the status bar: "7" becomes "07".
    Private Shared Function addZero(ByVal value As String) As String
        If value.Length = 1 Then Return "0" & value
        Return value
    End Function

#End Region

#Region "Summary tab"

    ' Network section of the summary: addresses, DNS, ports and shares.
    Private Sub fillNetwork()
        fillIPs()
        fillDNS()
        txtDomain.Text = HashText("Domain")
        fillNicShares()
    End Sub

    ' Hardware section of the summary: IRQs, DMA channels, base addresses and the device lists.
    Private Sub fillHardware()
        fillIRQs()
        fillDMAs()
        fillAddresses()
        txtTempFiles.Text = HashText("tempfiles")
    End Sub

    ' The devices of the old inventory strings: memory, processors and modems.
    Private Sub fillDevices()
        fillDevices_Memory()
        fillDevices_CPU()
        fillDevices_Modems()
    End Sub

    ' Memory banks, one per "|" entry of computers.Memory, fields split on ":".
    Private Sub fillDevices_Memory()
        FillDelimitedList(lstMemory, HashText("Memory"))
    End Sub

    ' Processors, one per "|" entry of computers.Processors.
    Private Sub fillDevices_CPU()
        FillDelimitedList(lstProcessors, HashText("Processors"))
    End Sub

    ' Modems, one per "|" entry of computers.Modems (name, port, connection type).
    Private Sub fillDevices_Modems()
        FillDelimitedList(lstModems, HashText("Modems"))
    End Sub

    ' One item per "|" entry; the entry's ":" fields fill the item and its sub-items.
    Private Shared Sub FillDelimitedList(ByVal lst As ListView, ByVal value As String)
        lst.BeginUpdate()
        lst.Items.Clear()
        For Each entry As String In value.Split("|"c)
            If entry.Trim = "" OrElse entry.Trim = "Obsolete" Then Continue For
            Dim fields() As String = entry.Split(":"c)
            With lst.Items.Add(fields(0))
                For i As Integer = 1 To fields.Length - 1
                    .SubItems.Add(fields(i))
                Next
            End With
        Next
        lst.EndUpdate()
    End Sub

    ' Agent settings of the summary: options read from the flags and agent fields.
    Private Sub fillLTOptions()
        Dim flags As Integer = 0
        Integer.TryParse(HashText("flags"), flags)
        chkLockedDown.Checked = (flags And 4) <> 0
        chkFastTalk.Checked = (flags And 1) <> 0
        chkProbe.Checked = (flags And 128) <> 0
        txtServiceVersion.Text = HashText("ServiceVersion")
        txtVersion.Text = HashText("Version")
        txtPassword.Text = HashText("Password")
    End Sub

    ' System information of the summary.
    Private Sub fillSysInfo()
        txtName.Text = HashText("Name")
        txtOS.Text = HashText("OS")
        txtWinDir.Text = HashText("WinDir")
        txtPCDate.Text = HashText("PCDate")
        txtTimeZone.Text = HashText("TimeZone")
        txtLastContact.Text = HashText("LastContact")
        txtLastContact.Tag = HashText("LastContact")
        txtComment.Text = HashText("Comment")
        txtWindowsUpdate.Text = HashText("WindowsUpdate")
        txtDataIN.Text = HashText("DataIn")
        txtDataOut.Text = HashText("DataOut")
        txtBandwidth.Text = HashText("bandwidth")
        txtManagementIP.Text = HashText("ManagementIP")
        txtManagementPort.Text = HashText("ManagementPort")
        Dim upSeconds As Long = 0
        If Long.TryParse(HashText("UpTime"), upSeconds) Then txtUptime.Text = TimeSpan.FromSeconds(upSeconds).ToString
        Dim idle As Long = 0
        If Long.TryParse(HashText("IdleTime"), idle) Then txtUserIdle.Text = TimeSpan.FromSeconds(idle).ToString
        lstUsers.Items.Clear()
        usersHash.Clear()
        For Each account As String In HashText("UserAccounts").Split(":"c)
            If account.Trim <> "" AndAlso Not usersHash.ContainsKey(account) Then
                usersHash.Add(account, account)
                lstUsers.Items.Add(account)
            End If
        Next
    End Sub

    ' BIOS fields of the summary.
    Private Sub fillBios()
        txtBiosName.Text = HashText("BiosName")
        txtBiosVer.Text = HashText("BiosVer")
        txtBiosMFG.Text = HashText("BiosMFG")
        txtBiosFlash.Text = HashText("BiosFlash")
    End Sub

#End Region

#Region "Inventory tabs"

    ' Drives of the computer with their fragmentation.
    Friend Sub fillDrives()
        Try
            Dim rows As DataTable = ComputerRows("SELECT drives.*, defragmentation.FileFrag, defragmentation.FreeFrag FROM drives LEFT JOIN defragmentation ON drives.DriveID=defragmentation.driveid WHERE drives.ComputerID=@cid ORDER BY Letter")
            Dim state As ListViewState = PrepareListView(lstDrives)
            m_DriveSmartStatus.Clear()
            For Each dr As DataRow In rows.Rows
                With lstDrives.Items.Add(ColText(dr, "DriveID"))
                    .Tag = ColText(dr, "DriveID")
                    .SubItems.Add(ColText(dr, "Letter"))
                    .SubItems.Add(ColText(dr, "Size"))
                    .SubItems.Add(ColText(dr, "Free"))
                    .SubItems.Add(ColText(dr, "FreeFrag"))
                    .SubItems.Add(ColText(dr, "FileFrag"))
                    .SubItems.Add(ColText(dr, "FileSystem"))
                    .SubItems.Add(ColText(dr, "Model"))
                    .SubItems.Add(ColText(dr, "VolumeName"))
                    .SubItems.Add(If(ColText(dr, "SSD") = "1" OrElse ColText(dr, "SSD") = "True", "Yes", "No"))
                    .SubItems.Add(If(ColText(dr, "Internal") = "1" OrElse ColText(dr, "Internal") = "True", "Yes", "No"))
                    ' Missing drives are greyed.
                    If ColText(dr, "Missing") = "1" OrElse ColText(dr, "Missing") = "True" Then .ForeColor = Color.Gray
                End With
                m_DriveSmartStatus(ColText(dr, "DriveID")) = ColText(dr, "SmartStatus")
            Next
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillDrives'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Printers of the computer.
    Friend Sub fillPrinters()
        Try
            Dim rows As DataTable = ComputerRows("SELECT * FROM printers WHERE ComputerID=@cid ORDER BY Name")
            Dim state As ListViewState = PrepareListView(lstPrinters)
            m_printerAttribs.Clear()
            For Each dr As DataRow In rows.Rows
                With lstPrinters.Items.Add(ColText(dr, "Name"))
                    .Tag = ColText(dr, "PrinterID")
                    .SubItems.Add(ColText(dr, "PortName"))
                    .SubItems.Add(ColText(dr, "Resolution"))
                    .SubItems.Add(ColText(dr, "PaperTypes"))
                End With
                m_printerAttribs(ColText(dr, "Name")) = ColText(dr, "Attributes")
            Next
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillPrinters'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Processes of the computer, with the number of computers that run the same process.
    Friend Sub fillProcesses()
        Try
            Dim rows As DataTable = ComputerRows("SELECT p.*, (SELECT COUNT(DISTINCT p2.ComputerID) FROM processes p2 WHERE p2.Name=p.Name) AS ProcessCount FROM processes p WHERE p.ComputerID=@cid ORDER BY p.Name")
            Dim state As ListViewState = PrepareListView(lstProcesses)
            For Each dr As DataRow In rows.Rows
                With lstProcesses.Items.Add(ColText(dr, "Name"))
                    .Tag = ColText(dr, "ProcID")
                    .SubItems.Add(ColText(dr, "ProcID"))
                    .SubItems.Add(ColText(dr, "Priority"))
                    .SubItems.Add(ColText(dr, "CreationDate"))
                    .SubItems.Add(ColText(dr, "CPUTime"))
                    .SubItems.Add(ColText(dr, "MemSize"))
                    .SubItems.Add(ColText(dr, "procpath"))
                    .SubItems.Add(ColText(dr, "ProcessCount"))
                    .SubItems.Add(ColText(dr, "Args"))
                End With
            Next
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillProcesses'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Services of the computer.
    Friend Sub fillServices()
        Try
            Dim rows As DataTable = ComputerRows("SELECT * FROM services WHERE ComputerID=@cid ORDER BY Name")
            Dim state As ListViewState = PrepareListView(lstServices)
            For Each dr As DataRow In rows.Rows
                With lstServices.Items.Add(ColText(dr, "Name"))
                    .Tag = ColText(dr, "Name")
                    .SubItems.Add(ColText(dr, "Display"))
                    .SubItems.Add(ColText(dr, "State"))
                    .SubItems.Add(ColText(dr, "Startup"))
                    .SubItems.Add(ColText(dr, "ServiceType"))
                    .SubItems.Add(ColText(dr, "UserName"))
                    .SubItems.Add(ColText(dr, "PathName"))
                    .SubItems.Add(ColText(dr, "RunLevels"))
                End With
            Next
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillServices'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Startup entries of the computer with the name of their definition.
    Friend Sub fillStartup()
        Try
            Dim rows As DataTable = ComputerRows("SELECT autostartup.*, autostartupdefs.Name AS DefName FROM autostartup LEFT JOIN autostartupdefs ON autostartupdefs.AUTODEFID=autostartup.AutoDefID WHERE autostartup.ComputerID=@cid")
            Dim state As ListViewState = PrepareListView(lstStartup)
            startupHash.Clear()
            For Each dr As DataRow In rows.Rows
                With lstStartup.Items.Add(ColText(dr, "DefName"))
                    .Tag = ColText(dr, "AutoStartID")
                    .SubItems.Add(ColText(dr, "Name"))
                    .SubItems.Add(ColText(dr, "Value"))
                    .SubItems.Add(ColText(dr, "Filename"))
                End With
                startupHash(ColText(dr, "AutoStartID")) = ColText(dr, "Name")
            Next
            FinishListView(state, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillStartup'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Software of the computer in its LabListView (set up once, refreshed on every visit).
    Friend Sub fillSoftware()
        Try
            If lstSoftware.m_objdb Is Nothing Then
                Dim l As New ILabListView.LabListViewProperties
                ' Arguments inside IF and functions are separated by ';;', as the field list is split on commas.
                ' App Name and App Listing (black- or whitelisted) are what the list's black/white
                ' list items read (ProcessCommandArgs).
                l.fieldlist = "software.Name as `App Name`,software.Version as `Version`,software.DateInstalled as `Date Installed`,software.Size as `Size`,software.Location as `Location`,software.Uninstall as `Uninstall`,software.Last_date as `Last Seen`," &
                    "IF(EXISTS(SELECT 1 FROM applicationblacklist b WHERE b.Name=software.Name);;'Blacklisted';;IF(EXISTS(SELECT 1 FROM applicationwhitelist w WHERE w.Name=software.Name);;'Whitelisted';;'')) as `App Listing`"
                l.columnlist = "App Name,Version,Date Installed,Size,Location,Last Seen,App Listing"
                l.hiddenlist = "Uninstall"
                l.body = "From software"
                l.where = "software.ComputerID=" & m_intComputerID
                l.idColumn = "software.AppId"
                l.sortField = "Name"
                l.groupField = ""
                l.sortOrder = 0
                l.filterControl = ""
                l.formatControl = ""
                l.iconControl = ""
                l.imageList = objFrmMain.imgListNav
                l.settingsName = "Agent Software"
                With lstSoftware
                    .m_objdb = objDB
                    .PrepareListItemHandler = AddressOf Me.PrepareSubItem
                    .Properties = l
                End With
            End If
            lstSoftware.RefreshList()
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillSoftware'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Commands of the computer, newest first.
    Friend Sub fillPendingCommands()
        Try
            Dim rows As DataTable = ComputerRows("SELECT * FROM commands WHERE ComputerID=@cid ORDER BY cmdid DESC LIMIT 200")
            Dim state As ListViewState = PrepareListView(lstCommands)
            Dim pending As Integer = 0
            Dim running As Integer = 0
            For Each dr As DataRow In rows.Rows
                Dim cmd As String = ColText(dr, "Command")
                Dim cmdName As String = cmd
                Dim cmdNumber As Integer
                If Integer.TryParse(cmd, cmdNumber) AndAlso [Enum].IsDefined(GetType(RemoteCommandIDs), cmdNumber) Then cmdName = [Enum].GetName(GetType(RemoteCommandIDs), cmdNumber)
                Dim status As Integer = 0
                Integer.TryParse(ColText(dr, "Status"), status)
                If status < 2 Then pending += 1 Else If status = 2 Then running += 1
                Dim output As String = ColText(dr, "output")
                With lstCommands.Items.Add(cmdName)
                    .Tag = ColText(dr, "cmdid")
                    .SubItems.Add(CommandStatusText(status))
                    ' The list shows the first line of the output; Tag keeps all of it.
                    With .SubItems.Add(output.Split(ControlChars.Lf)(0))
                        .Tag = output
                    End With
                    .SubItems.Add(ColText(dr, "DateUpdated"))
                    .SubItems.Add(ColText(dr, "Parameters"))
                    .SubItems.Add(ColText(dr, "User"))
                    .SubItems.Add(If(ColText(dr, "FastTalk") = "1", "Yes", ""))
                End With
            Next
            FinishListView(state, True)
            txtPendingC.Text = pending.ToString
            txtRunningC.Text = running.ToString
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillPendingCommands'.  Message: " & ex.Message)
        End Try
    End Sub

    ' The command states of the commands table: 0 queued, 1 sent, 2 executing, 3 success, 4 failed.
    Private Shared Function CommandStatusText(ByVal status As Integer) As String
        Select Case status
            Case 0 : Return "Pending"
            Case 1 : Return "Sent"
            Case 2 : Return "Executing"
            Case 3 : Return "Success"
            Case 4 : Return "Failed"
            Case Else : Return status.ToString
        End Select
    End Function

    ' The event log lists of the logs tab, one per log, last day of entries.
    Friend Sub fillLogs()
        FillEventLogList(llvApplicationLog, "EventLogs.LogName='Application'", "ApplicationEventLog")
        FillEventLogList(llvSecurityLog, "EventLogs.LogName='Security'", "SecurityEventLog")
        FillEventLogList(llvSystemLog, "EventLogs.LogName='System'", "SystemEventLog")
        FillEventLogList(llvWUpdateLog, "EventLogs.LogName='Windows Update'", "WUpdateEventLog")
        FillEventLogList(llvOtherLogs, "EventLogs.LogName not in ('Application','Security','System','Windows Update','Syslog')", "OtherEventLog")
    End Sub

    ' Sets up one event log list the way FillSyslogLogs sets up the syslog list, then refreshes it.
    Private Sub FillEventLogList(ByVal llv As LabListView, ByVal logFilter As String, ByVal settings As String)
        Try
            With llv
                .SQLWhere = logFilter & " and EventLogs.ComputerID=" & Me.m_intComputerID & " and EventLogs.Timegen>Date_Add(CurDate(),Interval -1 day) "
                .SettingsName = settings
                If .SQLBody.Length <= 2 Then
                    .m_objdb = objdbfrm
                    .FieldList = New ArrayList("EventLogs.LogName as `Log Name`,ELT(EventLogs.EventType;;'Error';;'Information';;'Warning';;'Security Denied';;'Security Granted') as `Log Event Type`,EventLogs.Source as `Log Source`,EventLogs.TimeGen as `Log Time Generated`,EventLogs.Message as `Log Message`,EventLogs.EventID  as `Log EventID`,IFNULL(h_EventLogs.Times;;0) as `Log Times Occurred`".Split(","c))
                    .ColumnList = New ArrayList("Log Name,Log Event Type,Log Source,Log EventID,Log Time Generated,Log Message".Split(","c))
                    .HiddenList = New ArrayList("EventLogs.EventType,".Split(","c))
                    .SQLBody = "From EventLogs LEFT Join h_EventLogs on h_EventLogs.ComputerID=EventLogs.ComputerID and  h_EventLogs.EventID=EventLogs.EventID" &
                        " and  h_EventLogs.Source=EventLogs.Source  and  h_EventLogs.LogName=EventLogs.LogName "
                    .IDColumn = "EventLogs.ComputerID"
                    .SortField = "Log Time Generated"
                    .GroupField = ""
                    .SortOrder = 0
                    .ImageList = objFrmMain.imgListNav
                    .IconControl = "129|EventType|1,1,128|1,3,127|1,4,128|"
                    .PrepareListItemHandler = New ILabListView.PrepareSubItem(AddressOf PrepareSubItem)
                    .ListTag = New modCommands.EvvaLinListArguments()
                End If
                .RefreshList()
            End With
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillLogs'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Alerts of the computer, newest first, in a list on the summary's alerts panel.
    Private Sub fillAlerts()
        Try
            Dim lst As ListView
            If pnlAlerts.Controls.Count > 0 AndAlso TypeOf pnlAlerts.Controls(0) Is ListView Then
                lst = DirectCast(pnlAlerts.Controls(0), ListView)
            Else
                lst = New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .Name = "lstAlerts"}
                lst.Columns.Add("Date", 110)
                lst.Columns.Add("Source", 70)
                lst.Columns.Add("Message", 200)
                pnlAlerts.Controls.Add(lst)
            End If
            Dim rows As DataTable = ComputerRows("SELECT AlertID, AlertDate, Source, Message, Severity FROM alerts WHERE ComputerID=@cid ORDER BY AlertDate DESC LIMIT 100")
            lst.BeginUpdate()
            lst.Items.Clear()
            For Each dr As DataRow In rows.Rows
                With lst.Items.Add(ColText(dr, "AlertDate"))
                    .Tag = ColText(dr, "AlertID")
                    .SubItems.Add(ColText(dr, "Source"))
                    .SubItems.Add(ColText(dr, "Message"))
                End With
            Next
            lst.EndUpdate()
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> fillAlerts'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
