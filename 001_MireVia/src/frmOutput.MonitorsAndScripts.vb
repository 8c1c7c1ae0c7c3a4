' Fills a computer's monitor list from a joined agents query, and handles several buttons and list
' views on the same form. FillMonitors builds one row per agent with these columns: a type label,
' an item name, a status, elapsed time, last and next check times, a success percentage and the
' latest result text. PrepareListView and FinishListView bracket all item additions. The button
' handler looks up an install script by GUID, then encodes the computer and script ID into its own
' Tag and Text before calling ScriptMenuClick. The selection handlers copy the selected row's
' fourth column into a detail text box; for scripts, codes in that text are first expanded using
' objCache lookups.
Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads m_intComputerID, objDB, objConfig.Colors and txtLastContact.Text. An error in one row
    ''' is logged and skipped, while an error anywhere else is silently swallowed.
    ''' </summary>
    Public Sub FillMonitors()
        Try
            Dim AgentCount As Integer
            Dim RowColor As Color

            ' The state returned here is handed back to FinishListView at the end of the method.
            Dim lvsState = PrepareListView(lstSAgentDisplay)

            lstSAgentDisplay.GridLines = True

            ' SQLString holds only the FROM and WHERE part, which is spliced into the select
            ' below. An agent is included when it sits on this computer or when its IDField equals
            ' the computer ID as text, and only when CheckAction is positive.
            objDB.SQLString = "from (Agents LEFT JOIN h_Agents on Agents.AgentID=h_Agents.AgentID) join Computers on Computers.ComputerID=Agents.ComputerID" & _
                " Where  Agents.CheckAction > 0 and Agents.CheckAction >0 and (Computers.computerid=" & m_intComputerID & _
                " or Agents.IDField='" & m_intComputerID & "')"

            ' The tag records which computer the list was last filled for.
            lstSAgentDisplay.Tag = m_intComputerID
            ' For CheckAction 2, PortName is the service name from ipservices with protocol 6 for
            ' the port in What. For CheckAction 3 it uses protocol 17. In every other case, or
            ' when no name matches, it is What itself. AgentsName is prefixed with the computer
            ' name only for agents matched through IDField. The sort key is 2 for failing rows, 1
            ' for warning rows and 0 otherwise, descending, so failures come first, then warnings,
            ' then the rest, each group by name.
            Dim rsAgents As DataSet = objDB.ExecuteDataTable(
                "Select Agents.*,H_Agents.Fails,H_Agents.Checks,H_Agents.FailureRate,H_Agents.LastFailDate,H_Agents.LastSuccessDate,H_Agents.LastSuccessData,H_Agents.LastFailData, h_agents.`LastWarningDate`, h_agents.`LastWarningData`," &
                "H_Agents.AgentStarted,H_Agents.LastComputerID," &
                "IFNULL(IF(Agents.CheckAction=2,(Select Name from ipservices where protocol=6 and port=Agents.`What`),IF(Agents.CheckAction=3,(Select Name from ipservices where protocol=17 and port=`What`),Agents.`What`)),Agents.`What`) as PortName," &
                "IF(Computers.computerid=" & m_intComputerID & ",Agents.Name,CONCAT(Computers.Name,' - ',Agents.Name)) as AgentsName " & _
                objDB.SQLString &
                " Order By IF(Agents.FailCount>0,2,IF(agents.warningcount>0,1,0)) DESC,AgentsName"
                )

            If Not rsAgents Is Nothing Then
                If rsAgents.Tables(0).Rows.Count > 0 Then
                    For Each row As DataRow In rsAgents.Tables(0).Rows
                        Try
                            Dim strType As String

                            ' The type column comes from CheckAction. For System checks, What
                            ' values 1 to 8 map to fixed labels and any other value is looked up
                            ' among monitor plugins. Perf, SensorCheck and BandwidthMonitor have
                            ' fixed labels, and every other action shows the Where column.
                            Select Case CType(row("CheckAction"), Actions)
                                Case Actions.System
                                    strType = ""
                                    Select Case CInt(row("What"))
                                        Case 1
                                            strType = strType & "File"
                                        Case 2
                                            strType = strType & "Service"
                                        Case 3
                                            strType = strType & "Disk"
                                        Case 4
                                            strType = strType & "Registry"
                                        Case 5
                                            strType = strType & "Process"
                                        Case 6
                                            strType = strType & "Event"
                                        Case 7
                                            strType = strType & "EXE"
                                        Case 8
                                            strType = strType & "WMI"
                                        Case Else
                                            Try
                                                ' If the plugin lookup fails or finds nothing,
                                                ' strType stays empty and the row still loads.
                                                If objPlugin.MonitorPlugin.Contains(CInt(row("What"))) Then
                                                    strType = strType & CType(objPlugin.MonitorPlugin(CInt(row("What"))), EvvaLin.Interfaces.IControlMonitor).MonitorName
                                                End If
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                Case Actions.Perf
                                    strType = "Perf"
                                Case Actions.SensorCheck
                                    strType = "Sensor"
                                Case Actions.BandwidthMonitor
                                    strType = "Bandwidth"
                                Case Else
                                    strType = row("Where").ToString
                            End Select
                            Dim lstAgentsName = lstSAgentDisplay.Items.Add(row("AgentsName").ToString)
                            ' Actions numbered 9 or higher get a minus-prefixed tag, so AgentID 42
                            ' becomes "-42" and the tag alone tells the two groups apart.
                            If CType(row("CheckAction"), Actions) >= 9 Then
                                lstAgentsName.Tag = "-" & row("AgentID").ToString
                            Else
                                lstAgentsName.Tag = row("AgentID").ToString
                            End If
                            'Set the alternating row color
                            If RowColor.Equals(Color.WhiteSmoke) Then
                                RowColor = Color.Beige
                            Else
                                RowColor = Color.WhiteSmoke
                            End If

                            ' RowColor starts as an empty Color, so the first row gets WhiteSmoke
                            ' and later rows alternate Beige and WhiteSmoke.
                            lstAgentsName.BackColor = RowColor
                            ' Without this, each sub-item's own BackColor, including the status
                            ' colours, would be ignored in favour of the item's style.
                            lstAgentsName.UseItemStyleForSubItems = False

                            lstAgentsName.SubItems.Add(strType).BackColor = RowColor
                            Dim strItemName As String = ""
                            ' The item name column depends on the action. Actions with no case
                            ' here leave it empty, so the fallback below applies.
                            Select Case CType(row("CheckAction"), Actions)
                                Case Actions.Perf
                                    ' Takes the text before the first "!!!" in DataOut, so
                                    ' "CPU!!!50" gives "CPU".
                                    Dim strTemp As String() = Split(row("DataOut").ToString & " ", "!!!")
                                    strItemName = strTemp(0)
                                Case Actions.Ping
                                    If row("Where").ToString.ToLower.StartsWith("http") Then
                                        strItemName = "HTPING"
                                    Else
                                        strItemName = "PING"
                                    End If
                                Case Actions.SNMP
                                    strItemName = "SNMP"
                                Case Actions.TCP
                                    strItemName = row("PortName").ToString
                                Case Actions.UDP
                                    strItemName = row("PortName").ToString
                                Case Actions.System
                                    Select Case CInt(row("What"))
                                        Case 6
                                            ' For What 6 (shown as "Event" above), every "!!!" is
                                            ' stripped from DataOut instead of splitting on it.
                                            strItemName = row("DataOut").ToString.Replace("!!!", "")
                                        Case Else
                                            strItemName = row("DataOut").ToString
                                    End Select
                                Case Actions.SensorCheck
                                    ' Sensor types are the values 256 to 4096, each double the one
                                    ' before. Any other value leaves the name empty.
                                    Select Case CInt(row("What").ToString)
                                        Case 256
                                            strItemName = "VOLTAGE"
                                        Case 512
                                            strItemName = "TEMPERATURE"
                                        Case 1024
                                            strItemName = "FAN"
                                        Case 2048
                                            strItemName = "CURRENT"
                                        Case 4096
                                            strItemName = "POWER"
                                    End Select
                            End Select

                            ' Names that are "-9999" or shorter than two characters fall back to
                            ' the raw What value. For example, a TCP check with no PortName shows
                            ' its port number.
                            If strItemName = "-9999" Or strItemName.Length < 2 Then strItemName = row("What").ToString

                            lstAgentsName.SubItems.Add(strItemName).BackColor = RowColor
                            ' VB's "/" yields a Double, so 97 checks and 3 fails give 97/100 =
                            ' 0.97, which is rounded to three places and multiplied by 100 to give
                            ' "97". With no checks and no fails the result is 0/0, which becomes
                            ' "NaN" and is shown below as "0%".
                            Dim strPercent As String = CStr(Int(Math.Round(CInt(If(IsDBNull(row("Checks")), 0, row("Checks"))) / (CInt(If(IsDBNull(row("Checks")), 0, row("Checks"))) + CInt(If(IsDBNull(row("Fails")), 0, row("Fails")))), 3) * 100))

                            ' Event monitors get fixed placeholder columns and no timing, since
                            ' the filter runs continuously.
                            If strType = "Event" Then
                                lstAgentsName.SubItems.Add("Monitoring").BackColor = System.Drawing.Color.FromArgb(CType(objConfig.Colors.Item("AgentOK"), Integer))
                                lstAgentsName.SubItems.Add("N/A")
                                lstAgentsName.SubItems.Add("N/A")
                                lstAgentsName.SubItems.Add("Filtered")
                                lstAgentsName.SubItems.Add("100%")
                                lstAgentsName.SubItems.Add("N/A")
                            Else
                                Dim SuccessDate As Date
                                Dim FailDate As Date

                                Dim SuccessDiff As TimeSpan
                                Dim FailDiff As TimeSpan
                                Dim WarningDiff As TimeSpan

                                Dim TotalSeconds As Double
                                Dim TotalSecondsFail As Double
                                Dim TotalSecondsWarning As Double

                                ' A row counts as failing when FailCount is positive or when the
                                ' last contact is 10 or more minutes behind AldaNia(True). The
                                ' second case is labelled Offline instead of Failure.
                                If CType(row("FailCount"), Integer) > 0 OrElse DateDiff(DateInterval.Minute, DateTime.Parse(txtLastContact.Text), AldaNia(True)) >= 10 Then
                                    'do success date
                                    SuccessDate = CDate(If(IsDBNull(row("LastSuccessDate")), Now, row("LastSuccessDate")))
                                    ' Time since the last success. A null LastSuccessDate uses
                                    ' Now, which gives zero elapsed time.
                                    SuccessDiff = Now.Subtract(SuccessDate)
                                    TotalSeconds = SuccessDiff.TotalSeconds
                                    ' The contact test is repeated only to choose the label: stale
                                    ' contact shows Offline, and a positive FailCount with recent
                                    ' contact shows Failure.
                                    If DateDiff(DateInterval.Minute, DateTime.Parse(txtLastContact.Text), AldaNia(True)) >= 10 Then
                                        lstAgentsName.SubItems.Add("Offline").BackColor = System.Drawing.Color.FromArgb(CType(objConfig.Colors.Item("AgentFail"), Integer))
                                    Else
                                        lstAgentsName.SubItems.Add("Failure").BackColor = System.Drawing.Color.FromArgb(CType(objConfig.Colors.Item("AgentFail"), Integer))
                                    End If

                                    lstAgentsName.SubItems.Add(SuccessDiff.Days & "d " & SuccessDiff.Hours & "h " & SuccessDiff.Minutes & "m " & SuccessDiff.Seconds & "s").BackColor = RowColor
                                    ' The last check is estimated as Now minus the elapsed seconds
                                    ' modulo the interval. With 125 s since success and a 60 s
                                    ' interval, 125 mod 60 = 5, so the last check shows 5 s ago.
                                    lstAgentsName.SubItems.Add(Now.AddSeconds(-CInt(TotalSeconds Mod CType(row("interval"), Integer))).ToString).BackColor = RowColor
                                    ' The countdown to the next check is interval minus that
                                    ' remainder: 60 - 5 = 55 s, shown as "0h 0m 55s".
                                    SuccessDiff = New TimeSpan(0, 0, CType(row("interval"), Integer) - CInt(TotalSeconds Mod CType(row("interval"), Integer)))
                                    ' Days are not shown, so a countdown longer than 24 hours
                                    ' displays only the part beyond whole days.
                                    lstAgentsName.SubItems.Add(SuccessDiff.Hours & "h " & SuccessDiff.Minutes & "m " & SuccessDiff.Seconds & "s").BackColor = RowColor

                                    If strPercent <> "NaN" Then
                                        lstAgentsName.SubItems.Add(strPercent & "%").BackColor = RowColor
                                    Else
                                        lstAgentsName.SubItems.Add("0%").BackColor = RowColor
                                    End If
                                    ' Failing and offline rows show the last failure output.
                                    lstAgentsName.SubItems.Add(row("LastFailData").ToString).BackColor = RowColor
                                ElseIf CType(row("WarningCount"), Integer) > 0 Then
                                    ' Warning rows use the same timing math as failures, measured
                                    ' from the last success.
                                    SuccessDate = CDate(If(IsDBNull(row("LastSuccessDate")), Now, row("LastSuccessDate")))
                                    SuccessDiff = Now.Subtract(SuccessDate)
                                    TotalSecondsWarning = SuccessDiff.TotalSeconds
                                    ' The Alert4 colour marks warnings, while AgentFail and
                                    ' AgentOK mark the other two states.
                                    lstAgentsName.SubItems.Add("Warning").BackColor = System.Drawing.Color.FromArgb(CType(objConfig.Colors.Item("Alert4"), Integer))
                                    lstAgentsName.SubItems.Add(SuccessDiff.Days & "d " & SuccessDiff.Hours & "h " & SuccessDiff.Minutes & "m " & SuccessDiff.Seconds & "s").BackColor = RowColor
                                    lstAgentsName.SubItems.Add(Now.AddSeconds(-CInt(TotalSecondsWarning Mod CType(row("interval"), Integer))).ToString).BackColor = RowColor
                                    WarningDiff = New TimeSpan(0, 0, CType(row("interval"), Integer) - CInt(TotalSecondsWarning Mod CType(row("interval"), Integer)))
                                    lstAgentsName.SubItems.Add(WarningDiff.Hours & "h " & WarningDiff.Minutes & "m " & WarningDiff.Seconds & "s").BackColor = RowColor
                                    If strPercent <> "NaN" Then
                                        lstAgentsName.SubItems.Add(strPercent & "%").BackColor = RowColor
                                    Else
                                        lstAgentsName.SubItems.Add("0%").BackColor = RowColor
                                    End If
                                    ' Warning rows show the last warning output.
                                    lstAgentsName.SubItems.Add(row("LastWarningData").ToString).BackColor = RowColor
                                Else
                                    'do fail date
                                    FailDate = CDate(If(IsDBNull(row("LastFailDate")), Now, row("LastFailDate")))
                                    ' Healthy rows measure time since the last failure instead. A
                                    ' null LastFailDate gives zero elapsed time.
                                    FailDiff = Now.Subtract(FailDate)
                                    TotalSecondsFail = FailDiff.TotalSeconds

                                    lstAgentsName.SubItems.Add("Success").BackColor = System.Drawing.Color.FromArgb(CType(objConfig.Colors.Item("AgentOK"), Integer))
                                    lstAgentsName.SubItems.Add(FailDiff.Days & "d " & FailDiff.Hours & "h " & FailDiff.Minutes & "m " & FailDiff.Seconds & "s").BackColor = RowColor
                                    lstAgentsName.SubItems.Add(Now.AddSeconds(-CInt(TotalSecondsFail Mod CType(row("interval"), Integer))).ToString).BackColor = RowColor
                                    FailDiff = New TimeSpan(0, 0, CType(row("interval"), Integer) - CInt(TotalSecondsFail Mod CType(row("interval"), Integer)))
                                    lstAgentsName.SubItems.Add(FailDiff.Hours & "h " & FailDiff.Minutes & "m " & FailDiff.Seconds & "s").BackColor = RowColor
                                    If strPercent <> "NaN" Then
                                        lstAgentsName.SubItems.Add(strPercent & "%").BackColor = RowColor
                                    Else
                                        lstAgentsName.SubItems.Add("0%").BackColor = RowColor
                                    End If
                                    ' Healthy rows show the last success output.
                                    lstAgentsName.SubItems.Add(row("LastSuccessData").ToString).BackColor = RowColor
                                End If
                            End If
                            lstAgentsName = Nothing
                            AgentCount = AgentCount + 1

                        Catch ex As Exception
                            ' Sub-items added before the error stay in the list. The message names
                            ' the AgentID so the bad row can be found.
                            LogEvent(String.Format("Error loading monitor {0}. Message: {1}", row("AgentID").ToString, ex.Message))
                        End Try
                    Next
                End If
            End If
            Try
                ' If the query returned Nothing, Dispose throws and the empty Catch absorbs it.
                rsAgents.Dispose()
            Catch
            End Try
            rsAgents = Nothing

            ' FinishListView receives the state saved by PrepareListView.
            FinishListView(lvsState, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, finds the install script's ID by its fixed GUID, and runs it through
    ''' ScriptMenuClick with the button as sender.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Fixed GUID used to find the install script in the script table.
            Dim scriptGuid As String = "2330d694-a62f-11e3-b2a3-08002788414b"
            Dim ltShadowInstall = MessageBox.Show("Would you like to install the latest version of ShadowProtect MSP?", "Backup Install", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If ltShadowInstall = Windows.Forms.DialogResult.No Then
                Return
            End If

            Dim table = "scripts"
            Dim idField = "GUID"

            ' Packed scripts live in a different table with a different key column, so both names
            ' switch together.
            If g_UsingPackedScripts Then
                table = "lt_scripts"
                idField = "ScriptGUID"
            End If

            ' A missing script, reported as -9999 or any other non-positive ID, leads to the
            ' message below.
            Dim scriptId = CInt(objDB.GetValue(String.Format("SELECT ScriptID FROM {0} WHERE {1} = '{2}';", table, idField, scriptGuid), "-9999"))

            If scriptId <= 0 Then
                MessageBox.Show("You do not have the latest ShadowProtect install script in your system. Please visit the Solution Center to retrieve it.")
                Return
            End If

            ' ScriptMenuClick reads the sender, so the computer goes in Tag and the script ID goes
            ' in Text after a null character. For example, ID 57 gives "Install SelroVo", a null
            ' character, then "57". The Text is restored afterwards, but if ScriptMenuClick
            ' throws, the encoded text stays on the button.
            CType(sender, Button).Tag = ComputerID()
            CType(sender, Button).Text = String.Format("Install SelroVo{0}{1}", vbNullChar, scriptId)
            ScriptMenuClick(sender, e)
            CType(sender, Button).Text = "Install SelroVo"
        Catch ex As Exception
            LogEvent(String.Format("Error installing ShadowProtect. Message: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause here. When an item is selected, its fourth column goes into the
    ''' description box; with no selection, the box is cleared.
    ''' </summary>
    Private Sub lstLogsApps_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lvsender As ListView = CType(sender, ListView)
            If lvsender.SelectedItems.Count > 0 Then
                txtEvtDescription.Text = lvsender.SelectedItems(0).SubItems(3).Text
            Else
                txtEvtDescription.Text = ""
            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' The script ID is stored in the second sub-item's Tag. Rows without a tag do nothing on
    ''' double-click.
    ''' </summary>
    Private Sub lstScripts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstScripts.DoubleClick
        If lstScripts.SelectedItems.Count > 0 Then
            If Not lstScripts.SelectedItems(0).SubItems(1).Tag Is Nothing Then
                objFrmMain.OpenWindow_Script(Nothing, Nothing, CInt(lstScripts.SelectedItems(0).SubItems(1).Tag))
            End If
        End If
    End Sub

    Private Sub lstScripts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstScripts.SelectedIndexChanged
        Try
            If lstScripts.SelectedItems.Count > 0 Then
                ' Starts from the fourth column. Tokens " S<key> " become a tab and the cached
                ' script name, and " F<key> " becomes the function name between tabs, so " F12 "
                ' turns into a tab, the name of function 12 and a tab. The P1:, P2:, P3: and T:
                ' markers then get readable labels.
                txtScriptLog.Text = lstScripts.SelectedItems(0).SubItems(3).Text
                For Each Key As String In objCache.Scripts.Keys
                    txtScriptLog.Text = Replace(txtScriptLog.Text, " S" & Key & " ", vbTab & objCache.Scripts(Key).ToString)
                Next

                For Each Key As Integer In objCache.Functions.Keys
                    txtScriptLog.Text = Replace(txtScriptLog.Text, " F" & Key & " ", vbTab & CType(objCache.Functions(Key), Hashtable)("Name").ToString & vbTab)
                Next
                txtScriptLog.Text = Replace(txtScriptLog.Text, "P1:", vbTab & "Parameter1: ")
                txtScriptLog.Text = Replace(txtScriptLog.Text, "P2:", vbTab & "Parameter2: ")
                txtScriptLog.Text = Replace(txtScriptLog.Text, "P3:", vbTab & "Parameter3: ")
                txtScriptLog.Text = Replace(txtScriptLog.Text, "T:", vbTab & "Time Taken: ")
            Else
                txtScriptLog.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
