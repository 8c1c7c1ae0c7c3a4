' Event handlers for the tabs of the computer output form, working through the form's
' m_intComputerID and its objFrmMain, objDB and objConfig members. Selection handlers copy data
' from list rows into description boxes. Action buttons build parameter strings and hand them to
' sendCommand or SendProbeCommand, or build a warranty lookup address and open it through
' objFrmMain. The subnet editor keeps lstSubnets, the two IP text boxes and the Add/Remove/Up/Down
' buttons in step, and changes there enable btnSaveProbe. The self-probe save builds an encoded
' SNMP access string, escapes it and writes it with the chosen collection template into the
' computers table.
Imports System.Threading.Thread
Imports EvvaLin.Interfaces
Imports EvvaLin.Controls
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

#Region "Computer Config and Hardware Change Handlers"

    ''' <summary>
    ''' Opens the editor window matching the double-clicked node. The Tag's first character picks
    ''' the kind and the rest is parsed as the integer ID, so Tag "S12" opens the schedule window
    ''' for ID 12.
    ''' </summary>
    Private Sub treeRSOP_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeRSOP.DoubleClick

        ' Any failure is caught and ignored, so the double-click does nothing; this covers no
        ' selected node and a Tag whose remainder is not numeric.
        Try
            If treeRSOP.SelectedNode.Tag IsNot Nothing Then
                Select Case treeRSOP.SelectedNode.Tag.ToString.Substring(0, 1)
                    Case "D" : objFrmMain.OpenWindow_DAgent(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    Case "N" : objFrmMain.OpenWindow_Agent(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    ' "T" and "F" both open the templates window. "T" puts the ID in the third
                    ' argument with 0 in the fourth, and "F" does the reverse, so "F7" passes 0
                    ' and 7.
                    Case "T" : objFrmMain.OpenWindow_Templates(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)), 0)
                    Case "S" : objFrmMain.OpenWindow_Schedule(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    Case "R" : objFrmMain.OpenWindow_Script(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    Case "C" : objFrmMain.OpenWindow_Contacts(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    Case "G" : objFrmMain.OpenWindow_Group(Nothing, Nothing, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                    Case "F" : objFrmMain.OpenWindow_Templates(Nothing, Nothing, 0, CInt(treeRSOP.SelectedNode.Tag.ToString.Substring(1)))
                End Select
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds a warranty lookup address from the manufacturer text and the serial shown in
    ''' txtBiosVer, then opens it through objFrmMain. Most cases give objConfig.Prop a key and a
    ''' literal default address, then append the URI-escaped, trimmed serial.
    ''' </summary>
    Private Sub btnLookup_Click(sender As Object, e As System.EventArgs) Handles btnLookup.Click
        Try
            Dim strWarUrl As String = ""
            Dim strType As String
            Dim strSku As String

            ' Matching is on the trimmed, lower-cased manufacturer text, so "  Dell Inc. " still
            ' reaches the second case.
            Select Case txtBiosMFG.Text.Trim.ToLower

                Case "apple"
                    strWarUrl = objConfig.Prop("CCAPPLEWARURL", "https://selfsolve.apple.com/agreementWarrantyDynamic.do?sn=") & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                Case "dell", "dell inc."
                    strWarUrl = objConfig.Prop("CCDELLWARURL", "http://support.dell.com/support/topics/global.aspx/support/my_systems_info/details?c=us&l=en&s=gen&~ck=anavml&ServiceTag=") & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)

                Case "ibm", "lenovo"
                    ' For these two manufacturers the machine type is the first four characters of
                    ' the chassis product name read from inv_Chassis for this computer, with
                    ' "-9999" passed to GetValue as its fallback.
                    strType = objDB.GetValue("Select left(ProductName,4) From inv_Chassis Where ComputerID=" & m_intComputerID, "-9999")
                    ' The first lookup form is used when the manufacturer is the second name in
                    ' the case or txtBiosFlash contains "Portable"; otherwise the second form is
                    ' used.
                    If txtBiosMFG.Text.Trim.ToLower = "lenovo" OrElse txtBiosFlash.Text.Contains("Portable") Then
                        ' Here the escaped type and serial are part of the default argument only;
                        ' nothing is appended to what Prop returns.
                        strWarUrl = objConfig.Prop("CCLENOVOWARURL", "http://www-307.ibm.com/pc/support/site.wss/warrantyLookup.do?country=897&iws=off&sitestyle=lenovo&type=" & System.Uri.EscapeUriString(strType) & "&serial=" & System.Uri.EscapeUriString(txtBiosVer.Text.Trim))
                    Else
                        strWarUrl = objConfig.Prop("CCIBMWARURL", "http://www-947.ibm.com/systems/support/supportsite.wss/warranty?action=warranty&brandind=5000008&Submit=Submit&type=") & System.Uri.EscapeUriString(strType) & "&serial=" & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                    End If
                Case "acer"
                    ' This case takes no configuration key; the address is fixed in code.
                    strWarUrl = "https://secure3.tx.acer.com/FindSystem/FindSystem.aspx?txtSerial=" & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                Case "gateway"
                    strWarUrl = objConfig.Prop("CCGATEWAYWARURL", "http://support.gateway.com/support/gw_mpc_trans.asp?sn=") & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                Case "hewlett-packard", "hp", "hp-pavillion", "compaq"
                    ' The product number is the SKUNumber from this computer's chassis row,
                    ' escaped and placed before the serial parameter.
                    strSku = objDB.GetValue("Select SKUNumber From inv_Chassis Where ComputerID=" & m_intComputerID, "-9999")
                    strWarUrl = objConfig.Prop("CCHPWARURL", "http://www11.itrc.hp.com/service/ewarranty/warrantyResults.do?country=US&productNumber=") & System.Uri.EscapeUriString(strSku) & "&serialNumber1=" & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                Case "toshiba"
                    ' A fixed serial-number parameter name is appended to the Prop result,
                    ' followed by the escaped serial.
                    strWarUrl = objConfig.Prop("CCTOSHIBAWARURL", "http://www.csd.toshiba.com/cgi-bin/tais/support/jsp/globalEntitlement.jsp?txtPartNum=") & "&txtSerialNum=" & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
                Case Else
                    ' Any manufacturer not listed falls back to a search query on the serial.
                    strWarUrl = objConfig.Prop("CCOTHERWARURL", "http://www.google.com?q=") & System.Uri.EscapeUriString(txtBiosVer.Text.Trim)
            End Select

            If strWarUrl <> "" Then
                ' Environment variables in the address are expanded before opening, so a
                ' configured value may contain %NAME% tokens.
                objFrmMain.OpenWindow_Link(System.Environment.ExpandEnvironmentVariables(strWarUrl), Nothing, False)
            End If
        Catch
        End Try

    End Sub

#End Region

#Region "Computer HotFix"

    ''' <summary>
    ''' Shows the description of the first selected hotfix row, using the Tag of its "Hotfix
    ''' Description" subitem when set and the visible text otherwise. With no selection, or on any
    ''' error, the box is cleared.
    ''' </summary>
    Private Sub lstHotFixes_SelectItemChanged(ByVal Li As EvvaLin.Interfaces.ILabListView) Handles lstHotFixes.SelectItemChanged
        If Not Li.SelectedItems Is Nothing AndAlso Li.SelectedItems.Count > 0 Then
            Try
                If Li.SelectedItems.Item(0).SubItems("Hotfix Description").Tag Is Nothing Then
                    txtHFixDesc.Text = Li.SelectedItems.Item(0).SubItems("Hotfix Description").Text
                Else
                    txtHFixDesc.Text = Li.SelectedItems.Item(0).SubItems("Hotfix Description").Tag.ToString
                End If
            Catch ex As Exception
                txtHFixDesc.Text = ""
            End Try
        Else
            txtHFixDesc.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the install target and the result of the selected hotfix action, read by position from
    ''' subitems 2 and 5. A row with fewer subitems throws, the error is swallowed, and the box
    ''' keeps its previous text.
    ''' </summary>
    Private Sub lstHActions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHActions.SelectedIndexChanged
        Try
            If lstHActions.SelectedItems.Count > 0 Then
                txtHFixDesc.Text = "Installing: " & lstHActions.SelectedItems(0).SubItems(2).Text & vbCrLf & vbCrLf _
                & "Result: " & lstHActions.SelectedItems(0).SubItems(5).Text
            Else
                txtHFixDesc.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Computer Command"

    ''' <summary>
    ''' Parameters come from the text of subitem 4, but the output comes from the Tag of subitem 2.
    ''' A row whose Tag is Nothing therefore throws, and the error is logged instead of shown.
    ''' </summary>
    Private Sub lstCommands_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCommands.SelectedIndexChanged
        Try
            If lstCommands.SelectedItems.Count > 0 Then
                txtCommandDesc.Text = "Parameters: " & lstCommands.SelectedItems(0).SubItems(4).Text & vbCrLf & "Output: " & lstCommands.SelectedItems(0).SubItems(2).Tag.ToString & vbCrLf
            Else
                txtCommandDesc.Text = ""
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> lstCommands_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Probe Command"

    ''' <summary>
    ''' Follows the same pattern as the computer command list, with parameters in subitem 2 and
    ''' output in subitem 3, both read as text.
    ''' </summary>
    Private Sub lstProbeCommands_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProbeCommands.SelectedIndexChanged
        Try
            If lstProbeCommands.SelectedItems.Count > 0 Then
                txtProbeCommandDesc.Text = "Parameters: " & lstProbeCommands.SelectedItems(0).SubItems(2).Text & vbCrLf & "Output: " & lstProbeCommands.SelectedItems(0).SubItems(3).Text & vbCrLf
            Else
                txtProbeCommandDesc.Text = ""
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> lstProbeCommands_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub


#End Region

#Region "Computer Authentication"

    Private Sub chkPush_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPush.Click
        ' Each click passes the "ComputerPush" key and its tip resource to ShowTipToUser.
        ShowTipToUser("ComputerPush", My.Resources.tipComputerPush)
    End Sub

#End Region

#Region "Computer Config"

    Private Sub btnAddIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddIP.Click
        If txtIPAddress.Text.Length > 0 Then
            If txtIPCount.Text.Length = 0 Then
                txtIPCount.Text = "0"
            End If
            If lstSubnets.SelectedItems.Count = 1 Then
                lstSubnets.SelectedItems.Item(0).SubItems(0).Text = txtIPAddress.Text
                lstSubnets.SelectedItems.Item(0).SubItems(1).Text = txtIPCount.Text
            Else
                ' With no rows or several rows selected, a new row is appended, with subitem 0
                ' holding the address and subitem 1 the count.
                lstSubnets.Items.Add(txtIPAddress.Text).SubItems.Add(txtIPCount.Text)
            End If
            ' Any add or edit enables saving.
            btnSaveProbe.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each removed row's values are copied into the text boxes before removal, so a removed
    ''' address and count are ready to re-add or change. With several rows selected, the last one
    ''' processed remains in the boxes.
    ''' </summary>
    Private Sub btnRemoveIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveIP.Click
        For Each L As ListViewItem In lstSubnets.SelectedItems
            Try
                txtIPAddress.Text = L.SubItems(0).Text
                txtIPCount.Text = L.SubItems(1).Text
                lstSubnets.Items.Remove(L)
                btnSaveProbe.Enabled = True
            Catch
            End Try
        Next
    End Sub

    Private Sub lstSubnets_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles lstSubnets.ControlAdded
        btnSaveProbe.Enabled = True
    End Sub

    Private Sub lstSubnets_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles lstSubnets.ControlRemoved
        btnSaveProbe.Enabled = True
    End Sub

    ''' <summary>
    ''' A left double-click removes the selected rows through the Remove button, which also puts the
    ''' row's values into the text boxes for editing.
    ''' </summary>
    Private Sub lstSubnets_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSubnets.MouseDoubleClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                btnRemoveIP.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Up, Down and Remove are enabled only while something is selected. The Add button reads
    ''' "Change IP" only for a single selection, matching the edit-in-place rule in btnAddIP_Click.
    ''' </summary>
    Private Sub lstSubnets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSubnets.SelectedIndexChanged
        btnRemoveIP.Enabled = (CType(sender, System.Windows.Forms.ListView).SelectedItems.Count > 0)
        btnProbeSubnetUp.Enabled = btnRemoveIP.Enabled
        btnProbeSubnetDown.Enabled = btnRemoveIP.Enabled
        If CType(sender, System.Windows.Forms.ListView).SelectedItems.Count = 1 Then
            btnAddIP.Text = "Change IP"
        Else
            btnAddIP.Text = "Add IP"
        End If
        ' With several rows selected, the text boxes end up holding the last selected row.
        For Each L As ListViewItem In CType(sender, System.Windows.Forms.ListView).SelectedItems
            txtIPAddress.Text = L.SubItems(0).Text
            txtIPCount.Text = L.SubItems(1).Text
        Next
    End Sub

    Private Sub txtIPAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIPAddress.KeyDown, txtIPCount.KeyDown
        If (e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9) _
            AndAlso (e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9) _
            AndAlso (e.KeyCode <> Keys.Back AndAlso e.KeyCode <> Keys.Delete) _
            AndAlso (e.KeyCode <> Keys.OemPeriod AndAlso e.KeyCode <> Keys.Decimal) _
        Then
            ' Setting SuppressKeyPress as well keeps the character from reaching the text box
            ' through KeyPress.
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

#End Region

#Region "Computer Agent Page"

    ''' <summary>
    ''' Sends a ProbeControl command for this computer with parameter "1|0" and -1, passing the
    ''' form's Tag as the last argument.
    ''' </summary>
    Private Sub btnRePush_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRePush.Click
        sendCommand(m_intComputerID, RemoteCommandIDs.ProbeControl, "1|0", -1, , , Me.Tag.ToString)
    End Sub

    ''' <summary>
    ''' Both probe buttons send a probe command for this computer with True as the last argument;
    ''' the rescan passes the computer's own ID as its parameter string.
    ''' </summary>
    Private Sub btnReinventoryDevices_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReinventoryDevices.Click
        SendProbeCommand(m_intComputerID, 11, "0", True)
    End Sub

    Private Sub btnRescan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRescan.Click
        SendProbeCommand(m_intComputerID, 7, m_intComputerID.ToString, True)
    End Sub

    ''' <summary>
    ''' Double-clicking removes the first selected password entry; with nothing selected it does
    ''' nothing.
    ''' </summary>
    Private Sub lstPasswords_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPasswords.MouseDoubleClick
        If CType(sender, System.Windows.Forms.ListBox).SelectedItems.Count > 0 Then
            CType(sender, System.Windows.Forms.ListBox).Items.Remove(CType(sender, System.Windows.Forms.ListBox).SelectedItems.Item(0))
        End If
    End Sub

#End Region

#Region "Procedure Tab"

    ''' <summary>
    ''' The three job menu items differ only in the last field of their first command: 1 here, 2 for
    ''' MenuItem10 and 3 for MenuItem9, each after "6|" and the selected job's Tag. Each is followed
    ''' by a "0|0|0" command, always sent second.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If lstSPJobs.SelectedItems.Count > 0 Then
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|1", -1, , , Me.Tag.ToString)
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", -1, , , Me.Tag.ToString)
        End If
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If lstSPJobs.SelectedItems.Count > 0 Then
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|2", -1, , , Me.Tag.ToString)
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", -1, , , Me.Tag.ToString)
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If lstSPJobs.SelectedItems.Count > 0 Then
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", -1, , , Me.Tag.ToString)
            sendCommand(m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", -1, , , Me.Tag.ToString)
        End If
    End Sub

#End Region

#Region "Memory/CPU Meters"

    Private Sub barMemory_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles barMemory.MouseEnter
    End Sub

    Private Sub barMeter_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles barMeter.MouseEnter
    End Sub

    Private Sub barMemory_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles barMeter.MouseLeave, barMemory.MouseLeave
    End Sub

    Private Sub barMemory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles barMemory.Load

    End Sub

#End Region

#Region "User Accounts Tab"

    ''' <summary>
    ''' A right click first selects the item under the pointer, so anything acting on the selection
    ''' targets that item. Clicking empty space gives IndexFromPoint's no-match value, which clears
    ''' the selection.
    ''' </summary>
    Private Sub lstUsers_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstUsers.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            lstUsers.SelectedIndex = lstUsers.IndexFromPoint(e.Location)
        End If
    End Sub

#End Region

#Region "Log Tab"

    ''' <summary>
    ''' Shows the "Log Message" cell of the first selected row. The box is cleared first, so a
    ''' missing list or an empty selection leaves it blank. The column is found by its header text,
    ''' so its position does not matter; if no header matches, the box stays empty.
    ''' </summary>
    Private Sub llvLOGSelectItemChanged(ByVal Li As EvvaLin.Interfaces.ILabListView)
        Try
            txtEvtDescription.Text = ""
            If Li Is Nothing Then Exit Sub
            If Li.SelectedItems Is Nothing OrElse Li.SelectedItems.Count = 0 Then Exit Sub

            For Each Col As ColumnHeader In Li.SelectedItems.Item(0).ListView.Columns
                If Col.Text = "Log Message" Then
                    txtEvtDescription.Text = Li.SelectedItems.Item(0).SubItems(Col.Index).Text
                End If
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> llvLOGSelectItemChanged'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Probe Subnet Items Up/Down Buttons"

    ''' <summary>
    ''' Moves each selected subnet row one place up or down. The selection is copied to a separate
    ''' list first, because removing and re-inserting rows changes lstSubnets.SelectedItems during
    ''' the loop.
    ''' </summary>
    Private Sub ProbeSubnetUpDownButtons_Click(sender As Object, e As EventArgs) Handles btnProbeSubnetUp.Click, btnProbeSubnetDown.Click
        Try
            If lstSubnets.SelectedItems.Count > 0 Then
                Dim selectedItems As List(Of ListViewItem) = New List(Of ListViewItem)
                For Each item As ListViewItem In lstSubnets.SelectedItems
                    selectedItems.Add(item)
                Next
                ' Moving down handles the lowest row first so adjacent rows do not swap back.
                If sender.Equals(btnProbeSubnetDown) Then selectedItems.Reverse()

                For Each selecteditem As ListViewItem In selectedItems
                    Dim iIndex As Integer = 0
                    If sender.Equals(btnProbeSubnetUp) Then 'Up
                        ' Rows already at the top for Up, or at the bottom for Down, are skipped
                        ' and stay where they are.
                        If selecteditem.Index = 0 Then Continue For
                        iIndex = selecteditem.Index - 1
                    ElseIf sender.Equals(btnProbeSubnetDown) Then 'Down
                        If selecteditem.Index = lstSubnets.Items.Count - 1 Then Continue For
                        iIndex = selecteditem.Index + 1
                    End If

                    ' The row is removed and a new item is inserted at the target index. For rows
                    ' A, B, C with B selected, Up removes index 1, giving A, C, then inserts B at
                    ' 0, giving B, A, C.
                    lstSubnets.Items.RemoveAt(selecteditem.Index)
                    Dim listItem As ListViewItem = lstSubnets.Items.Insert(iIndex, selecteditem.Text)

                    ' Only the subitem texts are copied onto the new item.
                    For iSubItemIndex As Integer = 1 To selecteditem.SubItems.Count - 1
                        listItem.SubItems.Add(selecteditem.SubItems(iSubItemIndex).Text)
                    Next

                    ' Selecting the new item keeps the selection, and with it the button states,
                    ' on the moved row.
                    listItem.Selected = True
                    lstSubnets.Focus()
                Next
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> ProbeSubnetUpDownButtons_Click'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Traps SNMP / Syslog"

    ''' <summary>
    ''' Opens the SNMP trap dialog for the double-clicked row, passing the row's Tag converted to an
    ''' integer and this computer's ID. After the modal dialog closes, the list is refilled so any
    ''' changes show.
    ''' </summary>
    Private Sub lstSNMPTraps_DoubleClick(sender As Object, e As System.EventArgs) Handles lstSNMPTraps.DoubleClick
        Try
            If (lstSNMPTraps.SelectedItems.Count > 0) Then
                Dim columnHeader As Integer = CInt(lstSNMPTraps.SelectedItems.Item(0).Tag)
                Dim frmProbeSNMPTrapDialogInstance As frmProbeSNMPTrapDialog = New frmProbeSNMPTrapDialog(columnHeader, m_intComputerID)
                frmProbeSNMPTrapDialogInstance.ShowDialog(Me)
                FillSnmpTraps()
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> lstSNMPTraps_DoubleClick'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for syslog traps, refilling the list with FillSyslogTraps after the dialog closes.
    ''' </summary>
    Private Sub lstSyslogTraps_DoubleClick(sender As Object, e As System.EventArgs) Handles lstSyslogTraps.DoubleClick
        Try
            If (lstSyslogTraps.SelectedItems.Count > 0) Then
                Dim columnHeader As Integer = CInt(lstSyslogTraps.SelectedItems.Item(0).Tag)
                Dim frmProbeSyslogTrapDialogInstance As frmProbeSyslogTrapDialog = New frmProbeSyslogTrapDialog(columnHeader, m_intComputerID)
                frmProbeSyslogTrapDialogInstance.ShowDialog(Me)
                FillSyslogTraps()
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> lstSyslogTraps_DoubleClick'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Self Probe Info"
    ''' <summary>
    ''' Changing the SNMP version or the use-location-settings box re-runs
    ''' UpdateSelfProbingControls.
    ''' </summary>
    Private Sub cbSelfProbeSnmpVersion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSelfProbeSnmpVersion.SelectedIndexChanged
        UpdateSelfProbingControls()
    End Sub

    Private Sub Label116_Click(sender As Object, e As EventArgs) Handles Label116.Click

    End Sub

    Private Sub cbSelfProbeUseLocationSettings_CheckedChanged(sender As Object, e As EventArgs) Handles cbSelfProbeUseLocationSettings.CheckedChanged
        UpdateSelfProbingControls()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxSelfProbeCollectionTemplate.SelectedIndexChanged, ComboBox1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Checking the box unmasks both SNMPv3 password boxes; unchecking it masks them again.
    ''' </summary>
    Private Sub checkBoxSelfProbeRevealPassword_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxSelfProbeRevealPassword.CheckedChanged
        TextBoxSelfProbeV3AuthPassword.UseSystemPasswordChar = Not checkBoxSelfProbeRevealPassword.Checked
        TextBoxSelfProbeV3EncPassword.UseSystemPasswordChar = Not checkBoxSelfProbeRevealPassword.Checked
    End Sub

    Private Sub comboBoxSelfProbeAuthMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxSelfProbeAuthMethod.SelectedIndexChanged

    End Sub

    Private Sub comboBoxSelfProbeEncrMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxSelfProbeEncrMethod.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Validates the self-probe inputs, builds an encoded SNMP access string and writes it, with
    ''' the chosen collection template, to this computer's row in computers. Each validation failure
    ''' shows a message and returns before anything is written.
    ''' </summary>
    Private Sub btnSelfProbeSave_Click(sender As Object, e As EventArgs) Handles btnSelfProbeSave.Click
        Try
            Dim encAccess As String = ""
            Dim encryption_method As Integer = 0
            Dim authorization_method As Integer = 0

            If comboBoxSelfProbeCollectionTemplate.SelectedIndex = -1 Then
                MessageBox.Show("Please select a collection template")
                Return
            End If

            ' The template's SelectedValue is placed into the update unquoted as
            ' CollectionTemplate.
            Dim selectedCollectionTemplate As String = comboBoxSelfProbeCollectionTemplate.SelectedValue.ToString
            ' With location settings in use, an empty access string is stored.
            If cbSelfProbeUseLocationSettings.Checked Then
                encAccess = ""
            Else
                ' The combo index is shifted by one before it is compared with SnmpVersion, so the
                ' first entry is compared as 1. With no entry selected the value is 0, no case
                ' matches, and an empty access string is stored.
                Dim selectedSNMPVersion As Integer = cbSelfProbeSnmpVersion.SelectedIndex + 1
                Select Case selectedSNMPVersion
                    Case SnmpVersion.V1, SnmpVersion.V2
                        If textBoxSelfProbingV1ComunityName.Text.Length = 0 Then
                            System.Windows.Forms.MessageBox.Show("Community string can't be empty for selected snmp version")
                            Return
                        End If
                        ' Versions 1 and 2 are encoded from the version number and the community
                        ' text alone.
                        Dim selfProbeSNMPAccess As SnmpAccess = New SnmpAccess(selectedSNMPVersion, textBoxSelfProbingV1ComunityName.Text)
                        encAccess = selfProbeSNMPAccess.GetEncodedAccessString
                    Case SnmpVersion.V3
                        If TextBoxSelfProbeV3UserName.Text.Length = 0 Then
                            System.Windows.Forms.MessageBox.Show("Version 3 requires a user name")
                            Return
                        End If
                        ' Index 0 of the authentication and encryption combos is treated as no
                        ' method, so a password entered while index 0 is selected is rejected
                        ' below.
                        encryption_method = comboBoxSelfProbeEncrMethod.SelectedIndex
                        authorization_method = comboBoxSelfProbeAuthMethod.SelectedIndex

                        If TextBoxSelfProbeV3AuthPassword.Text.Length > 0 AndAlso authorization_method = 0 Then
                            System.Windows.Forms.MessageBox.Show("Using Authroization required a valid authorization method")
                            Return
                        End If
                        If TextBoxSelfProbeV3EncPassword.Text.Length > 0 AndAlso encryption_method = 0 Then
                            System.Windows.Forms.MessageBox.Show("Using Encryption required a valid Encryption method")
                            Return
                        End If

                        Dim selfProbeV3SNMPAccess As SnmpAccess = New SnmpAccess(TextBoxSelfProbeV3UserName.Text, authorization_method, TextBoxSelfProbeV3AuthPassword.Text, encryption_method, TextBoxSelfProbeV3EncPassword.Text)
                        encAccess = selfProbeV3SNMPAccess.GetEncodedAccessString
                End Select
            End If
            ' The encoded string is escaped before it is placed between the single quotes of the
            ' SQL literal.
            If encAccess IsNot Nothing Then
                encAccess = MySql.Data.MySqlClient.MySqlHelper.EscapeString(encAccess)
            End If
            Dim strUpdate As String = String.Format("update computers set SNMPCommunity='{0}',CollectionTemplate={1} where ComputerId={2}", encAccess, selectedCollectionTemplate, m_intComputerID)
            ' The update runs only after every check has passed; an exception from encoding or
            ' execution goes to the handler below.
            objDB.Execute(strUpdate)
        Catch ex As Exception
            ' Failures are logged with their message and reported to the user.
            LogEvent("Error saving SelfProbe Information.  Message: " & ex.Message)
            System.Windows.Forms.MessageBox.Show("Error saving SelfProbe Information: " & ex.Message)
        End Try
    End Sub


#End Region


End Class
