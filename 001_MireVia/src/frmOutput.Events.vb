Imports EvvaLin.Interfaces

''' <summary>
''' Handlers of the computer window's controls that nothing handled: the tool bar buttons and
''' their splitters, the probe settings (passwords to try, save, refresh of events and received
''' traps), the summary fields (contact, asset tag and date, client, location, router), the
''' inventory lists (details on a double-click, the item under the mouse for the menus, menus
''' enabled by the selection) and the TFTP send.
''' </summary>
Partial Public Class frmOutput

#Region "Tool bar"

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' The history window of this computer.
    ''' </summary>
    Private Sub btnShowHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowHistory.Click
        Try
            Dim key As String = "HISTORY\" & m_strComputerName & " History"
            If g_OpenWindows.List.ContainsKey(key) Then
                BringFormToFront(CType(g_OpenWindows.List(key), Form))
            Else
                Dim history As New Global.MireVia.Commands.History.frmHistory(m_intComputerID, Global.MireVia.Commands.History.HistoryTable.Computer, "")
                g_OpenWindows.List.Add(key, history)
                SetupWindow(history, key, CBool(objConfig.Windows("History")))
                g_Audit.AuditAction(key & "-" & history.Text, 17, m_intComputerID, objDB)
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> btnShowHistory_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private ReadOnly m_ButtonTexts As New Dictionary(Of Button, String)

    ''' <summary>
    ''' A tool bar button made narrow by its splitter shows its image only; wide enough again, its
    ''' text comes back.
    ''' </summary>
    Private Sub ToolBarButton_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles btnFasTalk.Resize, btnRefresh.Resize, btnShowHistory.Resize
        Dim button As Button = DirectCast(sender, Button)
        If Not m_ButtonTexts.ContainsKey(button) Then
            If button.Text = "" Then Exit Sub
            m_ButtonTexts(button) = button.Text
        End If
        Dim text As String = m_ButtonTexts(button)
        Dim imageWidth As Integer = If(button.Image Is Nothing, 0, button.Image.Width)
        button.Text = If(button.Width >= imageWidth + TextRenderer.MeasureText(text, button.Font).Width + 12, text, "")
    End Sub

    ''' <summary>
    ''' A double-click on a splitter gives the button left of it its full width back.
    ''' </summary>
    Private Sub SplitBar_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles splitBar_FastTalk.DoubleClick, splitBar_History.DoubleClick, splitBar_Refresh.DoubleClick
        Dim button As Button = If(sender Is splitBar_FastTalk, btnFasTalk, If(sender Is splitBar_History, btnShowHistory, btnRefresh))
        Dim text As String = If(m_ButtonTexts.ContainsKey(button), m_ButtonTexts(button), button.Text)
        Dim imageWidth As Integer = If(button.Image Is Nothing, 0, button.Image.Width)
        button.Width = imageWidth + TextRenderer.MeasureText(text, button.Font).Width + 16
    End Sub

#End Region

#Region "Probe settings"

    ''' <summary>
    ''' Adds the chosen password to the passwords the probe tries (once).
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        If cbxPasswords.SelectedItem Is Nothing Then Exit Sub
        If Not lstPasswords.Items.Contains(cbxPasswords.SelectedItem) Then
            lstPasswords.Items.Add(cbxPasswords.SelectedItem)
            btnSaveProbe.Enabled = True
        End If
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click
        If lstPasswords.SelectedIndex < 0 Then Exit Sub
        lstPasswords.Items.RemoveAt(lstPasswords.SelectedIndex)
        btnSaveProbe.Enabled = True
    End Sub

    ''' <summary>
    ''' The passwords are tried in list order: Up and Down move the selected one.
    ''' </summary>
    Private Sub btnUpDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click, btnDown.Click
        Dim index As Integer = lstPasswords.SelectedIndex
        If index < 0 Then Exit Sub
        Dim target As Integer = If(sender Is btnUp, index - 1, index + 1)
        If target < 0 OrElse target >= lstPasswords.Items.Count Then Exit Sub
        Dim item As Object = lstPasswords.Items(index)
        lstPasswords.Items.RemoveAt(index)
        lstPasswords.Items.Insert(target, item)
        lstPasswords.SelectedIndex = target
        btnSaveProbe.Enabled = True
    End Sub

    ''' <summary>
    ''' Stores the probe settings of the page in probeconfig (the reverse of FillProbeDisplay) and
    ''' has the probe reload them.
    ''' </summary>
    Private Sub btnSaveProbe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveProbe.Click
        Try
            Dim values As New Dictionary(Of String, String)
            ' The filters are shown with * for a number; they are stored as regular expressions.
            values("SyslogFilter") = FilterPattern(txtSyslogFilter.Text)
            values("TFTPFilter") = FilterPattern(txtTFTPFilter.Text)
            values("TftpPort") = txtTFTPListeningPort.Text.Trim()
            values("Comment") = txtProbeComments.Text
            values("TFTPUpload") = If(chkTFTPUpload.Checked, "1", "0")
            values("EvvalinPush") = If(chkPush.Checked, "1", "0")
            values("CollectionOn") = If(CheckBoxEnableCollection.Checked, "1", "0")
            values("AlertActions") = ProbeAlertTemplateSelector.AlertTemplateID.ToString()
            Dim passwordIds As New List(Of String)
            For Each item As Object In lstPasswords.Items
                Dim text As String = item.ToString()
                If text.IndexOf(ChrW(0)) >= 0 Then passwordIds.Add(text.Substring(text.IndexOf(ChrW(0)) + 1))
            Next
            values("Usernames") = String.Join(",", passwordIds)
            values("CommunityStrings") = txtProbeCommunityStringsGet.Text.Trim()
            values("CommunitySetStrings") = txtProbeCommunityStringsSet.Text.Trim()
            values("SyslogPort") = txtSyslogTrapPort.Text.Trim()
            values("SnmpTrapPort") = txtSNMPTrapPort.Text.Trim()
            values("IpPorts") = txtSNMPScanningPorts.Text.Trim()
            values("SnmpTimeout") = txtSNMPTimeout.Text.Trim()
            values("NetflowInPort") = txtSNMPNetflowPort.Text.Trim()
            values("SnmpV3User") = txtSNMPV3Username.Text
            Dim objSecurity = New EvvaLinSecurity("ENCRYPTION_KEY_PLACEHOLDER")
            values("SnmpV3AuthPassword") = If(txtSNMPV3AuthPassword.Text.Length > 0, objSecurity.Encrypt(txtSNMPV3AuthPassword.Text), "")
            values("SnmpV3EncryptPassword") = If(txtSNMPV3EncPassword.Text.Length > 0, objSecurity.Encrypt(txtSNMPV3EncPassword.Text), "")
            values("SnmpV3AuthMethod") = Math.Max(cbxSNMPV3AuthMethod.SelectedIndex, 0).ToString()
            values("SnmpV3EncryptMethod") = Math.Max(cbxSNMPV3EncMethod.SelectedIndex, 0).ToString()
            ' The minutes of the scan frequency choices, in their list order.
            Dim scanMinutes As Integer() = {0, 1440, 720, 360, 240, 60, 30, 15, 5}
            values("ScanFrequency") = scanMinutes(Math.Max(0, Math.Min(cbxProbeScanFrequency.SelectedIndex, scanMinutes.Length - 1))).ToString()
            values("PingTimeout") = nudProbePingTimeout.Text
            values("PortScanTimeout") = nudProbePortScanTimeout.Text
            values("ScanWindow") = String.Join("|", If(chkProbeScanWindowEnabled.Checked, "1", "0"),
                                               dtpProbeScanWindowStart.Value.ToString("h:mm tt", Globalization.CultureInfo.InvariantCulture),
                                               dtpProbeScanWindowStop.Value.ToString("h:mm tt", Globalization.CultureInfo.InvariantCulture))
            Dim subnets As New List(Of String)
            For Each subnet As ListViewItem In lstSubnets.Items
                subnets.Add(subnet.SubItems(0).Text & "," & If(subnet.SubItems.Count > 1, subnet.SubItems(1).Text, "0"))
            Next
            values("Subnets") = String.Join("|", subnets)

            Dim query As New ParameterizedQuery With {.Query = "SELECT COUNT(*) FROM probeconfig WHERE ProbeID=@probe"}
            query.Parameters.Add(New QueryParameter("@probe", m_intComputerID.ToString()))
            Dim exists As Boolean = CInt(Val(objDB.ParameterizedScalar(query, "0"))) > 0
            query = New ParameterizedQuery
            If exists Then
                query.Query = "UPDATE probeconfig SET " & String.Join(", ", values.Keys.Select(Function(k) "`" & k & "`=@" & k)) & " WHERE ProbeID=@probe"
            Else
                query.Query = "INSERT INTO probeconfig (ProbeID, " & String.Join(", ", values.Keys.Select(Function(k) "`" & k & "`")) & ") VALUES (@probe, " & String.Join(", ", values.Keys.Select(Function(k) "@" & k)) & ")"
            End If
            query.Parameters.Add(New QueryParameter("@probe", m_intComputerID.ToString()))
            For Each pair As KeyValuePair(Of String, String) In values
                query.Parameters.Add(New QueryParameter("@" & pair.Key, pair.Value))
            Next
            If Not objDB.ParameterizedNonQuery(query) Then
                MessageBox.Show("The probe settings could not be saved.", "Save Probe", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            For Each pair As KeyValuePair(Of String, String) In values
                If ProbeHash IsNot Nothing Then ProbeHash(pair.Key) = pair.Value
            Next
            g_Audit.AuditAction("Probe settings of " & m_strComputerName, PermissionsManager.AuditEnums.Edit, m_intComputerID, objDB, "")
            SendProbeCommand(m_intComputerID, ProbeConstants.ProbeCommands.RefreshConfig, "", True)
            btnSaveProbe.Enabled = False
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> btnSaveProbe_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A shown filter ("192.168.*.*") as the stored expression ("192\.168\.\d+\.\d+").
    ''' </summary>
    Private Shared Function FilterPattern(ByVal shown As String) As String
        Return shown.Trim().Replace(".", "\.").Replace("*", "\d+")
    End Function

    Private Sub btnProbeEventsRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProbeEventsRefresh.Click
        FillProbeEventsTab()
    End Sub

    Private Sub btnSNMPTrapsReceivedRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSNMPTrapsReceivedRefresh.Click
        FillProbeSNMPTrapsReceivedTab()
    End Sub

    ''' <summary>
    ''' The date range of the list is used only while its box is ticked.
    ''' </summary>
    Private Sub chkProbeEventsFilterDateRange_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkProbeEventsFilterDateRange.CheckedChanged
        dtpProbeEventsDateFrom.Enabled = chkProbeEventsFilterDateRange.Checked
        dtpProbeEventsDateTo.Enabled = chkProbeEventsFilterDateRange.Checked
        FillProbeEventsTab()
    End Sub

    Private Sub chkSNMPTrapsReceivedFilterDateRange_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSNMPTrapsReceivedFilterDateRange.CheckedChanged
        dtpSNMPTrapsReceivedDateFrom.Enabled = chkSNMPTrapsReceivedFilterDateRange.Checked
        dtpSNMPTrapsReceivedDateTo.Enabled = chkSNMPTrapsReceivedFilterDateRange.Checked
        FillProbeSNMPTrapsReceivedTab()
    End Sub

    Private Sub chkSNMPV3ShowPasswords_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSNMPV3ShowPasswords.CheckedChanged
        txtSNMPV3AuthPassword.UseSystemPasswordChar = Not chkSNMPV3ShowPasswords.Checked
        txtSNMPV3EncPassword.UseSystemPasswordChar = Not chkSNMPV3ShowPasswords.Checked
    End Sub

    ''' <summary>
    ''' Sends the selected file of the probe's TFTP folder to the chosen network device.
    ''' </summary>
    Private Sub btnSendFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSendFile.Click
        If lstLocalTFTP.SelectedItems.Count = 0 Then
            MessageBox.Show("Please select the file to send.", "TFTP Send", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim address As String = If(cbxTFTPSend.SelectedIndex >= 0, GetStringIDFromCombo(cbxTFTPSend), cbxTFTPSend.Text.Trim())
        If address = "" Then
            MessageBox.Show("Please select or enter the device to send the file to.", "TFTP Send", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        SendProbeCommand(m_intComputerID, ProbeConstants.ProbeCommands.TftpSend, lstLocalTFTP.SelectedItems(0).Text & "|" & address, True)
    End Sub

    Private Shared Function GetStringIDFromCombo(ByVal cbx As ComboBox) As String
        Dim text As String = cbx.SelectedItem.ToString()
        Return text.Substring(text.IndexOf(ChrW(0)) + 1).Trim()
    End Function

#End Region

#Region "Summary"

    Private Sub cbxContacts_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles cbxContacts.DoubleClick
        Dim contactId As Integer = GetIDFromCombo(cbxContacts)
        If contactId > 0 Then objFrmMain.OpenWindow_Contacts(Nothing, Nothing, contactId)
    End Sub

    ''' <summary>
    ''' The user whose session the window shows (screenshot, commands); kept per window.
    ''' </summary>
    Private Sub cbxUserName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxUserName.SelectedIndexChanged
        If cbxUserName.SelectedIndex < 0 Then Exit Sub
        m_ActiveUser = cbxUserName.SelectedIndex
        If Tag IsNot Nothing Then g_ActiveUsers(Tag) = m_ActiveUser
        If Not objConfig.SlowLink Then getScreenShot(m_intComputerID, m_ActiveUser)
    End Sub

    ''' <summary>
    ''' A changed asset date is stored on the computer.
    ''' </summary>
    Private Sub dtpAssetDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpAssetDate.ValueChanged
        If dtpAssetDate.Tag Is Nothing OrElse Not TypeOf dtpAssetDate.Tag Is Date OrElse CDate(dtpAssetDate.Tag).Date = dtpAssetDate.Value.Date Then Exit Sub
        SaveComputerField("AssetDate", dtpAssetDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))
        dtpAssetDate.Tag = dtpAssetDate.Value
    End Sub

    ''' <summary>
    ''' Enter stores the asset tag, Escape puts the stored one back.
    ''' </summary>
    Private Sub txtAssetTag_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAssetTag.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SaveAssetTag()
        ElseIf e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            txtAssetTag.Text = oldAssetText
        End If
    End Sub

    Private Sub txtAssetTag_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtAssetTag.LostFocus
        SaveAssetTag()
    End Sub

    Private Sub SaveAssetTag()
        If txtAssetTag.Text = oldAssetText Then Exit Sub
        If SaveComputerField("AssetTag", txtAssetTag.Text) Then oldAssetText = txtAssetTag.Text
    End Sub

    Private Function SaveComputerField(ByVal column As String, ByVal value As String) As Boolean
        If m_intComputerID <= 0 Then Return False
        Dim query As New ParameterizedQuery With {.Query = "UPDATE computers SET `" & column & "`=@value WHERE ComputerID=@id"}
        query.Parameters.Add(New QueryParameter("@value", value))
        query.Parameters.Add(New QueryParameter("@id", m_intComputerID.ToString()))
        Dim saved As Boolean = objDB.ParameterizedNonQuery(query)
        If saved Then g_Audit.AuditAction(m_strComputerName & " " & column & " = " & value, PermissionsManager.AuditEnums.Edit, m_intComputerID, objDB, "")
        Return saved
    End Function

    Private Sub txtClientID_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtClientID.DoubleClick
        If txtClientID.Tag IsNot Nothing AndAlso CInt(Val(txtClientID.Tag.ToString())) > 0 Then objFrmMain.OpenWindow_Clients(Nothing, Nothing, CInt(Val(txtClientID.Tag.ToString())))
    End Sub

    Private Sub txtLocationID_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtLocationID.DoubleClick
        If txtLocationID.Tag IsNot Nothing AndAlso CInt(Val(txtLocationID.Tag.ToString())) > 0 Then objFrmMain.OpenWindow_Location(Nothing, Nothing, CInt(Val(txtLocationID.Tag.ToString())))
    End Sub

    ''' <summary>
    ''' Opens the router's web page.
    ''' </summary>
    Private Sub txtRouterAddress_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtRouterAddress.DoubleClick
        Dim address As String = txtRouterAddress.Text.Trim()
        If address = "" Then Exit Sub
        objFrmMain.OpenWindow_Link(If(address.Contains("://"), address, "http://" & address), Nothing, False)
    End Sub

    ''' <summary>
    ''' Writes a mail to the contact.
    ''' </summary>
    Private Sub txtCEmail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtCEmail.DoubleClick
        If txtCEmail.Text.Trim() = "" Then Exit Sub
        StartLink("mailto:" & txtCEmail.Text.Trim(), txtCEmail.Text.Trim())
    End Sub

    ''' <summary>
    ''' Calls the contact's number (the phone application of the system), or copies it.
    ''' </summary>
    Private Sub txtCPhone_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtCPhone.DoubleClick, txtCCell.DoubleClick
        Dim number As String = DirectCast(sender, TextBox).Text.Trim()
        If number = "" Then Exit Sub
        StartLink("tel:" & number.Replace(" ", ""), number)
    End Sub

    ''' <summary>
    ''' Opens a link with the system's handler; without one the text goes to the clipboard.
    ''' </summary>
    Private Sub StartLink(ByVal link As String, ByVal text As String)
        Try
            Process.Start(link)
        Catch ex As Exception
            Clipboard.SetText(text)
            ttMain.Show("Copied " & text, Me, PointToClient(Cursor.Position), 2000)
        End Try
    End Sub

#End Region

#Region "Inventory lists"

    ''' <summary>
    ''' A double-click on a row of an inventory list shows the whole row (every column, one a
    ''' line) in a read-only text window.
    ''' </summary>
    Private Sub InventoryList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstNic.DoubleClick, lstProcesses.DoubleClick, lstSCSI.DoubleClick,
            lstSound.DoubleClick, lstTapes.DoubleClick, lstUSB.DoubleClick, lstVideo.DoubleClick, lstVideoDetails.DoubleClick
        Dim list As ListView = DirectCast(sender, ListView)
        If list.SelectedItems.Count = 0 Then Exit Sub
        ShowRowDetails(list.SelectedItems(0), list.Text)
    End Sub

    Private Sub LabList_DoubleClickListItem(ByVal li As ListViewItem) Handles lstHotFixes.DoubleClickListItem, lstSoftware.DoubleClickListItem
        If li Is Nothing OrElse li.ListView Is Nothing Then Exit Sub
        ShowRowDetails(li, li.Text)
    End Sub

    Private Sub ShowRowDetails(ByVal item As ListViewItem, ByVal title As String)
        Dim lines As New List(Of String)
        For i As Integer = 0 To Math.Min(item.SubItems.Count, item.ListView.Columns.Count) - 1
            lines.Add(item.ListView.Columns(i).Text & ": " & item.SubItems(i).Text)
        Next
        Using viewer As New frmTextEdit(If(title = "", item.Text, title), String.Join(Environment.NewLine, lines), 0, Nothing, True)
            viewer.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' A right click selects the drive under the mouse, so its menu acts on that drive.
    ''' </summary>
    Private Sub lstDrives_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstDrives.MouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim item As ListViewItem = lstDrives.GetItemAt(e.X, e.Y)
        If item Is Nothing Then Exit Sub
        If Not item.Selected Then
            lstDrives.SelectedItems.Clear()
            item.Selected = True
        End If
        item.Focused = True
    End Sub

    ''' <summary>
    ''' The menu items that act on a row are offered only while a row is selected (those that
    ''' resend the whole list, or toggle all rows, always).
    ''' </summary>
    Private Sub InventoryList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstDrives.SelectedIndexChanged, lstPrinters.SelectedIndexChanged, lstProcesses.SelectedIndexChanged
        Dim list As ListView = DirectCast(sender, ListView)
        If list.ContextMenu Is Nothing Then Exit Sub
        Dim hasSelection As Boolean = list.SelectedItems.Count > 0
        For Each item As MenuItem In list.ContextMenu.MenuItems
            If item.Text = "-" OrElse item.Text.StartsWith("Resend") OrElse item.Text = "Toggle All" Then Continue For
            item.Enabled = hasSelection
        Next
    End Sub

    ''' <summary>
    ''' Selecting a video card selects its details row (same PNP device).
    ''' </summary>
    Private Sub lstVideo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstVideo.SelectedIndexChanged
        If lstVideo.SelectedItems.Count = 0 Then Exit Sub
        Dim device As ListViewItem = lstVideo.SelectedItems(0)
        Dim pnp As String = device.SubItems(device.SubItems.Count - 1).Text
        lstVideoDetails.SelectedItems.Clear()
        For Each details As ListViewItem In lstVideoDetails.Items
            If details.SubItems(details.SubItems.Count - 1).Text = pnp Then
                details.Selected = True
                details.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
