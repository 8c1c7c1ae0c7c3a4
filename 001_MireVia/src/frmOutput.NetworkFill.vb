' Fills the network, backup, hardware-resource, antivirus and maintenance parts of a computer
' detail form from the shared computersHash values and from objDB queries keyed by
' m_intComputerID. Most routines split a delimited string with SplitString and add the non-empty
' pieces to a list control. Each routine swallows its own exceptions, so a malformed field leaves
' that control partly filled while the rest of the form still loads. fillNIC stores each adapter's
' IP and gateway strings in m_nicIPs and m_nicGateways under a running counter that it also puts
' in the list item's Tag. fillNicIps reads those tables back when the adapter selection changes,
' so fillNIC must run first.
Imports System.Management
Imports System.Web.HttpUtility

Partial Public Class frmOutput
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Maps the adapter counter set in fillNIC (1 for the first adapter) to that adapter's
	''' semicolon-separated list of comma pairs, shown as two columns by fillNicIps.
	''' </summary>
	Friend m_nicIPs As Hashtable
	Friend m_nicGateways As Hashtable

	Friend WithEvents treeBrowseList As System.Windows.Forms.TreeView
	Friend WithEvents boxLocalShares As System.Windows.Forms.GroupBox
	Friend WithEvents lstShares As System.Windows.Forms.ListBox
	Friend WithEvents gbxBackup As System.Windows.Forms.GroupBox
	Friend WithEvents gbxExtensions As System.Windows.Forms.GroupBox
	Friend WithEvents txtBackupSize As System.Windows.Forms.TextBox
	Friend WithEvents txtBackupPass As System.Windows.Forms.TextBox
	Friend WithEvents cbxInterval As System.Windows.Forms.ComboBox
	Friend WithEvents chkbackup As System.Windows.Forms.CheckBox
	Friend WithEvents btnBackup As System.Windows.Forms.Button
	Friend WithEvents lblBackupStatus As System.Windows.Forms.Label
	Friend WithEvents btnBackupNow As System.Windows.Forms.Button
	Friend WithEvents txtBackupPath As System.Windows.Forms.TextBox
	Friend WithEvents txtBackupDir As System.Windows.Forms.TextBox


	''' <summary>
	''' Loads the computer's own backup schedule (ScriptID 1, ClientID and LocationID 0). Parameters
	''' is read by position as pipe-separated key=value parts: 1 folder, 2 password, 3 size, 4
	''' extensions, 5 URL-encoded path. With no row, it checks for a location-wide schedule instead.
	''' Any error stops at the outer Catch and leaves the controls as already set.
	''' </summary>
	Private Sub FillBackup()
		Dim backupDataTable As DataSet
		Dim BR As DataRow
		Dim Parms() As String

		Try
			backupDataTable = objDB.ExecuteDataTable("select Parameters,NextRun,`Interval` From ScheduledScripts where ScriptID=1 and ClientID=0 and LocationID=0 and ComputerID=" & m_intComputerID & " LIMIT 1")
			If backupDataTable IsNot Nothing AndAlso (backupDataTable.Tables(0).Rows.Count > 0) Then
				For Each BR In backupDataTable.Tables(0).Rows
					Parms = Split(BR.Item(0).ToString(), "|")
					' The extension checkboxes sit one level down, inside containers within
					' gbxExtensions. DirectCast throws on any non-CheckBox child, which ends the
					' whole load at the outer Catch.
					For Each control1 As Control In Me.gbxExtensions.Controls
						For Each control2 As Control In control1.Controls
							' For example, with an extension value of "doc,xlsx", the "doc" box is
							' ticked, but "xls" is not, because a letter follows it.
							Dim chkbox As CheckBox = DirectCast(control2, CheckBox)
							' A box is ticked only when its text appears in the extension value
							' with no letter or digit directly before or after it.
							If System.Text.RegularExpressions.Regex.IsMatch(Parms(4).Split("="c)(1), "(?<![A-Za-z0-9])" & System.Text.RegularExpressions.Regex.Escape(chkbox.Text) & "(?![A-Za-z0-9])") Then
								chkbox.Checked = True
							Else
								chkbox.Checked = False
							End If
						Next

					Next
					' Only the text between the first and second '=' is used, and a part with no
					' '=' throws.
					Me.txtBackupDir.Text = Parms(1).Split("="c)(1)
					Me.txtBackupPass.Text = Parms(2).Split("="c)(1)
					Me.txtBackupSize.Text = Parms(3).Split("="c)(1)
					' The path has its own Try, so a Parameters string without a sixth part still
					' loads everything else.
					Try
						Me.txtBackupPath.Text = UrlDecode(Parms(5).Split("="c)(1))
					Catch
					End Try
					' A null NextRun makes CDate throw, which skips the interval and status below.
					Me.dtpNextRun.Value = CDate(BR(1))
					' The raw seconds value is written as text first, so a value with no matching
					' Case still shows in the box.
					Me.cbxInterval.Text = BR(2).ToString()

					' The recognised second counts select list entries 0 to 4. Any other value
					' keeps the text just written and leaves SelectedIndex unchanged.
					Select Case cbxInterval.Text
						Case "86400" 'Daily
							cbxInterval.SelectedIndex = 0
						Case "604800" 'Weekly
							cbxInterval.SelectedIndex = 1
						Case "691200"
							cbxInterval.SelectedIndex = 2
						Case "1209600" 'Bi-Weekly
							cbxInterval.SelectedIndex = 3
						Case "2419200" 'Monthly
							cbxInterval.SelectedIndex = 4
					End Select
				Next
				' Shows the newest history row for this computer's backup script. In MySQL's
				' default string escaping, '\n' is a newline, so each dash-separated part of the
				' message shows on its own line.
				Me.lblBackupStatus.Text = objDB.GetValue("Select convert(CONCAT('Backup last run on  ',HistoryDate,'  ',REPLACE(Message,'-','\n')) using latin1) From h_scripts where computerid=" & m_intComputerID & " and ScriptID=1 order by historydate DESC Limit 1", " ")
				Me.btnBackup.Text = "Change Backup"
				Me.chkbackup.Checked = True
				Me.chkbackup.Enabled = True
				Me.btnBackupNow.Enabled = True
				Me.chkbackup.Text = "Backup Enabled"
			Else
				' A location-wide schedule only counts when LocationID parses as an integer and
				' the count is above zero. Anything else, including -9999, gives the "Enable
				' Backup" state.
				Dim locationID As Integer
				If Integer.TryParse(computersHash("LocationID").ToString(), locationID) AndAlso CInt(objDB.GetValue("Select count(*) From ScheduledScripts where ScriptID=1 and ClientID=0 and LocationID= " & locationID, "-9999")) > 0 Then
					Me.chkbackup.Text = "Computer is Covered by the location backup"
					Me.btnBackup.Text = "Individualize Backup"
					Me.chkbackup.Enabled = True
					Me.btnBackupNow.Enabled = True
				Else
					btnBackup.Text = "Enable Backup"
					Me.chkbackup.Text = "Backup Enabled"
					Me.chkbackup.Enabled = False
					Me.btnBackupNow.Enabled = False
				End If

				' Both no-row branches tick the checkbox and disable the settings group, because
				' the settings here are not the computer's own.
				Me.chkbackup.Checked = True
				Me.gbxBackup.Enabled = False
			End If

			' If the query returned Nothing, Dispose throws here and the error is ignored, so the
			' status changes above are kept.
			Try
				backupDataTable.Dispose()
			Catch

			End Try

			backupDataTable = Nothing
		Catch

		End Try
	End Sub

	' Load IRQ data into list control
	Private Sub fillIRQs()
		Try
			lstIRQ.Items.Clear()
			lstIRQ.BeginUpdate()

			Dim arr As String()
			Dim irq As String

			' The IRQ value is colon-separated. Empty pieces, such as one after a trailing colon,
			' are not added.
			arr = SplitString(computersHash("IRQ").ToString(), ":")
			If Not arr Is Nothing Then
				For Each irq In arr
					If irq <> "" Then lstIRQ.Items.Add(irq)
				Next
			End If

			lstIRQ.EndUpdate()
		Catch e As Exception
		End Try
	End Sub

	' Load DMA Channels into the list control
	Private Sub fillDMAs()
		Try
			Dim arr As String()
			Dim dma As String

			lstDMA.Items.Clear()
			lstDMA.BeginUpdate()

			' Same colon-separated format as the IRQ list.
			arr = SplitString(computersHash("DMA").ToString(), ":")
			If Not arr Is Nothing Then
				For Each dma In arr
					If dma <> "" Then lstDMA.Items.Add(dma)
				Next
			End If

			lstDMA.EndUpdate()
		Catch e As Exception
		End Try
	End Sub

	' Load Base Port Addresses
	Private Sub fillAddresses()
		Try
			Dim arr As String()
			Dim address As String

			lstAddresses.BeginUpdate()
			lstAddresses.Items.Clear()

			' Same colon-separated format, and again empty entries are skipped.
			arr = SplitString(computersHash("Address").ToString(), ":")
			If Not arr Is Nothing Then
				For Each address In arr
					If address <> "" Then
						lstAddresses.Items.Add(address)
					End If
				Next
			End If

			lstAddresses.EndUpdate()
		Catch e As Exception
		End Try
	End Sub

	' Load DNS Servers
	Private Sub fillDNS()
		Try
			lstDNS.Items.Clear()

			Dim arr As String() = SplitString(computersHash("DNSInfo").ToString() & ":", ":")
			If Not arr Is Nothing Then
				txtHostDomain.Text = arr(0) & "." & arr(1)

				If arr.Length > 2 Then
					Dim arr2() As String

					arr2 = SplitString(arr(2), ";")
					If Not arr2 Is Nothing Then
						For Each dnsServer As String In arr2
							If dnsServer <> "" Then
								lstDNS.Items.Add(dnsServer)
							End If
						Next
					End If
				End If
			End If

		Catch e As Exception
		End Try
	End Sub

	' Load Nic Adapters
	Private Sub fillNIC()
		Dim nicCount As Integer
		Dim arr As String()
		Dim nic As String
		Dim tmp() As String
		Dim networks() As String

		Try
			' Clearing both tables resets the counters, so keys start at 1 again and match the new
			' item Tags.
			lstNic.BeginUpdate()
			lstNic.Items.Clear()
			m_nicIPs.Clear()
			m_nicGateways.Clear()
			lstNicGateways.Visible = False
			lstNicIps.Visible = False

			' Adapters are '|'-separated. Each is colon-separated: 0 type, 1 and 3 shown columns,
			' 2 a comma list, 4 the IP list, and an optional 5 gateways. A record with fewer than
			' five fields throws at tmp(4), which stops the loop with earlier adapters already
			' listed.
			arr = SplitString(computersHash("Nic").ToString() & "|", "|")

			nicCount = 0

			' add nic name and ip to the tables
			If Not arr Is Nothing Then
				For Each nic In arr
					If nic <> "" Then
						nicCount += 1

						tmp = SplitString(nic, ":")

						If tmp.Length > 0 Then
							' The second non-empty record gets key 2 in both tables and Tag 2,
							' which is how fillNicIps finds its data again.
							m_nicIPs.Add(nicCount, tmp(4))
							If tmp.Length = 6 Then
								m_nicGateways.Add(nicCount, tmp(5))
							Else
								m_nicGateways.Add(nicCount, "0.0.0.0")
							End If

							networks = SplitString(tmp(2), ",")

							With lstNic.Items.Add(tmp(0))
								' Known adapter type names pick icons 0 to 5, and any other name
								' uses icon 6.
								Select Case tmp(0)
									Case "Ethernet adapter"
										.ImageIndex = 0
									Case "Token Ring adapter"
										.ImageIndex = 1
									Case "FDDI adapter"
										.ImageIndex = 2
									Case "PPP adapter"
										.ImageIndex = 3
									Case "Loopback adapter"
										.ImageIndex = 4
									Case "Slip adapter"
										.ImageIndex = 5
									Case Else
										.ImageIndex = 6
								End Select

								.Tag = nicCount
								.SubItems.Add(tmp(1))
								.SubItems.Add(tmp(3))
								' The first item of field 2 is a WMI (DMTF) datetime. If it is
								' empty or will not convert, the column is left blank.
								If networks(0) = "" Then
									.SubItems.Add("")
								Else
									Try
										.SubItems.Add(ManagementDateTimeConverter.ToDateTime(networks(0)).ToString)
									Catch ex As Exception
										.SubItems.Add("")
									End Try
								End If
								' Field 2 must hold at least four comma items, or this throws and
								' ends the adapter loop.
								.SubItems.Add(networks(1))
								.SubItems.Add(networks(2))
								.SubItems.Add(networks(3))
							End With
						End If
					End If
				Next

				Call setColumnWidth(lstNic, CInt((350)))

				If lstNic.Items.Count > 0 Then
					' Selecting the first adapter raises SelectedIndexChanged, which runs
					' fillNicIps and fills the IP and gateway lists for it.
					lstNic.Items(0).Selected = True
				End If

				lstNic.EndUpdate()
			End If
		Catch e As Exception
		End Try
	End Sub

	' Fill the Nic IPs list control
	Private Sub fillNicIps(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNic.SelectedIndexChanged
		Dim lvw As ListView
		Dim lvi As ListViewItem
		Dim arr As String()
		Dim cur As String
		Dim tmp() As String
		Dim arrGateway As String()
		Dim mgr As String


		Try
			lstNicGateways.BeginUpdate()
			lstNicIps.BeginUpdate()
			lstNicIps.Items.Clear()
			lstNicGateways.Items.Clear()

			' The sender is lstNic, the only control this handler is attached to.
			lvw = DirectCast(sender, ListView)
			If lvw.SelectedItems.Count > 0 Then
				lvi = lvw.SelectedItems(0)

				If m_nicIPs.ContainsKey(CInt(lvi.Tag)) Then
					arr = SplitString(m_nicIPs(CInt(lvi.Tag)).ToString, ";")

					For Each cur In arr
						If cur <> "" Then
							tmp = SplitString(cur, ",")

							With lstNicIps.Items.Add(tmp(0))
								.SubItems.Add(tmp(1))
							End With
						End If
					Next
				End If

				If m_nicGateways.ContainsKey(CInt(lvi.Tag)) Then

					arrGateway = SplitString(m_nicGateways(CInt(lvi.Tag)).ToString, ",")

					' Get Gateway info
					If Not arrGateway Is Nothing Then
						For Each mgr In arrGateway
							If mgr <> "" Then
								lstNicGateways.Items.Add(mgr)
							End If
						Next
					End If
				End If
			End If

			lstNicIps.EndUpdate()
			lstNicGateways.EndUpdate()
		Catch ex As Exception
		End Try
	End Sub

	' Will Load Local Shares
	Private Sub fillNicShares()
		Dim arr As String(), share As String

		Try
			lstShares.Items.Clear()
			' The Tag records which computer the share list was filled for.
			lstShares.Tag = m_intComputerID

			' A value with no colon is taken as no shares, since InStr returns 0, which is False.
			If InStr(computersHash("Shares").ToString(), ":") Then
				arr = SplitString(computersHash("Shares").ToString(), ":")

				If Not arr Is Nothing Then
					For Each share In arr
						If share <> "" Then
							lstShares.Items.Add(share)
						End If
					Next
				End If
			End If
		Catch e As Exception
		End Try

	End Sub

	' Will Load Browser List
	Private Sub fillNicBrowseList()

		' Expects the tree to already hold a root node. Only its children are rebuilt.
		Dim rootNode As System.Windows.Forms.TreeNode = treeBrowseList.Nodes(0)
		rootNode.Nodes.Clear()

		Dim hashBrowseList As New Hashtable()
		Dim browseList() As String
		Dim i As Integer
		Dim de As DictionaryEntry ' This is the entry from the hash-table
		Dim networks() As String ' This will be the server list for the subnet
		Dim network As String ' This is the single server from the list of servers

		Try

			If computersHash.ContainsKey("BrowseList") AndAlso computersHash("BrowseList") IsNot Nothing Then
				browseList = SplitString(computersHash("BrowseList").ToString(), ";")
				If Not browseList Is Nothing Then
					' A first entry of one character or fewer, after trimming, counts as no browse
					' data, so the wider layout below is used.
					If browseList(0).Trim.Length > 1 Then ' Then, we have browse list data.
						For i = 0 To browseList.Length - 1 Step 2 ' Step by two since we are reading double entries.
							' If we haven't added the entry (the first part one of the double entry)...
							If (browseList(i) <> "") AndAlso (Not hashBrowseList.Contains(browseList(i))) Then
								' When a subnet repeats, the first server list is kept and later
								' ones are ignored.
								hashBrowseList.Add(browseList(i), browseList(i + 1)) ' Then, we add the key (first part) and the value (second part).
							End If
						Next
						' Loop through the entire list of entries of the hash-table and create a tree of that data.
						Try
							For Each de In hashBrowseList
								If (de.Key.ToString() <> "") Then ' If this is a valid entry, try adding it.
									Dim tmpNode As System.Windows.Forms.TreeNode
									tmpNode = rootNode.Nodes.Add(de.Key.ToString()) ' Add the subnet.
									tmpNode.ImageIndex = 13
									tmpNode.SelectedImageIndex = 13
									If (de.Value.ToString() <> "") Then ' If the list of servers is valid, try adding it.
										networks = SplitString(de.Value.ToString(), ",")
										For Each network In networks
											If (network <> "") Then ' Iterate through each server and add it to the tree.
												Dim serverNode As System.Windows.Forms.TreeNode
												serverNode = tmpNode.Nodes.Add(network.Substring(1))
												' Codes other than 1 or 2 keep the default icon. A
												' non-digit code makes CInt throw, which ends the
												' tree building at the inner Catch, but sorting and
												' sizing still run.
												Select Case CInt(network.Substring(0, 1))
													Case 1
														serverNode.ImageIndex = 14
														serverNode.SelectedImageIndex = 14
													Case 2
														serverNode.ImageIndex = 15
														serverNode.SelectedImageIndex = 15
												End Select
											End If
										Next
									End If
								End If
							Next
						Catch
						End Try

						treeBrowseList.Sorted = True
						rootNode.Expand()

						' With browse data, fixed widths leave room for the tree. Without it, the
						' shares box stretches to the form width minus 635.
						boxLocalShares.Width = 206
						boxNicIPs.Width = 249
						boxPorts.Width = 195
						Exit Sub
					End If
				End If
			End If

			boxLocalShares.Width = Me.Width - 635
			boxNicIPs.Width = 300
			boxPorts.Width = 300
		Catch e As Exception
		End Try
	End Sub

	' Will Load Open Ports
	Private Sub fillPorts()
		Try
			lstPorts.BeginUpdate()
			lstPorts.Items.Clear()

			Dim sPorts As String
			Dim arrPorts As String()
			Dim strPort As String
			Dim listOfCharsToTrim As Char()

			If InStr(computersHash("Ports").ToString(), ":") Then
				' For example, "80:443:" becomes "80,443", so no trailing empty entry is added.
				' Empty pieces in the middle are still listed.
				sPorts = computersHash("Ports").ToString().Replace(":", ",") ' Replace the ":" delimiter with the "," delimiter.
				listOfCharsToTrim = New Char() {Char.Parse(",")} ' The characters to remove from the end of the string.
				sPorts = sPorts.TrimEnd(listOfCharsToTrim) ' Trim the trailing delimiters.
				arrPorts = SplitString(sPorts, ",")

				If Not arrPorts Is Nothing Then
					For Each strPort In arrPorts
						lstPorts.Items.Add(strPort)
					Next
				End If
			End If
		Catch e As Exception
		End Try
		' EndUpdate sits outside the Try, so it runs even after a parse error.
		lstPorts.EndUpdate()
	End Sub

	' IP Addresses
	Private Sub fillIPs()
		Try
			txtLocalAddress.Text = computersHash("LocalAddress").ToString()
			txtRouterAddress.Text = computersHash("RouterAddress").ToString()
			txtMAC.Text = computersHash("MAC").ToString()
		Catch e As Exception
		End Try
	End Sub

	' Will fill Tickets List
	Private Sub fillTickets()
		' Lists this computer's tickets whose Status is below 6.
		objTickets.LoadTickets("Tickets.ComputerID = " & m_intComputerID & " And Tickets.Status < 6", "frmTickets Tickets")
	End Sub

	' Will Set Anti-Virus Information (e.g. Name, Virus Definitions Date, and Active On-Access and computer IS Protected)
	Private Sub fillVirusScanner()

		Try
			txtVirusScanner.Text = computersHash("ScannerName").ToString()
			' Both "-9999" and "None" count as no scanner installed.
			If txtVirusScanner.Text = "-9999" Or txtVirusScanner.Text = "None" Then
				txtVirusScanner.Text = "None Installed"
				Me.IND_VirusScanner.isInstalled = False
			Else
				Me.IND_VirusScanner.isInstalled = True
			End If
			txtVirusScannerDate.Text = computersHash("VirusDefs").ToString()

			' if the defintion date is 8 characters then insert '/'
			If txtVirusScannerDate.Text.Length = 8 Then
				' The second Insert uses index 7 because the first slash has moved the later
				' characters one place right. For example, "12345678" becomes "1234/56/78".
				txtVirusScannerDate.Text = txtVirusScannerDate.Text.Insert(4, "/").Insert(7, "/")
			ElseIf txtVirusScannerDate.Text = "0" Then ' if the variable was "0" then
				txtVirusScannerDate.Text = "N/A"
			End If

			' If CBool cannot parse the value, it throws, and isON keeps its previous state.
			Me.IND_VirusScanner.isON = CBool(computersHash("VirusAP").ToString())

		Catch ex As Exception

		End Try
	End Sub

	Private Sub fillMessages()

	End Sub

	''' <summary>
	''' Return information for displaying maintenance mode labels
	''' </summary>
	Private Sub FillMaintenanceMode()
		Dim maintHashTable As Hashtable
		Dim startDate As DateTime
		Dim hoursUntil As Double
		Dim minutesUntil As Double
		Dim timeDisplay As String
		Dim minutesIn As Double

		Try
			txtMaintStatus.Text = String.Empty
			txtMaintMode.Text = String.Empty
			txtMaintStartTime.Text = String.Empty
			txtMaintDuration.Text = String.Empty
			' Expects at most one maintenance row for the computer. An empty table shows the
			' "None" state below.
			maintHashTable = objDB.GetValuesTable("SELECT `TimeStart`,`Durration`,`Mode` FROM maintenancemode WHERE ComputerID = " & m_intComputerID, True)
			' Show the information
			If maintHashTable.Keys.Count > 0 Then
				' Determine what mode
				If IsNumeric(maintHashTable("Mode").ToString) Then
					' Mode 1 disables alerts and 2 disables scripts. Any other number means both,
					' and a non-numeric mode leaves the box blank.
					Select Case CInt(maintHashTable("Mode").ToString)
						Case 1
							txtMaintMode.Text = "Alerts Disabled"
						Case 2
							txtMaintMode.Text = "Scripts Disabled"
						Case Else
							txtMaintMode.Text = "Scripts and Alerts Disabled"
					End Select
				End If

				' Parse date
				startDate = DateTime.Parse(maintHashTable("TimeStart").ToString)
				' The start time is converted by modUtil.FromServerDate before it is compared with
				' the local clock.
				startDate = modUtil.FromServerDate(startDate)
				If startDate > DateTime.Now Then
					hoursUntil = (startDate - DateTime.Now).TotalHours
					minutesUntil = (startDate - DateTime.Now).TotalMinutes
					' Under an hour, minutes are shown, otherwise hours. For example, a start 90
					' minutes ahead shows "1.5 hours" and one 30 minutes ahead shows "30.0
					' minutes". The singular is used only for values above 0 and up to 1.
					timeDisplay = If(hoursUntil < 1, minutesUntil.ToString("n1") & " minute" & If((minutesUntil = 0) OrElse (minutesUntil > 1), "s", ""), hoursUntil.ToString("n1") & " hour" & If((hoursUntil = 0) OrElse (hoursUntil > 1), "s", ""))
					txtMaintStatus.Text = "Maintenance in " & timeDisplay
					txtMaintStartTime.Text = startDate.ToString()
					txtMaintDuration.Text = maintHashTable("Durration").ToString & " minutes"
					pbMaintStatus.Image = imgListMaintMode.Images(1)
				ElseIf (startDate <= DateTime.Now) AndAlso (DateTime.Now <= startDate.AddMinutes(CInt(maintHashTable("Durration").ToString))) Then
					' Now within maintenance window
					minutesIn = ((startDate.AddMinutes(CInt(maintHashTable("Durration").ToString))) - DateTime.Now).TotalMinutes
					' Shows the minutes left in the window. For example, a 60-minute duration that
					' started 15 minutes ago shows "In Mode for 45.0 minutes".
					txtMaintStatus.Text = "In Mode for " & minutesIn.ToString("n1") & " minute" & If((minutesIn = 0) OrElse (minutesIn > 1), "s", "")
					txtMaintStartTime.Text = startDate.ToString()
					txtMaintDuration.Text = maintHashTable("Durration").ToString & " minutes"
					pbMaintStatus.Image = imgListMaintMode.Images(0)
					' The suffix is appended to the title only once while inside the window.
					If Not Me.Text.Contains("     In Maintenance Mode ") Then
						Me.Text &= "     In Maintenance Mode "
					End If
				Else
					' The start time and duration have both passed, so the expired window is shown
					' the same as having none.
					txtMaintStatus.Text = "No Pending Maintenance"
					txtMaintMode.Text = "None"
					txtMaintStartTime.Text = "None"
					txtMaintDuration.Text = "None"
					pbMaintStatus.Image = imgListMaintMode.Images(2)
				End If
			Else
				' Nothing to display
				txtMaintStatus.Text = "No Pending Maintenance"
				txtMaintMode.Text = "None"
				txtMaintStartTime.Text = "None"
				txtMaintDuration.Text = "None"
				pbMaintStatus.Image = imgListMaintMode.Images(2)
			End If

			maintHashTable.Clear()
		Catch ex As Exception
			' Unlike the other routines, errors here are logged instead of silently ignored.
			modUtil.LogEvent("Error at 'frmOutput.vb -> FillMaintenanceMode'.  Message: " & ex.Message)
		End Try
	End Sub

End Class
