' Drives the page-by-page flow of the monitor wizard. The start page's Next handler sets AgentType
' from the chosen radio button and jumps to that type's tab. Each type page's Next handler checks
' its required fields and moves on, and the Load routines fill a page's lists just before it is
' shown. AgentType, ProtoType, mComputerID, SQLAgent, PrevTab and PrevTab2 are form-level state
' shared by the handlers, and later pages read what earlier ones set. So AgentType and ProtoType
' must be set before LoadWhere, LoadContact or LoadFinish run. LoadFinish reads the controls on
' every page to build the closing summary, including the packed alert message.
Imports System.IO

''' <summary>
''' Helps create an agent with the Monitor Wizard.
''' </summary>
Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

#Region "Load Pages"

    ''' <summary>
    ''' Load Finish.
    ''' </summary>
    Private Sub LoadFinish()
        ' The heading and the name box depend on AgentType. Type 1 is a scheduled maintenance task
        ' and gets no name box here; every other type is a monitor that must be named.
        If AgentType = 1 Then
            lblSummary.Text = "New Scheduled Task" & vbCrLf
        Else
            lblSummary.Text = "Name and Finish Monitor" & vbCrLf
            txtAgentName.Visible = True
        End If
        lblSummary.Text += "------------------------------------------" & vbCrLf

        ' AgentType values match the start page radio buttons handled in btnMainNext_Click: 1
        ' maintenance, 2 network, 3 event log, 4 system info, 5 performance counter, 6 service or
        ' process, 7 file or folder, 8 WMI query, 9 executable. Each case appends only the fields
        ' that type's pages collect.
        Select Case AgentType
            Case 1
                '----------MAINTENANCE MODE-------------
                lblSummary.Text &= "Task To Perform: " & vbTab & cbxMaintTask.Text & vbCrLf
                ' Only the first four maintenance tasks take a parameter. For those,
                ' btnTaskNext_Click refuses to leave the page while txtParam is empty, so the line
                ' is shown only for them.
                If cbxMaintTask.SelectedIndex < 4 Then lblSummary.Text &= "Parameters: " & vbTab & txtParam.Text & vbCrLf
            Case 2
                '---------MONITOR NETWORK---------------
                lblSummary.Text &= "HostName: " & vbTab & txtNetHost.Text & vbCrLf
                ' ProtoType is set by btnProtoNext_Click (1 ping, 2 TCP, 3 UDP, 4 SNMP), or to 5
                ' for a website check chosen on the start page. With 5 no case matches, so only
                ' the host line appears.
                Select Case ProtoType
                    Case 1
                        lblSummary.Text &= "Port: " & vbTab & vbTab & "Ping" & vbTab & vbCrLf
                    Case 2
                        lblSummary.Text &= "Port: " & vbTab & vbTab & cbxPort.Text & vbCrLf
                        lblSummary.Text &= "Send: " & vbTab & vbTab & txtDataOut.Text & vbCrLf
                        lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                        lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
                    Case 3
                        lblSummary.Text &= "Port: " & vbTab & vbTab & cbxPort.Text & vbCrLf
                        lblSummary.Text &= "Send: " & vbTab & vbTab & txtDataOut.Text & vbCrLf
                        lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                        lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
                    Case 4
                        lblSummary.Text &= "Port: " & vbTab & "SNMP" & vbCrLf
                        lblSummary.Text &= "Community: " & vbTab & txtNetCommunity.Text & vbCrLf
                        lblSummary.Text &= "OID: " & vbTab & vbTab & txtNetOID.Text & vbCrLf
                        lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                        lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
                End Select
            Case 3
                '-------------MONITOR EVENTMESSAGE----------
                If chkEvtLocal.Checked Then
                    lblSummary.Text &= "Log File: " & vbTab & vbTab & cbxEvtLogFile.Text & vbCrLf
                    lblSummary.Text &= "Event Type: " & vbTab & cbxEvtType.Text & vbCrLf
                    lblSummary.Text &= "Event Source: " & vbTab & txtEvtSource.Text & vbCrLf
                    lblSummary.Text &= "Event ID: " & vbTab & txtEventID.Text & vbCrLf
                Else
                    lblSummary.Text &= "Log File: " & vbTab & vbTab & cbxEvtLogFile.Text & vbCrLf
                    lblSummary.Text &= "Event Type: " & vbTab & cbxEvtType.Text & vbCrLf
                    lblSummary.Text &= "Event Source: " & vbTab & txtEvtSource.Text & vbCrLf
                    lblSummary.Text &= "Event ID: " & vbTab & txtEventID.Text & vbCrLf
                    lblSummary.Text &= "Event Message: " & txtEventMsg.Text & vbCrLf
                End If
            Case 4
                '----------------MONITOR SYSINFO--------------
                lblSummary.Text &= "System Check: " & vbTab & cbxSystemInfo.Text & vbCrLf
            Case 5
                '--------------MONITOR PERF COUNTER-----------------------------
                lblSummary.Text &= "Perf Object: " & vbTab & cbxPerfObject.Text & vbCrLf
                lblSummary.Text &= "Perf Counter: " & vbTab & cbxPerfCounter.Text & vbCrLf
                lblSummary.Text &= "Perf Instance: " & vbTab & cbxPerfInstance.Text & vbCrLf
                lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
            Case 6
                '-------------MONITOR SVC
                If cbxSvcProcess.SelectedIndex = 0 Then
                    lblSummary.Text &= "Service: " & vbTab & vbTab & cbxSrvProcName.Text & vbCrLf
                Else
                    lblSummary.Text &= "Process: " & vbTab & vbTab & cbxSrvProcName.Text & vbCrLf
                End If
                ' ChkSrvProcType selects which state raises the alert: checked alerts when the
                ' item is not running, unchecked when it is found running.
                If ChkSrvProcType.Checked Then
                    lblSummary.Text &= "Action: " & vbTab & vbTab & "Alert when not running" & vbCrLf
                Else
                    lblSummary.Text &= "Action: " & vbTab & vbTab & "Alert if found running" & vbCrLf
                End If
            Case 7
                '---------------MONITOR FILE/FOLDER------------
                If chkFileDirectory.Checked Then
                    lblSummary.Text &= "Directory: " & vbTab & txtFileDir.Text & vbCrLf
                    If chkFileDirExists.Checked Then
                        lblSummary.Text &= "Action: " & vbTab & vbTab & "Check Directory Exists" & vbCrLf
                    Else
                        lblSummary.Text &= "Action: " & vbTab & vbTab & "Check Count of Files" & vbCrLf
                    End If
                Else
                    lblSummary.Text &= "File Name: " & vbTab & txtFileDir.Text & vbCrLf
                    If chkFileDirExists.Checked Then
                        lblSummary.Text &= "Action: " & vbTab & vbTab & "Check File Exists" & vbCrLf
                    Else
                        lblSummary.Text &= "Action: " & vbTab & vbTab & "Check Size of File" & vbCrLf
                    End If
                End If
            Case 8
                lblSummary.Text &= "WMI Query: " & vbTab & cbxWMIQuery.Text & vbCrLf
                lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
            Case 9
                lblSummary.Text &= "Executable: " & vbTab & cbxExeToRun.Text & vbCrLf
                lblSummary.Text &= "Arguments: " & vbTab & txtEXEArgs.Text & vbCrLf
                lblSummary.Text &= "Compare Method: " & vbTab & cbxComparor.Text & vbCrLf
                lblSummary.Text &= "Compare with: " & vbTab & UcComparerData1.DisplayText & vbCrLf
        End Select
        ' Index 7 of cbxInterval is the custom choice, whose value comes from TxtInterval in
        ' seconds. For example, a TxtInterval of 90 gives 'Check Interval: 90 Seconds'. Only the
        ' label differs between tasks and monitors.
        If AgentType = 1 Then
            If cbxInterval.SelectedIndex = 7 Then
                lblSummary.Text &= "Frequency: " & vbTab & TxtInterval.Text & " Seconds" & vbCrLf
            Else
                lblSummary.Text &= "Frequency: " & vbTab & cbxInterval.Text & vbCrLf
            End If
        Else
            If cbxInterval.SelectedIndex = 7 Then
                lblSummary.Text &= "Check Interval: " & vbTab & TxtInterval.Text & " Seconds" & vbCrLf
            Else
                lblSummary.Text &= "Check Interval: " & vbTab & cbxInterval.Text & vbCrLf
            End If
        End If
        ' mComputerID encodes the target. A value of 0 means none was preset, so the Where page's
        ' choices are shown. A negative value is a group ID, so -7 looks up group 7. A positive
        ' value is one computer's ID. Network monitors (type 2) list only the computer, not the
        ' client, location or group.
        If mComputerID = 0 Then
            If AgentType <> 2 Then
                lblSummary.Text &= "Client: " & vbTab & vbTab & cbxClients.Text & vbCrLf
                lblSummary.Text &= "Location: " & vbTab & vbTab & cbxLocations.Text & vbCrLf
                lblSummary.Text &= "Computer: " & vbTab & cbxComputers.Text & vbCrLf
                lblSummary.Text &= "Group: " & vbTab & vbTab & cbxAgentGroup.Text & vbCrLf
            Else
                lblSummary.Text &= "Computer: " & vbTab & cbxComputers.Text & vbCrLf
            End If
        ElseIf mComputerID < 0 Then
            lblSummary.Text &= "Group: " & vbTab & vbTab & modDBaseHelper.getGroupName(Math.Abs(mComputerID)) & vbCrLf
        Else
            lblSummary.Text &= "Computer: " & vbTab & modDBaseHelper.getComputerName(mComputerID) & vbCrLf
        End If
        ' Alert details are added only for monitors; scheduled tasks (type 1) have none.
        If AgentType > 1 Then
            lblSummary.Text &= "Alert Style: " & vbTab & cbxAlertStyle.Text & vbCrLf
            lblSummary.Text &= "Alert Template: " & vbTab & AlertTemplateSelector.cbxAlertTemplate.Text & vbCrLf
            ' alertText is packed as the success part, then '!!!', then the failure part. Each
            ' part is an optional subject followed by '~~~', then the body. Both markers are
            ' stripped from the user's text first, so they cannot be mistaken for separators.
            Dim alertText = ""
            If txtAlertMessage.Text.Length > 0 AndAlso txtAlertMessageFailure.Text.Length > 0 Then
                ' Take subject 'Up', body 'OK', no failure subject and failure body 'Down'. This
                ' line gives 'Up~~~OK', and the next appends '!!!Down', producing
                ' 'Up~~~OK!!!Down'. IIf returns Object, hence the ToString.
                alertText = IIf(txtSubjectSuccess.Text.Length > 0, txtSubjectSuccess.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "").ToString & txtAlertMessage.Text.Replace("!!!", "").Replace("~~~", "")
                alertText &= "!!!" & IIf(txtSubjectFailure.Text.Length > 0, txtSubjectFailure.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "").ToString & txtAlertMessageFailure.Text.Replace("!!!", "").Replace("~~~", "")
            ElseIf txtAlertMessage.Text.Length > 0 Then
                alertText = IIf(txtSubjectSuccess.Text.Length > 0, txtSubjectSuccess.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "").ToString & txtAlertMessage.Text.Replace("!!!", "").Replace("~~~", "")
                ' With only a success message, the same subject and body fill the failure half
                ' too, so 'Up~~~OK' becomes 'Up~~~OK!!!Up~~~OK'.
                alertText &= "!!!" & alertText
            Else
                ' Reached when the success body is empty. The failure part fills both halves in
                ' the same way, even if it is also empty.
                alertText = IIf(txtSubjectFailure.Text.Length > 0, txtSubjectFailure.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "").ToString & txtAlertMessageFailure.Text.Replace("!!!", "").Replace("~~~", "")
                alertText &= "!!!" & alertText
            End If
            lblSummary.Text &= "Alert Message: " & vbTab & alertText & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Load Where.
    ''' </summary>
    Private Sub LoadWhere()
        'dont load
        If cbxClients.SelectedIndex = -1 Then
            ' The client list is rebuilt only while nothing is selected, so returning to this page
            ' keeps earlier choices. Each item is display text, a null character and an ID, and
            ' the leading 'All' entries carry ID 0.
            cbxClients.Items.Clear()
            cbxClients.Items.Add("All Clients" & vbNullChar & "0")
            cbxClients.Items.AddRange(objCache.ClientList.ToArray)
            ' Locations and computers get only their 'All' entry at this point.
            cbxComputers.Items.Clear()
            cbxComputers.Items.Add("All Computers" & vbNullChar & "0")
            cbxLocations.Items.Clear()
            cbxLocations.Items.Add("All Locations" & vbNullChar & "0")
        End If
        ' For a preset computer, the interval defaults to index 4. The client, location and
        ' computer combos are pointed at that computer's IDs, which are looked up through objDB.
        If mComputerID > 0 Then
            cbxInterval.SelectedIndex = 4
            Dim cid As Integer = getClientID(mComputerID, objDB)
            Dim lid As Integer = getLocationID(mComputerID, objDB)

            ' A -1 result from FindInCombo is treated as not found below. The three combos are
            ' locked only when all three matched. Otherwise the preset is dropped by resetting
            ' mComputerID to 0, which LoadFinish then reads as no preset target.
            cbxClients.SelectedIndex = FindInCombo(cbxClients, cid, -1)
            cbxLocations.SelectedIndex = FindInCombo(cbxLocations, lid, -1)
            cbxComputers.SelectedIndex = FindInCombo(cbxComputers, mComputerID, -1)
            If cbxClients.SelectedIndex <> -1 AndAlso cbxLocations.SelectedIndex <> -1 AndAlso _
                cbxComputers.SelectedIndex <> -1 Then
                cbxClients.Enabled = False
                cbxLocations.Enabled = False
                cbxComputers.Enabled = False
            Else
                cbxClients.Enabled = True
                cbxLocations.Enabled = True
                cbxComputers.Enabled = True
                LogEvent("Monitor wizard could not find good information for computer " & mComputerID.ToString & " - so resetting")
                mComputerID = 0
            End If
            lid = Nothing
            cid = Nothing
        ElseIf mComputerID < 0 Then
            ' A negative mComputerID targets a group, so the label shows the group's name and the
            ' per-computer pickers are hidden.
            Label5.Text = "Group: " & modDBaseHelper.getGroupName(Math.Abs(mComputerID))
            cbxClients.Visible = False
            cbxLocations.Visible = False
            cbxComputers.Visible = False
            Label4.Visible = False
            lblComputer.Visible = False
        Else
            ' With no preset target, every picker starts on its 'All' entry (index 0) and stays
            ' editable.
            cbxClients.SelectedIndex = 0
            cbxLocations.SelectedIndex = 0
            cbxComputers.SelectedIndex = 0
            cbxClients.Enabled = True
            cbxLocations.Enabled = True
            cbxComputers.Enabled = True
        End If
        ' The group list follows the same rebuild-once rule as the client list; index 0 is 'Not
        ' Specified' with ID 0.
        If cbxAgentGroup.SelectedIndex = -1 Then
            cbxAgentGroup.Items.Clear()
            cbxAgentGroup.Items.Add("Not Specified" & vbNullChar & "0")
            cbxAgentGroup.Items.AddRange(objCache.GroupList.ToArray)
            cbxAgentGroup.SelectedIndex = 0
        End If
        ' The group picker and pnlWhere1 are hidden by default. They are shown only for
        ' system-info monitors and non-local event monitors, the same cases in which LoadContact
        ' shows the alert frequency panel.
        cbxAgentGroup.Visible = False
        pnlWhere1.Visible = False

        Select Case AgentType
            Case 4
                cbxAgentGroup.Visible = True
                pnlWhere1.Visible = True
            Case 3
                If Not chkEvtLocal.Checked Then
                    cbxAgentGroup.Visible = True
                    pnlWhere1.Visible = True
                End If
        End Select
        btnGroupEd.Visible = False
    End Sub

    ''' <summary>
    ''' Load Events.
    ''' </summary>
    Private Sub LoadEvent()
        ' Runs only while the log combo is empty, so a return visit keeps the user's choices. '*'
        ' is placed first, followed by log names found in eventlogs rows generated within the last
        ' day, so logs with no recent rows are not offered.
        If cbxEvtLogFile.Text.Length < 1 Then
            cbxEvtLogFile.Items.Clear()
            cbxEvtLogFile.Items.Add("*")
            cbxEvtLogFile.Items.AddRange(objDB.GetValues("Select distinct LogName From eventlogs where Eventlogs.TimeGen > now() - interval 1 day Order By LogName").ToArray)
            cbxEvtLogFile.SelectedIndex = 0
            cbxEvtType.SelectedIndex = 5
            ' When the target is a group (negative mComputerID), the check is forced to local and
            ' the box is locked. This also keeps the group picker hidden in LoadWhere.
            If mComputerID < 0 Then
                chkEvtLocal.Checked = True
                chkEvtLocal.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load Perf.
    ''' </summary>
    Private Sub LoadPerf()
        'Load the perf categories
        If cbxPerfObject.Text.Length < 1 Then
            cbxPerfObject.Items.Clear()

            Dim i As Integer = 0
            Try
                Dim list As New ArrayList
                For Each cat As PerformanceCounterCategory In PerformanceCounterCategory.GetCategories
                    list.Add(cat.CategoryName)
                Next
                list.Sort()
                For Each cat As String In list
                    cbxPerfObject.Items.Add(cat)
                Next
            Catch ex As Exception
                MsgBox("Could not load the performance counter categories: " & ex.Message, MsgBoxStyle.Critical)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Load SVC.
    ''' </summary>
    Private Sub LoadSVC()
        ' Defaults to the first entry, which LoadFinish reads as a service rather than a process.
        If cbxSvcProcess.SelectedIndex = -1 Then cbxSvcProcess.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Load Executables.
    ''' </summary>
    Private Sub LoadExes()
        ' The list is cleared on every call, so it shows only the current listing.
        cbxExeToRun.Items.Clear()
        ' A server name starting with 'http' means the names come from a web service. Otherwise
        ' they are read from a Transfer\Monitors folder under a path taken from the configuration.
        If objConfig.ServerName.ToLower.StartsWith("http") Then
            'Get the file list...
            Dim sfiles As String
            ' With no ALTSCREENSHOTURL setting, the default web client is asked. Otherwise a
            ' separate WebControlCenter client is created against that URL, used once and
            ' disposed.
            If modMain.objConfig.Prop("ALTSCREENSHOTURL", "") = "" Then
                sfiles = db.WebDB.GetFileList(modMain.objConfig.WebUsername, modMain.objConfig.WebPassword, "1.2")
            Else
                Dim WebService As WebControlCenter.WebControlCenter
                WebService = Nothing
                WebService = New WebControlCenter.WebControlCenter
                WebService.Url = modMain.objConfig.Prop("ALTSCREENSHOTURL", "") & "/Evvalin/ControlCenter.asmx"
                WebService.CookieContainer = New System.Net.CookieContainer
                WebService.EnableDecompression = True
                sfiles = WebService.GetFileList(modMain.objConfig.WebUsername, modMain.objConfig.WebPassword, "1.2")
                WebService.Dispose()
                WebService = Nothing
            End If
            ' The reply is a semicolon-separated list of names; an empty reply still yields one
            ' empty item.
            Dim s As String() = sfiles.Split(";"c)
            For Each si As String In s
                cbxExeToRun.Items.Add(si)
            Next
        Else
            'Try the local share
            Dim dir As String = objConfig.Main("ElnoLin").ToString & "\Transfer\Monitors\"
            If Directory.Exists(dir) Then
                ' The folder path ends with a backslash, so cutting its length off each full path
                ' leaves just the file name; dir followed by 'run.exe' becomes 'run.exe'.
                Dim baseDirLength As Integer = dir.Length
                For Each si As String In Directory.GetFiles(dir)
                    cbxExeToRun.Items.Add(si.Substring(baseDirLength))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load TCP.
    ''' </summary>
    Private Sub LoadTCP()
        'Load up possible TCP Ports
        If cbxPort.Text.Length < 2 Then
            cbxPort.Items.Clear()
            If rbPTCP.Checked Then
                cbxPort.Items.AddRange(New Object() {"21", "23", "25", "53", "80", "110", "119", "143", "1433"})
            Else
                cbxPort.Items.AddRange(New Object() {"53", "1645"})
            End If
        End If
        'Make sure the Label corrosponds to the Proto type
        If ProtoType = 2 Then
            lblTCPTitle.Text = "Configure TCP Check..." 'TCP
        Else
            lblTCPTitle.Text = "Configure UDP Check..." 'UDP
        End If
    End Sub

    ''' <summary>
    ''' Load Contact.
    ''' </summary>
    Private Sub LoadContact()
        ' The default template ID comes from the DefaultAlertAction setting, or 0 when it is
        ' absent. CInt throws if the stored value is not numeric.
        AlertTemplateSelector.AlertTemplateID = CInt(modMain.objConfig.Prop("DefaultAlertAction", CStr(0)))
        ' Uses the same condition as LoadWhere's group picker. System-info and non-local event
        ' monitors show the frequency panel, and all others show the alert style panel.
        If AgentType = 4 OrElse (AgentType = 3 AndAlso Not chkEvtLocal.Checked) Then
            pnlAlertFreq.Visible = True
            pnlAlertStyle.Visible = False
        Else
            pnlAlertFreq.Visible = False
            pnlAlertStyle.Visible = True
        End If
    End Sub

#End Region

    Private Sub btnCancel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel1.Click
        Me.Close()
    End Sub

    Private Sub btnMainNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMainNext.Click
        Try
            ' Each pass starts with SQLAgent off and both labels restored from their Tag. This
            ' undoes the website wording set below if the user came back and picked another type.
            SQLAgent = False
            Label6.Text = Label6.Tag
            Label28.Text = Label28.Tag
            ' Each radio button sets AgentType and jumps to its own tab. Only the event,
            ' performance, service and executable types call a Load routine first.
            If rbMSM.Checked Then
                TabControl1.SelectedIndex = 1
                AgentType = 1
            ElseIf rbMMN.Checked Then
                TabControl1.SelectedIndex = 2
                AgentType = 2
            ElseIf rbMML.Checked Then
                TabControl1.SelectedIndex = 3
                AgentType = 3
                LoadEvent()
            ElseIf rbMMSI.Checked Then
                TabControl1.SelectedIndex = 4
                AgentType = 4
            ElseIf rbMMPC.Checked Then
                TabControl1.SelectedIndex = 5
                AgentType = 5
                LoadPerf()
            ElseIf rbMMS.Checked Then
                TabControl1.SelectedIndex = 6
                AgentType = 6
                LoadSVC()
            ElseIf rbMMF.Checked Then
                TabControl1.SelectedIndex = 7
                AgentType = 7
            ElseIf rbMMW.Checked Then
                TabControl1.SelectedIndex = 17
                AgentType = 8
            ElseIf rbMME.Checked Then
                TabControl1.SelectedIndex = 18
                AgentType = 9
                LoadExes()
            ElseIf rbMNW.Checked Then
                AgentType = 2
                ProtoType = 5
                TabControl1.SelectedIndex = 8

                Label28.Text = "Website Address"
                Label6.Text = "Include the HTTP:// or HTTPS:// with the address. This monitor will return the latency of the website in Milliseconds."
            End If
        Catch
        End Try
    End Sub

    Private Sub btnTaskBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTaskBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnTaskNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTaskNext.Click
        Try
            If cbxMaintTask.SelectedIndex > -1 Then
                ' The first four tasks need a parameter; without one the click does nothing and
                ' shows no message.
                If (cbxMaintTask.SelectedIndex < 4) And (txtParam.Text.Length < 1) Then Exit Sub
                PrevTab = 1
                ' SQLAgent is set here, in btnSysNext_Click and for non-local event checks, and
                ' btnMainNext_Click clears it.
                SQLAgent = True
                ' Tab 12 is the Where page, which LoadWhere fills after the switch.
                TabControl1.SelectedIndex = 12
                LoadWhere()
            Else
                MsgBox("Select a Task to Perform.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnProtoBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProtoBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnProtoNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProtoNext.Click
        Try
            ' Every protocol goes to the host page (tab 8), and ProtoType decides where
            ' btnHostNext_Click goes next. With no option checked, nothing happens.
            If rbPPing.Checked Then
                TabControl1.SelectedIndex = 8
                ProtoType = 1
            ElseIf rbPTCP.Checked Then
                TabControl1.SelectedIndex = 8
                ProtoType = 2
            ElseIf rbPUDP.Checked Then
                TabControl1.SelectedIndex = 8
                ProtoType = 3
            ElseIf rbPSNMP.Checked Then
                TabControl1.SelectedIndex = 8
                ProtoType = 4
            End If
        Catch
        End Try
    End Sub

    Private Sub btnEventBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEventBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnEventNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEventNext.Click
        Try
            ' Event ID, log file and event type are all required before moving to the Where page.
            If txtEventID.Text.Length > 0 And cbxEvtLogFile.Text.Length > 0 And cbxEvtType.SelectedIndex > -1 Then
                TabControl1.SelectedIndex = 12
                PrevTab = 3
                If Not chkEvtLocal.Checked Then
                    SQLAgent = True
                Else
                    ' A local check gets a preset message of name and result, separated by the
                    ' same '~~~' marker that LoadFinish uses between subject and body.
                    txtMessage.Text = "%NAME%~~~%RESULT%"
                End If
                LoadWhere()
            Else
                MsgBox("Please Fillin the Required Fields.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSysNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSysNext.Click
        Try
            If cbxSystemInfo.SelectedIndex > -1 Then
                TabControl1.SelectedIndex = 12
                PrevTab = 4
                SQLAgent = True
                LoadWhere()
            Else
                MsgBox("Select a System Check to Perform.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSysBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSysBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnPerfBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPerfBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnPerfNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPerfNext.Click
        Try
            If cbxPerfObject.Text.Length > 0 And cbxPerfCounter.Text.Length > 0 Then
                ' Performance monitors go to the comparison tab (11) instead of the Where page,
                ' and PrevTab2 records 5, this page's tab index.
                TabControl1.SelectedIndex = 11
                PrevTab2 = 5
            Else
                MsgBox("Select an Object and Counter.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSvcBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSvcBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnSvcNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSvcNext.Click
        Try
            If cbxSrvProcName.Text.Length > 0 Then
                TabControl1.SelectedIndex = 12
                LoadWhere()
                PrevTab = 6
            Else
                MsgBox("Please select a Service or Process.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnFileBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileBack.Click
        Try
            TabControl1.SelectedIndex = 0
        Catch
        End Try
    End Sub

    Private Sub btnFileNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileNext.Click
        Try
            If txtFileDir.Text.Length > 0 Then
                TabControl1.SelectedIndex = 12
                LoadWhere()
                PrevTab = 7
            Else
                MsgBox("Select a File or Directory to Check.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnHostBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHostBack.Click
        Try
            ' A website check came straight from the start page, so Back returns there. Other
            ' network checks return to the protocol tab (2).
            If ProtoType = 5 Then
                TabControl1.SelectedIndex = 0
            Else
                TabControl1.SelectedIndex = 2
            End If
        Catch
        End Try
    End Sub

    Private Sub btnHostNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHostNext.Click
        Try
            ' At least two characters are required.
            If txtNetHost.Text.Length > 1 Then
                PrevTab = 8
                ' Ping needs no further settings and goes to the Where page. TCP and UDP go to the
                ' port page after LoadTCP, and SNMP goes to tab 10.
                If ProtoType = 1 Then
                    TabControl1.SelectTab(12)
                    LoadWhere()
                ElseIf ProtoType = 2 Then
                    TabControl1.SelectedIndex = 9
                    LoadTCP()
                ElseIf ProtoType = 3 Then
                    TabControl1.SelectedIndex = 9
                    LoadTCP()
                ElseIf ProtoType = 4 Then
                    TabControl1.SelectedIndex = 10
                ElseIf ProtoType = 5 Then
                    ' A website address must start with 'http'. The comparer then defaults to
                    ' method index 3 with 5000 ms, five seconds of latency, and the flow continues
                    ' on the comparison tab.
                    If txtNetHost.Text.ToLower.StartsWith("http") Then
                        cbxComparor.SelectedIndex = 3
                        PrevTab2 = 8
                        UcComparerData1.txtDataIN.Text = 5000 '5 seconds
                        TabControl1.SelectedIndex = 11
                    Else
                        MsgBox("The Address must start with HTTP://", MsgBoxStyle.Critical)
                    End If
                End If
            Else
                MsgBox("Please fill in a Hostname or IP Address to Check.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Please fill in a Valid Hostname or IP Address to Check.", MsgBoxStyle.Information)
        End Try
    End Sub

End Class
