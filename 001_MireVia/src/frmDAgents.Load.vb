' Sets up the agent editor form and fills it from one agent record. Load fills the combo boxes
' from the cache and the database. It then either loads an existing agent through LoadData or sets
' defaults for a new one, depending on m_AgentID and the user's permissions. LoadData decodes the
' stored columns into controls: the combined alert message text, the signed comparator, the alert
' style and interval codes, and the day-of-week clause inside DataOut. mLoading is set while
' controls are being filled, and btnSave ends disabled after loading. Group entries hold a name
' and an ID separated by a null character, and the group helpers build comma-separated ID strings
' from them.
Imports System.Text.RegularExpressions
Imports EvvaLinCommon

Partial Public Class frmDAgents
	Inherits Form

#Region "Form Subs"

	''' <summary>
	''' Creates a new ToolTip on each call and attaches texts only when the ShowToolTips setting
	''' converts to True; every text is wrapped by Justify at a width of 30.
	''' </summary>
	Private Sub refreshToolTips()
		tTip = New ToolTip()
		If CBool(objConfig.Windows("ShowToolTips")) Then
			tTip.RemoveAll()
			SetupToolTip(tTip, Me.Text, ToolTipType.Default)
			'Default Tooltip
			tTip.SetToolTip(Me.txtAlertMessage, Justify("Press F2 to see a list of replacements", 30))
			tTip.SetToolTip(Me.chkReverseQuery, Justify("The Monitor will return all the computers that Do not match the Query, the Table to Check MUST have a ComputerID column for this to work. If the monitor is limited to a group then it returns the group members that do not match. The IDField will always be the Result value of the query and cannot be changed.", 30))
			'Condition Help
			tTip.SetToolTip(Me.txtDataIN, Justify("Result to Compare to. SQL functions are ok here.", 30))
			tTip.SetToolTip(Me.cbxInterval, Justify("In Seconds. 300=5 minutes, 3600=1 hour, 86400=1 day, 604800=1 week, 2419200=1 month", 30))
			tTip.SetToolTip(Me.txtName, Justify("Name of the Agent", 30))
			tTip.SetToolTip(Me.cbxAlertStyle, Justify("How often to report the error state. Send Fail after Success will send an Alert when the Monitor Succeeds after being in a Failed State.", 30))
			tTip.SetToolTip(Me.cbxClients, Justify("The Client to check or check all clients.", 30))
			tTip.SetToolTip(Me.cbxComparor, Justify("How to compare the data received to the Result.", 30))
			tTip.SetToolTip(Me.cbxComputers, Justify("The Computer to check or check all computers.", 30))
			tTip.SetToolTip(Me.cbxLocations, Justify("The Location to check or check all locations.", 30))
			tTip.SetToolTip(Me.txtIDField, Justify("The value to supply to the %FieldName% variable.", 30))
			tTip.SetToolTip(Me.txtSQL, Justify("The SQL Statement that will be run every interval. You can copy this and test it in MySQL Front or PHPMyAdmin", 30))
			tTip.SetToolTip(Me.lblAutofixDisable, Justify("Right Click to Add computers to the list.", 30))
			tTip.SetToolTip(Me.lblAgentDisable, Justify("Right Click to Add computers to the list.", 30))
			tTip.SetToolTip(Me.chkDay1, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay2, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay3, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay4, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay5, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay6, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkDay7, Justify("Run the Check on this day.", 30))
			tTip.SetToolTip(Me.chkEventLog24, Justify("Must be run on Table EventLogs and limits the listing to 1 day.", 30))
			tTip.SetToolTip(Me.chkNot, Justify("Invert Check condition.", 30))
			tTip.SetToolTip(Me.chkOnline, Justify("Only Check online computers.", 30))
			tTip.SetToolTip(Me.txtWhere, Justify("Table or view to check.", 30))
			tTip.SetToolTip(Me.txtWhat, Justify("Field name to check.", 30))
			tTip.SetToolTip(Me.txtDataOUT, Justify("Multiple conditions can be chained together.", 30))
		End If
	End Sub
	''' <summary>
	''' Shared by nine replacement menu items: inserts the clicked item's text up to its first space
	''' at the caret of the text box the menu was opened on, so an item such as "%NAME% Agent name"
	''' inserts "%NAME%"; if the text has no space, Substring throws and the empty Catch leaves the
	''' box unchanged.
	''' </summary>
	Private Sub MenuMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click, MenuItem6.Click, MenuItem5.Click, MenuItem4.Click, MenuItem3.Click, MenuItem2.Click, MenuItem1.Click, MenuItem9.Click, MenuItem8.Click
		Try
			Dim mItem As System.Windows.Forms.MenuItem = sender
			Dim mTextBox As System.Windows.Forms.TextBox = mItem.GetContextMenu.SourceControl
			' Inserts at SelectionStart without replacing any selected text.
			mTextBox.Text = mTextBox.Text.Insert(mTextBox.SelectionStart, mItem.Text.Substring(0, mItem.Text.IndexOf(" "c)))
		Catch
		End Try
	End Sub
	''' <summary>
	''' On close, saves the status list settings when its "save on exit" item is checked, stores the
	''' window bounds, removes the form from g_OpenWindows and clears the record fields; any
	''' exception is discarded.
	''' </summary>
	Private Sub frmDAgents_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			If lstStatus.SaveSettingsOnExitToolStripMenuItem.Checked Then
				lstStatus.SaveListInfo()
			End If
			Settings.setObjectBounds(Me)
			g_OpenWindows.Close(Me, Nothing)
			AgentRecord = Nothing
			Changed = Nothing
			m_ComputerID = Nothing
			m_AgentID = Nothing
			m_ContactID = Nothing
			m_Groups = Nothing
			objDB = Nothing
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Closing is cancelled when btnSave is enabled and SaveMessage returns True; otherwise the All
	''' Monitors window, if open, reloads its list.
	''' </summary>
	Private Sub frmDAgents_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If btnSave.Enabled AndAlso SaveMessage() Then
            e.Cancel = True
        Else
            If g_OpenWindows.List.Contains("All Monitors") Then
                Dim Monitors As frmAgentsList = g_OpenWindows.List("All Monitors")
                Monitors.lstNetworkMonitors.RefreshList()
                Monitors = Nothing
            End If
        End If
	End Sub
	''' <summary>
	''' Called through BeginInvoke from Load, so Close runs after the Load handler has returned
	''' rather than inside it.
	''' </summary>
	Private Sub CloseMe()
		Close()
	End Sub
	Private Sub frmDAgents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' objDB must be assigned before the table list is queried and before LoadData runs.
		objDB = objdbfrm
		Settings.getObjectBounds(Me)

		'Set up tool tips
		refreshToolTips()

		Dim EnumValues As Array
		' For an existing agent LoadData clears mLoading again; for a new agent it is cleared near
		' the end of the Else branch.
		mLoading = True
		EnumValues = System.Enum.GetValues(GetType(Comparors))

		' The comparator combo holds the enum names in the order GetValues returns them, and
		' LoadData selects from this list by position.
		For i As Integer = EnumValues.GetLowerBound(0) To EnumValues.GetUpperBound(0)
			cbxComparor.Items.Add(System.Enum.GetName(GetType(Comparors), EnumValues.GetValue(i)))
		Next
		EnumValues = Nothing
		' When the short time pattern does not end with the AM/PM designator "t", the picker uses
		' a 24-hour custom format.
		If Not System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
			dtpNextRunTime.CustomFormat = "MM/dd/yyyy HH:mm"
		End If

		dtpNextRunTime.Value = Now
		' Items carry display text and an ID separated by a null character; "Do Nothing" carries
		' ID 0.
		cbxAutoFixAction.Items.Add("Do Nothing" & vbNullChar & "0")
		cbxAutoFixAction.Items.AddRange(objCache.Scriptslist.ToArray)
		cbxAutoFixAction.SelectedIndex = 0
		' Tables come from "Show Tables"; LoadData runs Describe only for a name found in this
		' list.
		txtWhere.Items.AddRange(objDB.GetValues("Show Tables").ToArray)
		cbxReportCategory.Items.Clear()
		cbxReportCategory.Items.AddRange(objCache.GetList(objCache.RSReportCategory.Tables(0).Select, "Name", "ID", "", vbNullChar))
		ComboBoxTicketCategory.Items.Clear()
		ComboBoxTicketCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
		ComboBoxTicketCategory.Items.AddRange(objCache.InfoCategorylist.ToArray)
		If ComboBoxTicketCategory.Items.Count > 0 Then ComboBoxTicketCategory.SelectedIndex = 0

		' An existing agent is assumed when m_AgentID differs from Nothing, which is zero for a
		' numeric field.
		If m_AgentID <> Nothing Then
			' Without PreventEdittingAgents system access, saving is disabled and six tab pages
			' are removed, leaving the rest viewable.
			If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PreventEdittingAgents) Then
				Me.btnSave.Enabled = False
				TabControl1.TabPages.Remove(TabPage1)
				TabControl1.TabPages.Remove(TabPage2)
				TabControl1.TabPages.Remove(TabPage3)
				TabControl1.TabPages.Remove(TabPage4)
				TabControl1.TabPages.Remove(TabPage5)
				TabControl1.TabPages.Remove(TabPage6)
			End If
			' btnSave is disabled before LoadData because LoadData shows the save prompt whenever
			' btnSave is enabled.
			Me.btnSave.Enabled = False
			LoadData(m_AgentID)
			RefreshTabs(True)
			Me.btnSave.Text = "Save"
		Else
			' A new agent has no status, TabPage3 or TabPage4 and cannot be exported.
			TabControl1.TabPages.Remove(tabStatus)
			TabControl1.TabPages.Remove(TabPage4)
			TabControl1.TabPages.Remove(TabPage3)
			btnExport.Enabled = False
			' Without PreventAddingAgents access, a message is shown, CloseMe is queued and the
			' handler exits, so the ignored-alert menu below is never built.
			If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PreventAddingAgents) Then
				MsgBox("You do not have permission to insert new items.", MsgBoxStyle.Critical)
				BeginInvoke(New MethodInvoker(AddressOf CloseMe))
				Exit Sub
			End If
			With Me
				.txtAlertMessage.Text = "%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %FIELDNAME% result %RESULT%."
				.txtAlertMessageFailure.Text = "%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %FIELDNAME% result %RESULT%."
				.btnSave.Text = "Add"
			End With
			' New-agent defaults: template 1, interval index 3 (21600 seconds by LoadData's
			' mapping) and alert style index 2.
			AlertTemplateSelector.AlertTemplateID = 1
			Me.cbxInterval.SelectedIndex = 3
			Me.cbxAlertStyle.SelectedIndex = 2
			mLoading = False
		End If

		' The ignored-alerts list gets a one-item context menu that routes "Unignore Alert" to
		' sendCommand.
		Dim ignoreAlert As New ContextMenu
		Dim AlertMenuItem As New MenuItem
		AlertMenuItem.Text = "Unignore Alert"
		AddHandler AlertMenuItem.Click, AddressOf sendCommand
		ignoreAlert.MenuItems.Add(AlertMenuItem)
		Me.lstIgnoredAlerts.ContextMenu = ignoreAlert

	End Sub

	''' <summary>
	''' Reads one agents row plus a TotalFails count from databasealerts. If btnSave is enabled and
	''' SaveMessage returns True, it returns before reading, with m_AgentID already set to the new
	''' ID and mLoading still True.
	''' </summary>
	Friend Sub LoadData(ByVal agentID As Integer)
		mLoading = True
		m_AgentID = agentID
		
        If btnSave.Enabled AndAlso SaveMessage() Then
            ' Display the Save DialogBox

            Exit Sub
        End If

		objDB.SQLString = "select agents.*,(SELECT COUNT(*) FROM databasealerts WHERE AgentID=Agents.AgentID) as TotalFails From agents where agents.AgentID=" & agentID & ""
		Dim dsAgent As DataSet = objDB.ExecuteDataTable(objDB.SQLString)
		
		If dsAgent IsNot Nothing Then
			If dsAgent.Tables(0).Rows.Count > 0 Then
				For Each drw As DataRow In dsAgent.Tables(0).Rows
					' Set Status
					AlertTemplateSelector.AlertTemplateID = CInt(drw.Item("AlertAction"))
					txtWhere.Text = drw.Item("Where").ToString
					' Column suggestions for txtWhat are loaded only when the stored table name
					' appears in the Show Tables list.
					If Me.txtWhere.Items.Contains(txtWhere.Text) Then
						txtWhat.Items.Clear()
						txtWhat.Items.AddRange(objDB.GetValues("Describe " & txtWhere.Text).ToArray)
					End If
					' The sign of Comparor carries chkNot: stored -3 selects index 2 with chkNot
					' checked, 3 selects index 2 unchecked, and 0 gives index -1, which means no
					' selection.
					cbxComparor.SelectedIndex = Math.Abs(CInt(drw.Item("Comparor"))) - 1
					If CInt(drw.Item("Comparor")) < 0 Then
						Me.chkNot.Checked = True
					Else
						Me.chkNot.Checked = False
					End If
					txtWhat.Text = drw.Item("What").ToString
					' "!!!" separates the success and failure parts, and "~~~" separates subject
					' from body within a part. For example, "Up~~~ok!!!Down~~~bad" gives the
					' success subject "Up", the body "ok", the failure subject "Down" and the body
					' "bad". Without "!!!", one message fills both success and failure; without
					' "~~~", the subjects are empty.
					If Not drw.IsNull("AlertMessage") Then
						If drw.Item("AlertMessage").ToString.Contains("!!!") Then
							Dim IPS As String()
							Dim successParts() As String
							Dim failureParts() As String
							IPS = Split(drw.Item("AlertMessage").ToString, "!!!")
							If IPS(0).Contains("~~~") Then
								successParts = Split(IPS(0), "~~~")
								Me.txtSubjectSuccess.Text = successParts(0)
								Me.txtAlertMessage.Text = successParts(1)
							Else
								Me.txtAlertMessage.Text = IPS(0)
								Me.txtSubjectSuccess.Text = ""
							End If
							If IPS(1).Contains("~~~") Then
								failureParts = Split(IPS(1), "~~~")
								Me.txtSubjectFailure.Text = failureParts(0)
								Me.txtAlertMessageFailure.Text = failureParts(1)
							Else
								Me.txtAlertMessageFailure.Text = IPS(1)
								Me.txtSubjectFailure.Text = ""
							End If
						ElseIf drw.Item("AlertMessage").ToString.Contains("~~~") Then
							Dim templateParts() As String
							templateParts = Split(drw.Item("AlertMessage").ToString, "~~~")
							Me.txtSubjectSuccess.Text = templateParts(0)
							Me.txtAlertMessage.Text = templateParts(1)
							Me.txtAlertMessageFailure.Text = Me.txtAlertMessage.Text
							Me.txtSubjectFailure.Text = Me.txtSubjectSuccess.Text
						Else
							Me.txtAlertMessage.Text = drw.Item("AlertMessage").ToString
							Me.txtSubjectSuccess.Text = ""
							Me.txtAlertMessageFailure.Text = Me.txtAlertMessage.Text
							Me.txtSubjectFailure.Text = ""
						End If
					End If
					' Stored styles 30, 60, 90, 365 and 1825 map to indices 8 through 12; any
					' other value is used directly as the index, so 2 selects index 2.
					Select Case CInt(drw.Item("AlertStyle"))
						Case 30
							Me.cbxAlertStyle.SelectedIndex = 8
						Case 60
							Me.cbxAlertStyle.SelectedIndex = 9
						Case 90
							Me.cbxAlertStyle.SelectedIndex = 10
						Case 365
							Me.cbxAlertStyle.SelectedIndex = 11
						Case 1825
							Me.cbxAlertStyle.SelectedIndex = 12
						Case Else
							Me.cbxAlertStyle.SelectedIndex = CInt(drw.Item("AlertStyle"))
					End Select
					txtDataIN.Text = drw.Item("DataIn").ToString
					txtDataOUT.Text = drw.Item("DataOut").ToString
					' Days listed in the NOT IN clause are unchecked: " DAYOFWEEK(NOW()) NOT IN
					' (1,7)" leaves chkDay2 to chkDay6 checked. The leading space is part of the
					' pattern, and when there is no match every day is checked.
					Dim mtch As Match = Regex.Match(txtDataOUT.Text, " DAYOFWEEK\(NOW\(\)\) NOT IN \(([1234567,]*)\)", RegexOptions.IgnoreCase)
					If mtch.Success Then
						Me.chkDay1.Checked = False
						Me.chkDay2.Checked = False
						Me.chkDay3.Checked = False
						Me.chkDay4.Checked = False
						Me.chkDay5.Checked = False
						Me.chkDay6.Checked = False
						Me.chkDay7.Checked = False
						If mtch.Groups(1).ToString.IndexOf("1") = -1 Then Me.chkDay1.Checked = True
						If mtch.Groups(1).ToString.IndexOf("2") = -1 Then Me.chkDay2.Checked = True
						If mtch.Groups(1).ToString.IndexOf("3") = -1 Then Me.chkDay3.Checked = True
						If mtch.Groups(1).ToString.IndexOf("4") = -1 Then Me.chkDay4.Checked = True
						If mtch.Groups(1).ToString.IndexOf("5") = -1 Then Me.chkDay5.Checked = True
						If mtch.Groups(1).ToString.IndexOf("6") = -1 Then Me.chkDay6.Checked = True
						If mtch.Groups(1).ToString.IndexOf("7") = -1 Then Me.chkDay7.Checked = True
					Else
						Me.chkDay1.Checked = True
						Me.chkDay2.Checked = True
						Me.chkDay3.Checked = True
						Me.chkDay4.Checked = True
						Me.chkDay5.Checked = True
						Me.chkDay6.Checked = True
						Me.chkDay7.Checked = True
					End If
					' LastScan fills both the next-run picker and the last-run text; if CDate
					' throws, the picker shows Now and txtLastRunTime keeps its previous text.
					Try
						dtpNextRunTime.Value = CDate(drw.Item("LastScan"))
						Me.txtLastRunTime.Text = CDate(drw.Item("LastScan")).ToString
					Catch
						dtpNextRunTime.Value = Now
					End Try

					Me.txtResultCount.Text = drw.Item("TotalFails").ToString
					' The thresholds are 8 and 4 intervals in seconds, so an interval of 86400
					' gives 691200 and 345600; an overflowing product is capped at
					' Integer.MaxValue.
					Dim ConsideredDisabled As Integer
					Try
						ConsideredDisabled = CInt(drw.Item("interval")) * 8
					Catch ex As OverflowException
						ConsideredDisabled = Integer.MaxValue
					End Try
					Dim ConsideredBroken As Integer
					Try
						ConsideredBroken = CInt(drw.Item("interval")) * 4
					Catch ex As OverflowException
						ConsideredBroken = Integer.MaxValue
					End Try
					' DateDiff here is Now minus LastScan. With an interval of 3600 and LastScan 5
					' hours ahead, the difference is -18000, below -14400, so the "disabled" text
					' is shown. The "in the past" text needs an interval above 14400.
					If (DateDiff(DateInterval.Second, dtpNextRunTime.Value, Now) > ConsideredDisabled) AndAlso CInt(drw.Item("interval")) > 14400 Then
						Me.txtErrorMessageStatus.Text = "Monitor is in the past, Reset this monitor to bring it back in service"
					ElseIf (DateDiff(DateInterval.Second, dtpNextRunTime.Value, Now) < -ConsideredBroken) Then
						Me.txtErrorMessageStatus.Text = "Monitor has been disabled, Reset this monitor to bring it back in service"
					Else
						Me.txtErrorMessageStatus.Text = ""
					End If
					' Standard intervals select indices 0 to 8. Other integers below 60 are raised
					' to 60, and non-integers become 86400 at index 5. In both of those cases the
					' corrected value is written back to the agents row, so a stored 30 is shown
					' and saved as 60.
					Select Case drw.Item("interval").ToString
						Case "300"
							Me.cbxInterval.SelectedIndex = 0
						Case "3600"
							Me.cbxInterval.SelectedIndex = 1
						Case "14400"
							Me.cbxInterval.SelectedIndex = 2
						Case "21600"
							Me.cbxInterval.SelectedIndex = 3
						Case "43200"
							Me.cbxInterval.SelectedIndex = 4
						Case "86400"
							Me.cbxInterval.SelectedIndex = 5
						Case "604800"
							Me.cbxInterval.SelectedIndex = 6
						Case "1209600"
							Me.cbxInterval.SelectedIndex = 7
						Case "2419200"
							Me.cbxInterval.SelectedIndex = 8
						Case Else
							Dim dirty As Boolean = False
							Dim val As Integer
							If Integer.TryParse(drw.Item("Interval").ToString, val) Then
								If val < 60 Then
									val = 60
									dirty = True
								End If
								Me.cbxInterval.Text = val.ToString
							Else
								Me.cbxInterval.SelectedIndex = 5
								val = 86400
								dirty = True
							End If
							If dirty Then
								objDB.Execute((String.Format("UPDATE agents SET `interval`={0} WHERE AgentID={1}", val.ToString, CStr(m_AgentID))))
							End If
					End Select
					Me.txtName.Text = drw.Item("Name").ToString
					' Unless QAMode is true, the title shows Name (AgentID) and adds "Global Only"
					' when bit 1 of Flags is set.
					If Not CBool(objConfig.Prop("QAMode", "False")) Then
						Me.Text = drw.Item("Name").ToString & " (" & drw.Item("AgentID").ToString & ") " & IIf((CInt(drw.Item("Flags")) And 1) = 1, "Global Only", "").ToString
					End If
					If txtName.Text.EndsWith("*") Then
						CheckBox1.Checked = True
					End If
					' The IDField value "Reverse.Query" marks a reverse query and locks txtIDField
					' to that text.
					If drw.Item("IDField").ToString = "Reverse.Query" Then
						chkReverseQuery.Checked = True
						txtIDField.Text = "Reverse.Query"
						txtIDField.Enabled = False
					Else
						chkReverseQuery.Checked = False
						txtIDField.Enabled = True
						txtIDField.Text = drw.Item("IDField").ToString
					End If

					' Each combo is matched on the absolute value of its stored ID; failures for
					' Changed and ReportCategory are ignored, and only the ticket category failure
					' is logged.
					Try
						cbxAutoFixAction.SelectedIndex = FindInCombo(cbxAutoFixAction, Math.Abs(CInt(drw.Item("Changed"))), 0)
					Catch
					End Try
					Try
						cbxReportCategory.SelectedIndex = FindInCombo(cbxReportCategory, Math.Abs(CInt(drw.Item("ReportCategory"))), 0)
					Catch
					End Try
					Try
						ComboBoxTicketCategory.SelectedIndex = FindInCombo(ComboBoxTicketCategory, Math.Abs(CInt(drw.Item("TicketCategory"))), 0)
					Catch ex As Exception
						LogEvent("Error setting category selection:" & ex.Message)
					End Try
					' chkOnline is only ever set here, never cleared, and only when DataOut
					' contains the exact 15-minute LastContact clause.
					If txtDataOUT.Text.Contains("Computers.LastContact > DATE_ADD(NOW(),INTERVAL -15 MINUTE)") Then
						chkOnline.Checked = True
					End If
					m_ComputerID = CInt(drw.Item("ComputerID"))
					m_ClientID = CInt(drw.Item("ClientID"))
					m_LocationID = CInt(drw.Item("LocID"))
					' The group ID string is read by column position 5 rather than by name, with
					' trailing commas removed.
					m_GroupID = drw.Item(5).ToString.TrimEnd(","c)
					mLoading = False
				Next
			End If
		End If
		Try
			dsAgent.Dispose()
		Catch
		End Try
		dsAgent = Nothing
		' Form_TextChanged runs first, and btnSave is disabled afterwards, so loading ends with
		' saving off.
		Form_TextChanged(Nothing, Nothing)
		Me.btnSave.Enabled = False
	End Sub

	''' <summary>
	''' Builds m_Groups from the ID after each item's null character, so two items with IDs 12 and 7
	''' give "12,7" and an empty list gives "0". It then rebuilds cmxGroups with every cached group
	''' not already listed, and any error is swallowed.
	''' </summary>
	Sub RefreshGroupList()
        Try
            Dim itm As String
            m_Groups = Nothing
            For Each itm In lstGroups.Items
                m_Groups = m_Groups & itm.Substring(itm.IndexOf(vbNullChar) + 1) & ","
            Next
            If m_Groups Is Nothing Then m_Groups = "0"
            m_Groups = m_Groups.TrimEnd(","c)
            If m_Groups.Length = 0 Then m_Groups = "0"
            cmxGroups.MenuItems.Clear()
            For Each itm In objCache.GroupList
                If lstGroups.Items.Contains(itm) = False Then
                    cmxGroups.MenuItems.Add(itm, AddressOf GroupClick)
                End If
            Next
        Catch
        End Try
    End Sub

	''' <summary>
	''' Moves the clicked group from the menu into lstGroups and then notifies Form_TextChanged.
	''' </summary>
	Private Sub GroupClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Try
			Dim mItem As System.Windows.Forms.MenuItem = sender
			Dim itm As String = mItem.Text.Substring(mItem.Text.IndexOf(vbNullChar) + 1)
			lstGroups.Items.Add(mItem.Text)
			cmxGroups.MenuItems.Remove(mItem)
			itm = Nothing
			mItem = Nothing
			Form_TextChanged(Nothing, Nothing)
		Catch
		End Try
	End Sub
	''' <summary>
	''' Moves the selected group from lstGroups back into the menu.
	''' </summary>
	Private Sub lstGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGroups.DoubleClick
		If lstGroups.Items.Count > 0 And lstGroups.SelectedIndex > -1 Then
			cmxGroups.MenuItems.Add(CStr(lstGroups.Items(lstGroups.SelectedIndex)), AddressOf GroupClick)
			lstGroups.Items.RemoveAt(lstGroups.SelectedIndex)
			Form_TextChanged(Nothing, Nothing)
		End If
	End Sub
	''' <summary>
	''' Builds the same ID string as RefreshGroupList, returning "0" for an empty list, without
	''' touching m_Groups or the menu.
	''' </summary>
	Function GetGroups() As String
		Dim theGroups As String = ""
		Dim itm As String
		Try
			For Each itm In lstGroups.Items
				theGroups = theGroups & itm.Substring(itm.IndexOf(vbNullChar) + 1) & ","
			Next
			theGroups = theGroups.TrimEnd(","c)
			If theGroups.Length = 0 Then theGroups = "0"
		Catch ex As Exception
		End Try
		Return theGroups
	End Function
#End Region

End Class
