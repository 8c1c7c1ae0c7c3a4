' Saves the wizard's choices as a monitor or a scheduled task by building SQL INSERT text from the
' form's controls, running it through objDB and auditing each new row. The Finish click checks the
' name, packs the alert text, normalizes the interval and then takes one of three paths. AgentType
' 1 writes a scheduledcommands row. AgentType 4, and AgentType 3 when chkEvtLocal is unchecked,
' write one agents row that names its own table, column and filter; the other types build a shared
' column prefix that is completed once per matching computer, or once for a group in groupagents.
' mComputerID chooses the target: zero lets the client, location, computer and group combos
' decide, a positive value is one computer, and a negative value is a group whose ID is its
' absolute value. Errors are logged and shown with the form left open; success refreshes the tree
' and closes the form.
Imports System.Threading
Imports MireVia.modUtil

Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' Finish stays disabled for the whole save so a second click cannot insert rows twice;
        ' every exit below (missing name, unknown type, error, success) turns it back on.
        btnFinish.Enabled = False
        Try
            ' Only an empty name is rejected; a name made of spaces passes and is stored as typed.
            If txtAgentName.Text = "" Then
                MessageBox.Show("Please give the monitor a name.", "Monitor name missing", MessageBoxButtons.OK)
                btnFinish.Enabled = True
                Exit Sub
            End If
            ' AgentType 1 is the scheduled-task path below; every other type creates monitors, so
            ' the heading differs and the name box is hidden while the summary fills in.
            If AgentType = 1 Then
                lblSummary.Text = "Creating Scheduled Task" & vbCrLf
            Else
                lblSummary.Text = "Creating Agents" & vbCrLf
                txtAgentName.Visible = False
            End If
            lblSummary.Text &= "------------------------------------------" & vbCrLf
            ' Alert holds both messages in one field: an optional success subject plus "~~~", the
            ' success text, then "!!!", then the same for failure. Both delimiters are stripped
            ' from the user's text first so they stay unambiguous. Success subject "Disk" with
            ' text "Low", and failure text "Ok" with no subject, give "Disk~~~Low!!!Ok".
            Dim Alert As String = ""
            If txtAlertMessage.Text.Length > 0 AndAlso txtAlertMessageFailure.Text.Length > 0 Then
                Alert = (IIf((txtSubjectSuccess.Text.Length > 0), txtSubjectSuccess.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "")).ToString & txtAlertMessage.Text.Replace("!!!", "").Replace("~~~", "")
                Alert &= "!!!" & (IIf((txtSubjectFailure.Text.Length > 0), txtSubjectFailure.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "")).ToString & txtAlertMessageFailure.Text.Replace("!!!", "").Replace("~~~", "")
            ElseIf txtAlertMessage.Text.Length > 0 Then
                Alert = (IIf((txtSubjectSuccess.Text.Length > 0), txtSubjectSuccess.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "")).ToString & txtAlertMessage.Text.Replace("!!!", "").Replace("~~~", "")
                ' With only a success message, the same subject and text also fill the failure
                ' half, so "Disk~~~Low" becomes "Disk~~~Low!!!Disk~~~Low".
                Alert &= "!!!" & Alert
            Else
                ' Reached whenever the success message is empty, whatever the failure box holds;
                ' if both are empty Alert ends up as just "!!!".
                Alert = (IIf((txtSubjectFailure.Text.Length > 0), txtSubjectFailure.Text.Replace("!!!", "").Replace("~~~", "") & "~~~", "")).ToString & txtAlertMessageFailure.Text.Replace("!!!", "").Replace("~~~", "")
                Alert &= "!!!" & Alert
            End If

            ' An empty or non-numeric interval (such as "3,600", which the interval page lets pass)
            ' throws here, before any insert. The Catch then tells the user and the form stays open
            ' with nothing saved. NumberStyles.Integer allows
            ' surrounding spaces and a sign, so " 3600 " becomes "3600", and that normalized
            ' string is what the SQL uses.
            Dim IntervalSeconds As String = Long.Parse(TxtInterval.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

            ' One scheduledcommands row: a numeric command code chosen by the maintenance task,
            ' its parameter, a first run one interval from now, the interval text, and Repeat set
            ' true.
            If AgentType = 1 Then 'Scheduled Task
                Dim cmd As String = "Insert Into scheduledcommands (ClientID,LocationID,ComputerID,GroupID,Command,Parameters,NextRun,`Interval`,`Repeat`) Values("
                If mComputerID = 0 Then
                    'clientID
                    cmd &= CheckString(GetIDFromCombo(cbxClients).ToString, ",", True)
                    'loctionid
                    cmd &= CheckString(GetIDFromCombo(cbxLocations).ToString, ",", True)
                    'Computerid
                    cmd &= CheckString(GetIDFromCombo(cbxComputers).ToString, ",", True)
                    'GroupID
                    cmd &= CheckString(GetIDFromCombo(cbxAgentGroup).ToString, ",", True)
                Else
                    ' A fixed computer fills only ComputerID; client, location and group are
                    ' written as 0.
                    cmd &= "0,0," & mComputerID & ",0,"
                End If
                Select Case cbxMaintTask.Text
                    Case "Defragment Drive"
                        cmd &= "86,"
                        ' Drive tasks take a letter, so "C" becomes "C:" unless mComputerID is
                        ' nonzero and objCache.Posix contains it, in which case the parameter is
                        ' left as typed. With mComputerID 0 the colon is always added. The text
                        ' box itself is changed, so the colon stays visible if the save then
                        ' fails.
                        If txtParam.Text.EndsWith(":") = False Then
                            If mComputerID = 0 OrElse objCache.Posix.Contains(mComputerID) = False Then
                                txtParam.Text &= ":"
                            End If
                        End If
                        cmd &= CheckString(txtParam.Text, ",", True)
                    Case "Scan Drive"
                        cmd &= "87,"
                        ' Same colon rule as for defragmentation.
                        If txtParam.Text.EndsWith(":") = False Then
                            If mComputerID = 0 OrElse objCache.Posix.Contains(mComputerID) = False Then
                                txtParam.Text &= ":"
                            End If
                        End If
                        cmd &= CheckString(txtParam.Text, ",", True)
                    Case "Run Command"
                        cmd &= "2,"
                        ' The typed command is wrapped for the command interpreter: dir becomes
                        ' CMD!!!/C "dir", with "!!!" separating program from arguments.
                        cmd &= CheckString("CMD!!!/C """ & txtParam.Text & """", ",", True)
                    Case "Restart Service"
                        cmd &= "58,"
                        ' The service name gets a trailing "|", so Spooler is stored as Spooler|.
                        cmd &= CheckString(txtParam.Text & "|", ",", True)
                    Case "Clean Temp Files"
                        cmd &= "204,"
                        ' The remaining tasks take no parameter, so an empty value fills the
                        ' Parameters column.
                        cmd &= CheckString("", ",", True)
                    Case "Reboot Server"
                        cmd &= "68,"
                        cmd &= CheckString("", ",", True)
                    Case "Logoff User"
                        cmd &= "67,"
                        cmd &= CheckString("", ",", True)
                    Case "Update Event Logs"
                        cmd &= "16,"
                        cmd &= CheckString("", ",", True)
                    Case "Update Processes"
                        cmd &= "18,"
                        cmd &= CheckString("", ",", True)
                    Case "Update Services"
                        cmd &= "83,"
                        cmd &= CheckString("", ",", True)
                    Case "Run Software Inventory"
                        cmd &= "21,"
                        cmd &= CheckString("", ",", True)
                    Case "Run Hardware Inventory"
                        cmd &= "17,"
                        cmd &= CheckString("", ",", True)
                    Case "Run Windows Update"
                        cmd &= "83,"
                        cmd &= CheckString("", ",", True)
                End Select
                'Next Run
                cmd &= "DATE_ADD(NOW(),INTERVAL " & IntervalSeconds & " SECOND),"
                'interval
                cmd &= CheckString(TxtInterval.Text, ",", True)
                ' Interval receives TxtInterval's text through CheckString, while NextRun above
                ' used the parsed IntervalSeconds; "true" sets Repeat and closes the statement.
                cmd &= "true);"
                ' ExecuteSQLL's result is handed to the audit as the new row's ID, under audit
                ' code 23, the same code the single-row agents path uses.
                g_Audit.AuditAction(txtAgentName.Text, 23, objDB.ExecuteSQLL(cmd), objDB, "")
                lblSummary.Text &= "Success."
                cmd = Nothing
                ' Exit Try skips both monitor paths and goes straight to the tree refresh and
                ' close after End Try.
                Exit Try
            End If


            ' cmdStr serves both remaining paths: a complete statement for the single agents row,
            ' or a prefix that the per-computer loop completes.
            Dim cmdStr As String
            ' AgentType 4 (the system presets) and AgentType 3 with chkEvtLocal unchecked write
            ' one agents row describing a check over a database table: Where names the table, What
            ' the column, DataOut the filter, Comparor and DataIn the test, IDField the label for
            ' a match, and LastScan starts at NOW().
            If AgentType = 4 Or (AgentType = 3 And chkEvtLocal.Checked = False) Then
                cmdStr = "Insert INTO agents (Name,ComputerID,LocID,ClientID,DriveID,CheckAction,AlertAction,AlertMessage,`interval`,AlertStyle,`Where`,`What`,DataOut,Comparor,DataIn,IDField,LastScan) VALUES("
                cmdStr &= CheckString(txtAgentName.Text, ",", True)
                ' ComputerID, LocID and ClientID take the combo IDs directly, so whatever scope
                ' the combos show is stored in this one row.
                cmdStr &= GetIDFromCombo(cbxComputers) & ","
                cmdStr &= GetIDFromCombo(cbxLocations) & ","
                ' The group ID is quoted and lands in the DriveID column, which follows ClientID
                ' in the column list; CheckAction is then fixed at 0.
                cmdStr &= GetIDFromCombo(cbxClients) & ",'"
                cmdStr &= GetIDFromCombo(cbxAgentGroup) & "',"
                cmdStr &= "0,"
                ' AlertAction stores the chosen alert template ID; AlertStyle below stores the
                ' alert-frequency combo's index.
                cmdStr &= AlertTemplateSelector.AlertTemplateID & ","
                cmdStr &= CheckString(Alert, ",", True)
                cmdStr &= IntervalSeconds & ","
                cmdStr &= cbxAlertFreq.SelectedIndex & ","
                'Add days of week to disable monitor on.... only if executed daily
                Dim WhereDayNot As String = " "
                ' The exclusion applies only when the interval text is exactly "86400" and at
                ' least one day box is unchecked; the test reads the raw text, not
                ' IntervalSeconds.
                If TxtInterval.Text = "86400" And Not (chkDay1.Checked And chkDay2.Checked And chkDay3.Checked And chkDay4.Checked And chkDay5.Checked And chkDay6.Checked And chkDay7.Checked) Then
                    WhereDayNot = " AND DAYOFWEEK(NOW()) NOT IN ("
                    'add not, less writes to sql when can also check by not days do not check
                    If chkDay1.Checked = False Then WhereDayNot &= "1,"
                    ' MySQL's DAYOFWEEK numbers Sunday 1 through Saturday 7, so chkDay1 maps to 1.
                    ' Unchecking days 1 and 7 gives " AND DAYOFWEEK(NOW()) NOT IN (1,7)" once the
                    ' trailing comma is trimmed.
                    If chkDay2.Checked = False Then WhereDayNot &= "2,"
                    If chkDay3.Checked = False Then WhereDayNot &= "3,"
                    If chkDay4.Checked = False Then WhereDayNot &= "4,"
                    If chkDay5.Checked = False Then WhereDayNot &= "5,"
                    If chkDay6.Checked = False Then WhereDayNot &= "6,"
                    If chkDay7.Checked = False Then WhereDayNot &= "7,"
                    WhereDayNot = WhereDayNot.TrimEnd(","c) & ")"
                End If
                ' Non-local event monitor: each box that is empty or a lone "*" adds no condition,
                ' and "*" inside a pattern becomes the LIKE wildcard "%", so source Disk* filters
                ' with pattern Disk%. Conditions join with AND in the order source, ID, log,
                ' message.
                If AgentType = 3 Then
                    cmdStr &= CheckString("eventlogs", ",", True)
                    cmdStr &= CheckString("EventType", ",", True)
                    Dim EventSQL As String = ""
                    If txtEvtSource.Text.Length > 0 AndAlso txtEvtSource.Text.Trim <> "*" Then
                        EventSQL &= "eventlogs.Source Like " & CheckString(txtEvtSource.Text.Replace("*", "%"), " ", True)
                    End If
                    ' An event ID of "0" counts as no filter, the same as an empty box.
                    If txtEventID.Text.Length > 0 AndAlso txtEventID.Text.Trim <> "0" Then
                        If EventSQL.Length > 0 Then EventSQL &= " AND "
                        EventSQL &= "eventlogs.EventID=" & CheckString(txtEventID.Text, " ", True) & " "
                    End If
                    If cbxEvtLogFile.Text.Length > 0 AndAlso cbxEvtLogFile.Text.Trim <> "*" Then
                        If EventSQL.Length > 0 Then EventSQL &= " AND "
                        EventSQL &= "eventlogs.LogName=" & CheckString(cbxEvtLogFile.Text, " ", True)
                    End If
                    If txtEventMsg.Text.Length > 0 And txtEventMsg.Text <> "*" Then
                        If EventSQL.Length > 0 Then EventSQL &= " AND "
                        EventSQL &= "eventlogs.Message Like " & CheckString(txtEventMsg.Text.Replace("*", "%"), " ", True)
                    End If

                    ' If every box was empty, DataOut holds only WhereDayNot, either a single
                    ' space or the day-of-week clause.
                    cmdStr &= CheckString(EventSQL & WhereDayNot, ",", True)

                    ' The last event-type entry (index 5) gets comparor code 6 and the others get
                    ' 1; DataIn stores the index plus one, so index 0 is stored as 1 and index 4
                    ' as 5.
                    If cbxEvtType.SelectedIndex = 5 Then
                        cmdStr &= "6,"
                    Else
                        cmdStr &= "1,"
                    End If
                    cmdStr &= CheckString(cbxEvtType.SelectedIndex + 1, ",", True)
                    ' The trailing text ",NOW())" fills LastScan and closes the VALUES list, so
                    ' this must be the row's final append; every preset below ends the same way.
                    cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                    EventSQL = Nothing
                Else
                    ' Each preset fills the same six columns in order: table, column, filter
                    ' (mostly ending with WhereDayNot), comparor code, the value compared against,
                    ' and the expression that labels a match.
                    Select Case cbxSystemInfo.Text
                        Case "Drive Free Space"
                            cmdStr &= CheckString("drives", ",", True)
                            cmdStr &= CheckString("Free", ",", True)
                            cmdStr &= CheckString("Drives.Size > 0 and Drives.FileSystem not in ('CDFS','UNKFS')" & WhereDayNot, ",", True) 'Cd doesn't have free space
                            cmdStr &= "4,"
                            ' The threshold is a tenth of the drive's size, so a drive of size 500
                            ' is compared against 50.
                            cmdStr &= CheckString("(Drives.Size*.10)", ",", True)
                            cmdStr &= CheckString("letter", ",NOW())", True)
                        Case "Drive Fragmentation"
                            'drive fragmentation
                            cmdStr &= CheckString("v_defragmentation", ",", True)
                            cmdStr &= CheckString("TotalFrag", ",", True)
                            cmdStr &= CheckString(WhereDayNot, ",", True)
                            cmdStr &= "3,"
                            cmdStr &= CheckString("15", ",", True)
                            cmdStr &= CheckString("letter", ",NOW())", True)
                        Case "Drive Smart Failure"
                            'drive smart failure
                            cmdStr &= CheckString("v_smartattributes", ",", True)
                            cmdStr &= CheckString("Worst", ",", True)
                            cmdStr &= CheckString("Threshold>0 " & WhereDayNot, ",", True)
                            cmdStr &= "4,"
                            cmdStr &= CheckString("Threshold", ",", True)
                            ' The label joins the attribute name and drive letter, giving text of
                            ' the form "<attribute> on C: is".
                            cmdStr &= CheckString("CONCAT(v_smartattributes.name,' on ',letter,': is ')", ",NOW())", True)
                        Case "Drive Errors in EventLogs"
                            'drive eventlog errors
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            ' Event-log presets keep only events whose TimeGen, parsed as
                            ' month/day/year with time, falls within the last IntervalSeconds;
                            ' with an interval of 3600 only the past hour's events count, so each
                            ' run looks at about the span since the previous run.
                            cmdStr &= CheckString("eventlogs.Source='Disk' and eventlogs.EventID=7" &
                            " and STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Drive MFT Fragmentation"
                            'drive mft fragmentation
                            cmdStr &= CheckString("v_defragmentation", ",", True)
                            cmdStr &= CheckString("MFTFrag", ",", True)
                            cmdStr &= CheckString("MFTSize>0 " & WhereDayNot, ",", True)
                            cmdStr &= "3,"
                            cmdStr &= CheckString("15", ",", True)
                            cmdStr &= CheckString("letter", ",NOW())", True)
                        Case "Less Than 10% Memory Free"
                            'less than 10% free memory
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("MemoryAvail", ",", True)
                            cmdStr &= CheckString("TotalMemory>16 " & WhereDayNot, ",", True) 'no manual blind shots
                            cmdStr &= "4,"
                            ' Compared against a tenth of TotalMemory: with TotalMemory 8192 the
                            ' threshold is 819.2.
                            cmdStr &= CheckString("(TotalMemory*.10)", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Over 90% Avg CPU Use"
                            'over 90% average cpu use
                            cmdStr &= CheckString("h_computerstats", ",", True)
                            cmdStr &= CheckString("CPU", ",", True)
                            cmdStr &= CheckString(WhereDayNot, ",", True)
                            cmdStr &= "3,"
                            cmdStr &= CheckString("90", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Antivirus Software Missing "
                            'no antivirus installed detected
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("VirusScanner", ",", True)
                            ' Only computers whose VirusScanner value is non-empty are considered.
                            cmdStr &= CheckString("Computers.VirusScanner <> '' " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("0", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Antivirus Software Out of Date"
                            'no av update within 30 days
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("VirusScanner", ",", True)
                            ' The definitions value must be longer than 7 characters, is parsed as
                            ' a compact year, month, day string, and matches when older than 30
                            ' days.
                            cmdStr &= CheckString("LENGTH(Computers.VirusDefs) >7 " &
                          " AND STR_TO_DATE(Computers.VirusDefs,'%Y%m%d') < DATE_SUB(now(),INTERVAL 30 DAY ) " & WhereDayNot, ",", True)
                            cmdStr &= "3,"
                            cmdStr &= CheckString("0", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Windows Update"
                            'no windows update in 2 days
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("WindowsUpdate", ",", True)
                            ' WindowsUpdate is parsed with the month/day/year pattern and matches
                            ' when older than two days.
                            cmdStr &= CheckString("STR_TO_DATE(Computers.WindowsUpdate,'%m/%d/%Y %H:%i:%S') < DATE_ADD(now(),INTERVAL -2 DAY ) " & WhereDayNot, ",", True)
                            cmdStr &= "2,"
                            cmdStr &= CheckString("''", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Auto Services Not Running"
                            'auto services not running
                            cmdStr &= CheckString("services", ",", True)
                            cmdStr &= CheckString("State", ",", True)
                            cmdStr &= CheckString("services.Startup='Auto' and services.Name not in ('WZCSVC','Fax','SysmonLog','winvnc','wscsvc','srservice','Browser') " & WhereDayNot, ",", True) 'MS Devs made browser auto, but it won't start
                            cmdStr &= "1,"
                            ' DataIn carries its own quotes, so State is compared with the literal
                            ' text Stopped.
                            cmdStr &= CheckString("'Stopped'", ",", True)
                            cmdStr &= CheckString("services.Name", ",NOW())", True)
                        Case "NTFRS Errors in EventLogs"
                            'ntfrs eventlog errors
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            cmdStr &= CheckString("eventlogs.Source='NtFrs' and STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "NTBackup Failed"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            ' The time window is tested first, then either of the two source and
                            ' event-ID pairs; WhereDayNot applies to the whole filter.
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and ((eventlogs.Source='NTBackup' and eventlogs.EventID in (8019,8017)) or (eventlogs.Source='SmallBusinessServer' and eventlogs.EventID in (5633,5634))) " & WhereDayNot, ",", True)
                            'g:Warning .. information are success
                            cmdStr &= "4,"
                            cmdStr &= CheckString("3", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Veritas Backup Failed"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventID", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("57745", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "SQL Server Agent Failures"
                            'sql server agent fails
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("Source", ",", True)
                            cmdStr &= CheckString("eventlogs.EventID=208 and STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("'SQLSERVERAGENT'", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Time Synchronization Errors"
                            'time synchronization errors 
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='W32Time' and eventlogs.EventType=1 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("29", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "NTDS Replication Errors"
                            'ntds replication errrors
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='NTDS Replication' and eventlogs.EventType=2 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("2089", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Volume Shadow Copy Service Errors"
                            'volume shadow copy service errrors
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='VSS' and eventlogs.EventID in (7001,6013) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Hardware Raid Failures"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and ((eventlogs.Source='ServeRAID Manager Agent' and eventlogs.EventID in (104,503,509)) or (eventlogs.Source='PercPro' and eventlogs.EventID in (500,503,509)) or (eventlogs.Source='Adaptec Storage Manager Agent' and eventlogs.EventID=338)) " & WhereDayNot, ",", True)
                            'g:Warning .. information are success
                            cmdStr &= "4,"
                            cmdStr &= CheckString("3", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Microsoft Software Raid Failures"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("EventType", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='ftdisk' and eventlogs.EventID in (1,2,3,4,6,7,8,9,10,11,12,13,14,23,24,25,26) " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Chassis Intrusion Alerts"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='Server Administrator' and eventlogs.EventType=1 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1254", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        Case "Unexpected Shutdown"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='Eventlog' and eventlogs.EventType=1 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("6008", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)

                        Case "Exchange Activesync Errors"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='Server Activesync' and eventlogs.EventType=1 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("3005", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)

                        Case "Application Crash"
                            cmdStr &= CheckString("eventlogs", ",", True)
                            cmdStr &= CheckString("eventid", ",", True)
                            cmdStr &= CheckString("STR_TO_DATE(eventlogs.TimeGen ,'%m/%d/%Y %H:%i:%S') > DATE_ADD(NOW(),INTERVAL -" & IntervalSeconds & " SECOND) and eventlogs.Source='Application Hang' and eventlogs.EventType=1 " & WhereDayNot, ",", True)
                            cmdStr &= "1,"
                            cmdStr &= CheckString("1002", ",", True)
                            cmdStr &= CheckString("eventlogs.Message", ",NOW())", True)
                        ' The license, product-key, password and blacklist presets build filters
                        ' without WhereDayNot, so the day boxes have no effect on them.
                        Case "Over Licenses"
                            cmdStr &= CheckString("licensemanagement", ",", True)
                            cmdStr &= CheckString("Name", ",", True)
                            ' A license row matches when the client's installed software rows
                            ' whose name is like SearchString, not counting names ending in "*",
                            ' outnumber LicenseCount.
                            cmdStr &= CheckString("licensemanagement.LicenseCount < (Select Count(*) from software s  join computers c on c.computerid=s.computerid  WHERE licensemanagement.clientid=c.clientid and  s.name not like '%*' and  s.name like licensemanagement.SearchString)", ",", True)
                            cmdStr &= "6,"
                            cmdStr &= CheckString("0", ",", True)
                            cmdStr &= CheckString("licensemanagement.Name", ",NOW())", True)
                        Case "Expired ProductKeys"
                            cmdStr &= CheckString("productkeys", ",", True)
                            cmdStr &= CheckString("ExpireDate", ",", True)
                            cmdStr &= CheckString("productkeys.UseExpire=1", ",", True)
                            cmdStr &= "4,"
                            ' DataIn is the expression now(), so ExpireDate is compared with the
                            ' time of each check.
                            cmdStr &= CheckString("now()", ",", True)
                            cmdStr &= CheckString("productkeys.ProductName", ",NOW())", True)
                        Case "Expired Passwords"
                            cmdStr &= CheckString("passwords ", ",", True)
                            cmdStr &= CheckString("ExpireDate", ",", True)
                            cmdStr &= CheckString("not ISNULL(passwords .ExpireDate)", ",", True)
                            cmdStr &= "4,"
                            cmdStr &= CheckString("now()", ",", True)
                            cmdStr &= CheckString("passwords.Title", ",NOW())", True)
                        Case "BlackListed Applications"
                            cmdStr &= CheckString("software", ",", True)
                            cmdStr &= CheckString("Name", ",", True)
                            cmdStr &= CheckString("", ",", True)
                            cmdStr &= "7,"
                            ' DataIn is a subquery returning every blacklisted name, paired with
                            ' comparor code 7.
                            cmdStr &= CheckString("(Select Name from Applicationblacklist)", ",", True)
                            cmdStr &= CheckString("software.DateInstalled", ",NOW())", True)
                        Case "Over 1 week without shutdown"
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("UpTime", ",", True)
                            cmdStr &= CheckString(WhereDayNot, ",", True)
                            cmdStr &= "3,"
                            ' 10080 is 7 × 24 × 60, the minutes in a week, matching the preset's
                            ' label.
                            cmdStr &= CheckString("10080", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                        Case "Offline Computer"
                            cmdStr &= CheckString("computers", ",", True)
                            cmdStr &= CheckString("LastContact", ",", True)
                            cmdStr &= CheckString(WhereDayNot, ",", True)
                            cmdStr &= "4,"
                            ' LastContact is compared with the moment twelve hours before the
                            ' check.
                            cmdStr &= CheckString("date_add(now(),interval -12 hour)", ",", True)
                            cmdStr &= CheckString("computers.name", ",NOW())", True)
                    End Select
                End If
                ' One row covers the whole client/location/computer selection; this path does not
                ' expand it per computer. ExecuteSQLL gives 0 when the insert failed.
                Dim AgentID As Integer = objDB.ExecuteSQLL(cmdStr)
                ' Throwing here sends control to the Catch, so no audit entry is written for a
                ' failed insert.
                If AgentID = 0 Then Throw New Exception("the database did not store it.")
                ' Audited with code 23 under the bare monitor name, using the ID the insert
                ' returned.
                g_Audit.AuditAction(txtAgentName.Text, 23, AgentID, objDB, "")
                cmdStr = Nothing
                WhereDayNot = Nothing
                Exit Try
            End If
            ' This prefix lists every column except Name and ComputerID, which are appended per
            ' target further down; DriveID is written as 0.
            cmdStr = "Insert INTO agents (DriveID,AlertAction,AlertMessage,AlertStyle,`interval`,CheckAction,`Where`,`What`,DataOut,Comparor,DataIn,ReportCategory,TicketCategory,Name,ComputerID) VALUES("
            cmdStr &= "0,"
            ' For a group the prefix is replaced wholesale, dropping the "0," just added, because
            ' groupagents has no DriveID; it has Category in place of ReportCategory and ends with
            ' GroupID. The appends that follow fit either statement.
            If mComputerID < 0 Then cmdStr = "Insert INTO groupagents (AlertAction,AlertMessage,AlertStyle,`interval`,CheckAction,`Where`,`What`,DataOut,Comparor,DataIn,Category,TicketCategory,Name,GroupID) VALUES("
            cmdStr &= AlertTemplateSelector.AlertTemplateID & ","
            cmdStr &= CheckString(Alert, ",", True)
            ' AlertStyle here comes from cbxAlertStyle, not the frequency combo used by the
            ' single-row path.
            cmdStr &= cbxAlertStyle.SelectedIndex & ","
            cmdStr &= IntervalSeconds & ","
            Select Case AgentType
                Case 2
                    ' ProtoType picks the network check; an unknown value re-enables Finish and
                    ' leaves with nothing saved and the form open.
                    Select Case ProtoType
                        Case 1 'Ping
                            ' Ping stores the host only, What 0, empty DataOut and DataIn, and a
                            ' fixed comparor code 5.
                            cmdStr &= "1," 'CheckAction
                            cmdStr &= CheckString(txtNetHost.Text, ",", True) 'Where
                            cmdStr &= "0," 'What
                            cmdStr &= CheckString("", ",", True)
                            cmdStr &= "5," 'Comparor
                            cmdStr &= CheckString("", ",", True) 'DataIn
                        Case 5 'Basic Read
                            ' Basic read shares CheckAction 1 with ping but takes its comparator
                            ' and data from the form.
                            cmdStr &= "1,"
                            cmdStr &= CheckString(txtNetHost.Text, ",", True) 'Where
                            cmdStr &= "0," 'What
                            cmdStr &= CheckString("", ",", True)
                            cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                            cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                        Case 2
                            ' ProtoTypes 2 and 3 store the host, port, the text to send and the
                            ' chosen comparator with its data; they differ only in CheckAction.
                            cmdStr &= "2,"  'CheckAction
                            cmdStr &= CheckString(txtNetHost.Text, ",", True) 'Where
                            cmdStr &= CheckString(cbxPort.Text, ",", True) 'What
                            cmdStr &= CheckString(txtDataOut.Text, ",", True)
                            cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                            cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                        Case 3
                            cmdStr &= "3,"  'CheckAction
                            cmdStr &= CheckString(txtNetHost.Text, ",", True) 'Where
                            cmdStr &= CheckString(cbxPort.Text, ",", True) 'What
                            cmdStr &= CheckString(txtDataOut.Text, ",", True)
                            cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                            cmdStr &= CheckString(UcComparerData1.Text, ",", True)
                        Case 4
                            cmdStr &= "4," 'CheckAction
                            cmdStr &= CheckString(txtNetHost.Text, ",", True) 'Where
                            ' What holds the community string's length and DataOut the community
                            ' followed directly by the OID, so the two can be split apart again:
                            ' community "public" with OID "1.3.6" gives What "6" and DataOut
                            ' "public1.3.6".
                            cmdStr &= CheckString(txtNetCommunity.Text.Length.ToString, ",", True) 'What
                            cmdStr &= CheckString(txtNetCommunity.Text & txtNetOID.Text, ",", True) 'DataOut
                            cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                            cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                        Case Else
                            btnFinish.Enabled = True
                            Exit Sub
                    End Select
                ' Local event monitor: CheckAction 6 with the loopback address and What "6";
                ' DataOut packs log, type, source, ID and message separated by "!!!".
                Case 3
                    'EventLog:0:Error:*:42:*
                    cmdStr &= "6," 'CheckAction
                    cmdStr &= CheckString("127.0.0.1", ",", True)
                    cmdStr &= CheckString("6", ",", True)
                    ' The type field is 2 to the power of the combo index, so indexes 0 to 4 give
                    ' 1, 2, 4, 8 and 16, and index 5 gives 0. Source, ID and message go in as
                    ' typed, without the "*" handling of the single-row path.
                    cmdStr &= CheckString(cbxEvtLogFile.Text & "!!!" & IIf(cbxEvtType.SelectedIndex = 5, 0, Math.Pow(2, cbxEvtType.SelectedIndex)).ToString & "!!!" & txtEvtSource.Text & "!!!" & txtEventID.Text & "!!!" & txtEventMsg.Text, ",", True)
                    cmdStr &= "1," 'Comparor
                    cmdStr &= CheckString("1", ",", True)
                Case 5
                    ' Performance counter: DataOut is object!!!counter!!!instance, with What "0".
                    cmdStr &= "5,"
                    cmdStr &= CheckString("127.0.0.1", ",", True)
                    cmdStr &= CheckString("0", ",", True)
                    Dim ar(1) As String
                    ' Outside en-US the chosen object and counter names are turned from their
                    ' localized form into English through the registry helper before storing; the
                    ' instance name is stored as typed.
                    If System.Globalization.CultureInfo.CurrentCulture.Name <> "en-US" Then
                        Dim EngCollection = GetLocalizedPerfNameFromRegistry.GetPerfCounterNamesToEnglishCollection
                        ar(0) = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(cbxPerfObject.Text, EngCollection(0), EngCollection(1))
                        ar(1) = GetLocalizedPerfNameFromRegistry.GetPerfNameFromLocalToEnglish(cbxPerfCounter.Text, EngCollection(0), EngCollection(1))
                        cmdStr &= CheckString(ar(0) & "!!!" & ar(1) & "!!!" & cbxPerfInstance.Text, ",", True)

                    Else
                        cmdStr &= CheckString(cbxPerfObject.Text & "!!!" & cbxPerfCounter.Text & "!!!" & cbxPerfInstance.Text, ",", True)
                    End If
                    cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                    cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                Case 6
                    ' Service or process check: What is "2" for the first cbxSvcProcess entry and
                    ' "5" otherwise, the comparor is fixed at 1, and DataIn is '1' or '0' from
                    ' ChkSrvProcType.
                    cmdStr &= "6,"
                    cmdStr &= CheckString("127.0.0.1", ",", True)
                    If cbxSvcProcess.SelectedIndex = 0 Then
                        cmdStr &= CheckString("2", ",", True)
                    Else
                        cmdStr &= CheckString("5", ",", True)
                    End If
                    cmdStr &= CheckString(cbxSrvProcName.Text, ",", False)
                    cmdStr &= "1,"
                    If ChkSrvProcType.Checked Then
                        cmdStr &= "'1',"
                    Else
                        cmdStr &= "'0',"
                    End If
                Case 7
                    ' File or directory check with the path in DataOut. The exists box wins with
                    ' comparor 2 and DataIn '-1'; otherwise a txtFileDirSizeG of exactly "0" picks
                    ' comparor 4 with txtFileDirSizeL, and any other value picks comparor 3 with
                    ' txtFileDirSizeG.
                    cmdStr &= "6,"
                    cmdStr &= CheckString("127.0.0.1", ",", True) 'Where
                    cmdStr &= CheckString("1", ",", True)
                    cmdStr &= CheckString(txtFileDir.Text, ",", True)
                    If chkFileDirExists.Checked = True Then
                        cmdStr &= "2,"
                        cmdStr &= "'-1',"
                    ElseIf txtFileDirSizeG.Text = "0" Then
                        cmdStr &= "4,"
                        cmdStr &= CheckString(txtFileDirSizeL.Text, ",", True)
                    Else
                        cmdStr &= "3,"
                        cmdStr &= CheckString(txtFileDirSizeG.Text, ",", True)
                    End If
                Case 8
                    cmdStr &= "6,"
                    cmdStr &= CheckString("127.0.0.1", ",", True)
                    cmdStr &= CheckString("8", ",", True)
                    ' The WMI query text is stored as DataOut, with What "8".
                    cmdStr &= CheckString(cbxWMIQuery.Text, ",", True)
                    cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                    cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                Case 9
                    cmdStr &= "6,"
                    cmdStr &= CheckString("127.0.0.1", ",", True)
                    cmdStr &= CheckString("7", ",", True)
                    ' The executable path is stripped of surrounding quotes and quoted again, then
                    ' followed by the trimmed arguments, so C:\t.exe typed with or without quotes
                    ' plus arguments " -v " becomes "C:\t.exe" -v.
                    cmdStr &= CheckString(String.Format("""{0}"" {1}", cbxExeToRun.Text.Trim(""""c), txtEXEArgs.Text.Trim), ",", False)
                    cmdStr &= SimpleComboboxGetSelectedId(cbxComparor) & ","
                    cmdStr &= CheckString(UcComparerData1.Text, ",", True) 'DataIn
                Case Else
                    btnFinish.Enabled = True
                    Exit Sub
            End Select
            ' ReportCategory (Category for groups) and then TicketCategory, each taken from its
            ' combo's ID.
            cmdStr &= CheckString(GetIDFromCombo(cbxReportCategory), ",", True)
            cmdStr &= CheckString(GetIDFromCombo(ComboBoxRemoteMonitorTicketCategory), ",", True)
            ' Group target: the name and the group's positive ID close the statement; Execute
            ' returning a negative value counts as failure.
            If mComputerID < 0 Then
                cmdStr &= CheckString(txtAgentName.Text, ",", True) & Math.Abs(mComputerID) & ");"
                If objDB.Execute(cmdStr) < 0 Then Throw New Exception("the database did not store it.")
            Else
                ' Keyed by ComputerID, so a computer matched both by the client selection and by
                ' the group gets only one monitor; the SortedList also installs them in ascending
                ' ID order.
                Dim computerlist As New SortedList
                Dim str As String
                str = "Select ComputerID,Name From Computers Where "
                ' Narrower combos apply only when the broader one is set: the location is ignored
                ' without a client and the computer without a location. Client 5 with group 9
                ' gives "Where  (ClientID=5) or ComputerID in (Select ComputerID from AgentGroups
                ' Where GroupID=9)".
                If mComputerID = 0 Then
                    Dim id As Integer = GetIDFromCombo(cbxClients)
                    If id > 0 Then
                        str &= " (ClientID=" & id
                        id = GetIDFromCombo(cbxLocations)
                        If id > 0 Then
                            str &= " and LocationID=" & id
                            id = GetIDFromCombo(cbxComputers)
                            If id > 0 Then str &= " and ComputerID=" & id
                        End If
                        str &= ")"
                    End If
                    id = GetIDFromCombo(cbxAgentGroup)
                    If id > 0 Then
                        If str.EndsWith("Where ") = False Then str &= " or"
                        str &= " ComputerID in (Select ComputerID from AgentGroups Where GroupID=" & id & ")"
                    End If
                    ' "All Clients" with no group means every computer.
                    If str.EndsWith("Where ") Then str &= "1=1"
                Else
                    str &= " ComputerID=" & mComputerID
                End If
                Using ds As DataSet = objDB.ExecuteDataTable(str)
                    ' A null result or no matching computers leaves the list empty, so nothing is
                    ' inserted and the wizard still refreshes and closes as on success.
                    If (ds IsNot Nothing) AndAlso (ds.Tables(0).Rows.Count > 0) Then
                        For Each dr As DataRow In ds.Tables(0).Rows
                            If Not computerlist.ContainsKey(CInt(dr(0))) Then computerlist.Add(CInt(dr(0)), dr(1).ToString)
                        Next
                    End If
                End Using
                For Each id As Integer In computerlist.Keys
                    Dim mStr As String
                    lblSummary.Text &= "Installing Monitor on " & computerlist(id).ToString & vbCrLf
                    ' The shared prefix is reused unchanged; each pass adds the name and that
                    ' computer's ID to a copy and closes the statement.
                    mStr = String.Format("{0}{1} {2});", cmdStr, CheckString(txtAgentName.Text, ",", True), id)
                    Dim AgentID As Integer = objDB.ExecuteSQLL(mStr)
                    ' A failed insert stops the loop at that computer; rows already inserted for
                    ' earlier computers remain, as the message says.
                    If AgentID = 0 Then Throw New Exception("the database did not store it on " & computerlist(id).ToString & ". The monitors listed before it stay.")
                    ' The audit path joins the computer name and monitor name with backslashes,
                    ' using code 20 and the new row's ID.
                    g_Audit.AuditAction("New Monitor\" & computerlist(id).ToString & "\" & txtAgentName.Text, 20, AgentID, objDB, "")
                    mStr = Nothing
                Next
                str = Nothing
                computerlist = Nothing
            End If
            cmdStr = Nothing
        Catch ex As Exception
            ' The user is told the save failed, and the form stays open with Finish enabled so the
            ' entry can be corrected and saved again. No transaction spans the inserts (the pooled
            ' connection allows none), so rows inserted for earlier computers stay when a later one
            ' fails; the message says so.
            LogEvent(String.Format("Error creating Monitor from Wizard. Ex: {0}", ex.Message))
            MessageBox.Show("The monitor could not be created: " & ex.Message, "Monitor not created", MessageBoxButtons.OK)
            btnFinish.Enabled = True
            Exit Sub
        End Try
        ' Runs after success and after Exit Try.
        FullTreeRefresh()
        btnFinish.Enabled = True
        Me.Close()
    End Sub
End Class
