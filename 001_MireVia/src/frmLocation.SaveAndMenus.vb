' Saves a location from the edit form and handles the form's smaller actions: diagram files, CSV
' export of its computers, map directions, dialing, input filtering, password list refresh and a
' backup settings string. On save, the handler checks the name, encodes the SNMP access settings,
' and then either updates or inserts the locations row, depending on the save button's Tag. It
' then notifies every client plugin and updates the tree. Diagram loading sets V1Loaded/V2Loaded
' and V1ID/V2ID, and the save path reads these flags and IDs. Most change handlers only re-enable
' the save button, so it stays off until something is edited.
Imports System.IO
Imports nsoftware.IPWorksSSNMP
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Partial Public Class frmLocation
    Inherits System.Windows.Forms.Form

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            ' An empty name skips all saving and shows an error instead, and the form stays open.
            ' A backslash anywhere in the name stops the save before any database work.
            If Not String.IsNullOrEmpty(txtName.Text) Then
                If txtName.Text.Contains("\") Then
                    MsgBox("Backslash, ' \ ', characters are not permitted.")
                    Return
                End If
                Dim c As SnmpAccess = Nothing
                ' The combo index maps to the SNMP version: index 0 gives 1, 1 gives 2 and 2 gives
                ' 3. With no selection the index is -1, which gives version 0. That matches no
                ' case, so c stays Nothing and an empty string is stored as the SNMP setting.
                Dim version As Integer = cbSelfProbeSnmpVersion.SelectedIndex + 1
                Dim serializedVersion = ""
                Select Case version
                    Case 1, 2
                        c = New SnmpAccess(version, textBoxSelfProbingV1ComunityName.Text)
                    Case 3
                        c = New SnmpAccess(TextBoxSelfProbeV3UserName.Text, comboBoxSelfProbeAuthMethod.SelectedIndex, TextBoxSelfProbeV3AuthPassword.Text, comboBoxSelfProbeEncrMethod.SelectedIndex, TextBoxSelfProbeV3EncPassword.Text)
                End Select
                If c IsNot Nothing Then
                    serializedVersion = c.GetEncodedAccessString()
                End If
                ' The button's Tag chooses between updating the existing row ("SAVE") and
                ' inserting a new one ("NEW"). Any other Tag saves nothing but still falls through
                ' to disable the button and close the form.
                Select Case btnAddNew.Tag.ToString
                    Case "SAVE"
                        ' A location is locked when its ID is below the configured
                        ' HostedLocationLock value. For example, with a lock of 500, location 120
                        ' is refused and location 600 may be edited. The default "0" locks
                        ' nothing, because no ID is below zero.
                        If CInt(objConfig.Prop("HostedLocationLock", "0")) > m_LocationID Then
                            MsgBox("This item is controlled by a Master system and cannot be changed here.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Edit Access Denied")
                            Return
                        End If
                        'Check if record was modified
                        Dim LastUpdated As Date = CDate(objDB.GetValue("Select Last_Date from Locations where LocationID=" & m_LocationID, "-9999")).AddSeconds(gTZOffset)
                        ' RecordDate is compared with the row's Last_Date, shifted by gTZOffset
                        ' seconds. If the stored row changed since RecordDate was set, the user is
                        ' asked before overwriting, and answering No abandons the whole save.
                        If RecordDate <> LastUpdated Then
                            If MsgBox("Record was saved by " & objDB.GetValue("Select Last_user from Locations where LocationID=" & m_LocationID, "-9999") & " on " & LastUpdated.ToString & " , do you want to replace this record with your data?", MsgBoxStyle.YesNo, "Replace") = MsgBoxResult.No Then Return
                        End If
                        ' If either diagram upload throws, the error is logged and shown, and
                        ' nothing is saved, so the stored diagrams stay attached.
                        Try
                            ' Only diagrams loaded in this session are uploaded. The ID each
                            ' upload returns replaces V1ID/V2ID, and those IDs are written into
                            ' Data1/Data2 below.
                            If V1Loaded Then V1ID = UpdateDocument(V1ID, AxViewer1.SRC, V1Date, m_ClientID)
                            If V2Loaded Then V2ID = UpdateDocument(V2ID, AxViewer2.SRC, V2Date, m_ClientID)
                        Catch ex As Exception
                            LogEvent(String.Format("Error saving location diagrams: {0}", ex.Message))
                            MsgBox("The diagrams could not be saved. The location was not changed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Save Failed")
                            Return
                        End Try
                        ' Every CheckString call must supply the trailing comma itself, because
                        ' the next clause begins directly with its column name. The numeric IDs
                        ' append their own "," instead, and the last clause ends with a space
                        ' before WHERE.
                        Dim strSQL As String = "UPDATE `locations` SET "
                        strSQL &= "`Address` = " & CheckString(txtAddress.Text, ",", True)
                        strSQL &= "`Address2` = " & CheckString(Address2TextBox.Text, ",", True)
                        strSQL &= "`Name` = " & CheckString(txtName.Text, ",", True)
                        strSQL &= "`City` = " & CheckString(txtCity.Text, ",", True)
                        strSQL &= "`State` = " & CheckString(txtState.Text, ",", True)
                        strSQL &= "`Zip` = " & CheckString(txtZip.Text, ",", True)
                        strSQL &= "`Country` = " & CheckString(txtCountry.Text, ",", True)
                        strSQL &= "`Data1` = " & V1ID & ","
                        strSQL &= "`Data2` = " & V2ID & ","
                        strSQL &= "`AlertAction` = " & AlertTemplateSelector.AlertTemplateID & ","
                        strSQL &= "`Phone` = " & CheckString(txtPhone.Text, ",", True)
                        strSQL &= "`Fax` = " & CheckString(txtFax.Text, ",", True)
                        strSQL &= "`Router` = " & modUtil.GetIDFromCombo(cbxRouters) & ","
                        strSQL &= "`PasswordID` = " & modUtil.GetIDFromCombo(cbxPasswords) & ","
                        strSQL &= "`RouterPort` = " & CheckString(txtRouterPort.Text, ",", True)
                        strSQL &= "`ContactID` = " & modUtil.GetIDFromCombo(cbxContact) & ","
                        strSQL &= "`Comments` = " & CheckString(txtComment.Text, ",", True)

                        strSQL &= "`SCDrive` = " & CheckString(txtSCDrive.Text, ",", True)
                        strSQL &= "`SCUsername` = " & CheckString(txtSCUser.Text, ",", True)
                        strSQL &= "`SCPassword` = " & CheckString(txtSCPass.Text, ",", True)
                        strSQL &= "`SCRouterAddress` = " & CheckString(txtSCRouterIP.Text, ",", True)
                        strSQL &= "`SCExtra1` = " & CheckString(txtSCExtra1.Text, ",", True)
                        strSQL &= "`SCExtra2` = " & CheckString(txtSCExtra2.Text, ",", True)

                        strSQL &= "`SnmpCommunity` = " & CheckString(serializedVersion, ",", True)

                        strSQL &= "`MaintenanceID` = " & MaintenanceWindowSelector.WindowID & ", "
                        strSQL &= "`GroupID` = " & modUtil.GetIDFromCombo(cbxGroup) & ", "
                        strSQL &= "`TrayTicketCategory` = " & modUtil.SimpleComboboxGetSelectedId(TicketCategoryComboBox).ToString() & ","
                        strSQL &= "`TemplateID` = " & modUtil.GetIDFromCombo(cbxTemplate) & " "
                        strSQL &= " WHERE `LocationID` = " & m_LocationID

                        ' The audit entry is recorded before Execute. Whatever
                        ' GenerateUpdateBackup reads from the locations row therefore still holds
                        ' the values that this UPDATE is about to replace.
                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 46, m_LocationID, objDB, modUtil.GenerateUpdateBackup("locations", m_LocationID, "LocationID", objDB))
                        objDB.Execute(strSQL)
                        ' Call all Plugins for updated location
                        Try
                            ' The Try surrounds the whole loop, so an exception from one plugin
                            ' ends the loop for any plugins after it. That exception is discarded,
                            ' and the database update has already been executed by then.
                            For Each plugin As IClient In objPlugin.ClientPlugin
                                plugin.UpdateLocation(objPlugin.GetLocationInfo(m_LocationID))
                            Next
                        Catch ex As Exception
                            'NOTHING
                        End Try
                        Try
                            Dim NNode = objCache.GetNode(m_LocationID, clsCache.NodeType.Locations)
                            ' When IDs are shown, the node text gets the ID in parentheses. For
                            ' example, a name of "Main Office" for location 42 becomes "Main
                            ' Office (42)".
                            If objFrmMain.bShowIDs Then
                                ChangeTreeNodeText(NNode, txtName.Text & " (" & m_LocationID & ")")
                            Else
                                ChangeTreeNodeText(NNode, txtName.Text)
                            End If
                        Catch ex As Exception
                        End Try

                    Case "NEW"
                        ' Unlike SAVE, NEW uploads both diagrams whether or not they were loaded.
                        ' If either upload throws, both IDs become 0 and the row is still inserted
                        ' without diagrams, rather than the save being abandoned.
                        Try
                            V1ID = UpdateDocument(V1ID, AxViewer1.SRC, V1Date, m_ClientID)
                            V2ID = UpdateDocument(V2ID, AxViewer2.SRC, V2Date, m_ClientID)
                        Catch ex As Exception
                            V1ID = 0
                            V2ID = 0
                        End Try
                        ' The values appended below must follow this column list exactly in order
                        ' and count, since nothing ties a value to its column except its position.
                        Dim strSQL As String = "INSERT INTO `locations` (`ClientID`, `Name`, `Address`, `Address2`, `City`, `State`, `Zip`, `Country`, `Phone`, `Fax`, `ContactID`, `PasswordID`, `Router`, `RouterPort`, `Comments`, `SCDrive`, `SCUsername`, `SCPassword`, `SCRouterAddress`, `SCExtra1`, `SCExtra2`, `Data1`, `Data2`, `AlertAction`, `MaintenanceID`, `SnmpCommunity`, `GroupID`,`TrayTicketCategory`, `TemplateID`) VALUES ("
                        strSQL &= m_ClientID & ","
                        strSQL &= CheckString(txtName.Text, ",", True)
                        strSQL &= CheckString(txtAddress.Text, ",", True)
                        strSQL &= CheckString(Address2TextBox.Text, ",", True)
                        strSQL &= CheckString(txtCity.Text, ",", True)
                        strSQL &= CheckString(txtState.Text, ",", True)
                        strSQL &= CheckString(txtZip.Text, ",", True)
                        strSQL &= CheckString(txtCountry.Text, ",", True)
                        strSQL &= CheckString(txtPhone.Text, ",", True)
                        strSQL &= CheckString(txtFax.Text, ",", True)

                        strSQL &= modUtil.GetIDFromCombo(cbxContact) & ","
                        strSQL &= modUtil.GetIDFromCombo(cbxPasswords) & ","
                        strSQL &= modUtil.GetIDFromCombo(cbxRouters) & ","

                        strSQL &= CheckString(txtRouterPort.Text, ",", True)
                        strSQL &= CheckString(txtComment.Text, ",", True)

                        strSQL &= CheckString(txtSCDrive.Text, ",", True)
                        strSQL &= CheckString(txtSCUser.Text, ",", True)
                        strSQL &= CheckString(txtSCPass.Text, ",", True)
                        strSQL &= CheckString(txtSCRouterIP.Text, ",", True)
                        strSQL &= CheckString(txtSCExtra1.Text, ",", True)
                        strSQL &= CheckString(txtSCExtra2.Text, ",", True)

                        strSQL &= V1ID & "," & V2ID & ","
                        strSQL &= CheckString(AlertTemplateSelector.AlertTemplateID, ",", True)
                        strSQL &= MaintenanceWindowSelector.WindowID & ","
                        strSQL &= CheckString(serializedVersion, ",", True)
                        strSQL &= modUtil.GetIDFromCombo(cbxGroup) & ","
                        strSQL &= modUtil.SimpleComboboxGetSelectedId(TicketCategoryComboBox).ToString() & ","
                        strSQL &= modUtil.GetIDFromCombo(cbxTemplate) & ")" 'Auditing
                        ' ExecuteSQLL's result is taken as the new row's LocationID. That value
                        ' feeds the audit entry and the plugin notifications, because m_LocationID
                        ' does not identify the inserted row.
                        Dim newLocationID = objDB.ExecuteSQLL(strSQL)
                        g_Audit.AuditAction(Me.Tag.ToString & "-" & Me.Text, 44, newLocationID, objDB, "")
                        ' Call all Plugins for new location
                        Try
                            For Each plugin As IClient In objPlugin.ClientPlugin
                                plugin.UpdateLocation(objPlugin.GetLocationInfo(newLocationID))
                            Next
                        Catch ex As Exception
                            'NOTHING
                        End Try
                        ' A new location has no existing node to rename, so the whole tree is
                        ' rebuilt instead.
                        FullTreeRefresh()
                End Select

                ' Reached after either branch completes. The button is disabled before the form
                ' closes, so the save cannot be triggered a second time.
                btnAddNew.Enabled = False
                Me.Close()
            Else
                MessageBox.Show("The location name can't be empty.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Any failure inside the save is only logged. Close is then never reached, so the form
            ' stays open with the user's edits intact.
            LogEvent(String.Format("Error saving location info: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Typing any name clears the warning colour and enables saving, without the Location_Modify
    ''' check that the other fields' handler applies. Clearing the name turns the box MistyRose but
    ''' leaves the save button as it was.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            With CType(sender, System.Windows.Forms.TextBox)
                If .Text.Length > 0 Then
                    .BackColor = System.Drawing.SystemColors.Window
                    btnCancel.Text = "Cancel"
                    btnAddNew.Enabled = True
                Else
                    .BackColor = System.Drawing.Color.MistyRose
                End If
            End With

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The target viewer is chosen by the selected tab's caption, so the captions "Visio #1" and
    ''' "Visio #2" must stay exactly as written here. Setting V1Loaded/V2Loaded is what makes the
    ''' SAVE branch upload the new file.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            If TabControlLocationSettings.SelectedTab.Text = "Visio #1" Then
                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return
                AxViewer1.SRC = OpenFileDialog1.FileName
                AxViewer1.Refresh()
                AxViewer1.Zoom = -1
                btnAddNew.Enabled = True
                V1Loaded = True
            ElseIf TabControlLocationSettings.SelectedTab.Text = "Visio #2" Then
                If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return
                AxViewer2.SRC = OpenFileDialog1.FileName
                AxViewer2.Refresh()
                AxViewer2.Zoom = -1
                btnAddNew.Enabled = True
                V2Loaded = True
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The viewer is emptied first, then the file it pointed to is deleted from disk, but only when
    ''' the diagram already has a stored ID above 0. A file the user picked but never saved (ID 0)
    ''' is left alone.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            If TabControlLocationSettings.SelectedTab.Text = "Visio #1" Then
                Dim TmpPath As String = AxViewer1.SRC
                AxViewer1.SRC = Nothing
                AxViewer1.Unload()
                If TmpPath IsNot Nothing Then
                    If V1ID > 0 Then
                        If IO.File.Exists(TmpPath) Then IO.File.Delete(TmpPath)
                    End If
                End If
                btnAddNew.Enabled = True
            ElseIf TabControlLocationSettings.SelectedTab.Text = "Visio #2" Then
                Dim TmpPath As String = AxViewer2.SRC
                AxViewer2.SRC = Nothing
                AxViewer2.Unload()
                If TmpPath IsNot Nothing Then
                    If V2ID > 0 Then
                        If IO.File.Exists(TmpPath) Then IO.File.Delete(TmpPath)
                    End If
                End If
                btnAddNew.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            ' The default file name joins the client and location names with no separator. For
            ' example, "Acme" and "HQ" give "AcmeHQ.csv", and "Not Selected" is substituted for a
            ' missing name.
            SaveFileDialog1.FileName = getClientName(m_ClientID, "Not Selected") & getLocationName(m_LocationID, "Not Selected") & ".csv"
            If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' The query joins computers with their adapters and processors for this location
                ' only. Grouping by computerid keeps one row per computer even when it has several
                ' adapters or processors.
                objDB.SaveAsCSV("Select c.ComputerID,c.Name ,c.AssetTag as `Asset Number`,l.name as Location," & _
                "n.mac as `MAC Address`,n.IPAddress as `IP Address`,n.adaptername as `Network Description`,p.CPU," & _
                "c.TotalMemory as `Memory`,c.OS as `Operating System`,clients.name as `Client Name`" & _
                " from computers c,locations l,clients, v_networkadapters n, v_processors p  where c.locationid=l.locationid and l.clientid=clients.clientid" & _
                " and n.computerid=c.computerid and p.computerid=c.computerid and l.locationid=" & m_LocationID & " group by c.computerid", _
                SaveFileDialog1.FileName, False)

            End If
        Catch

        End Try
    End Sub

    Private Sub btnMapQuest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapQuest.Click
        ' Address2 is added with a leading space only when present. For example, "12 Main St" plus
        ' "Apt 4" in Springfield gives "12 Main St Apt 4, Springfield, IL, 62701, USA". Without
        ' Address2 it gives "12 Main St, Springfield, …".
        Dim fmt As String = "{0}{1}, {2}, {3}, {4}, {5}"
        Dim address = String.Format(fmt, _
                                    txtAddress.Text, _
                                    If(String.IsNullOrEmpty(Address2TextBox.Text), "", " " & Address2TextBox.Text), _
                                    txtCity.Text, _
                                    txtState.Text, _
                                    txtZip.Text, _
                                    txtCountry.Text)
        Try
            ' The destination is this form's address. The starting address is read from the client
            ' whose ClientID is 1, and both parts are encoded with UrlPathEncode before going into
            ' the Google Maps directions link.
            objFrmMain.OpenWindow_Link("http://maps.google.com/maps?f=d&daddr=" & System.Web.HttpUtility.UrlPathEncode(address) & "&saddr=" & System.Web.HttpUtility.UrlPathEncode(objDB.GetValue("Select CONCAT(Address1,' ',Address2,',',City,',',State,' ',Zip,',',Country) From Clients Where ClientID=1", "-9999")), Nothing, False)
        Catch ex As Exception
            LogEvent(String.Format("Exception while opening directions to {0}: {1}", address, ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' The phone text is handed to the TAPI call request. Any exception, for example when no
    ''' telephony service answers, is swallowed, so the user sees nothing.
    ''' </summary>
    Private Sub btnPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPhone.Click
        Try
            With txtPhone
                Dim tmp As String = .Text
                LibWrap.tapiRequestMakeCall(tmp, Nothing, Nothing, Nothing)
                .Text = tmp
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress, txtPhone.KeyPress
        Try
            ' Digits, control keys such as Backspace, separators, whitespace and punctuation are
            ' let through, and every other key is marked handled so it never reaches the box. For
            ' example, "(555) 123-4567" can be typed but "x" cannot. Char.IsPunctuation is false
            ' for "+", so "+" is blocked.
            If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or Char.IsSeparator(e.KeyChar) Or Char.IsPunctuation(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Every editable field and selector shares this handler. A change enables saving only when the
    ''' user holds Location_Modify for this client.
    ''' </summary>
    Private Sub txtCompany_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged, txtZip.TextChanged, txtState.TextChanged, txtCity.TextChanged, txtFax.TextChanged, txtCountry.TextChanged, txtComment.TextChanged, txtPhone.TextChanged, txtSCDrive.TextChanged, txtSCExtra1.TextChanged, txtSCExtra2.TextChanged, txtSCPass.TextChanged, txtSCRouterIP.TextChanged, txtRouterPort.TextChanged, txtSCUser.TextChanged, cbxContact.SelectedIndexChanged, cbxGroup.SelectedIndexChanged, cbxPasswords.SelectedIndexChanged, cbxRouters.SelectedIndexChanged, MaintenanceWindowSelector.MaintenanceWindowChanged, AlertTemplateSelector.AlertTemplateChanged, cbxTemplate.SelectedIndexChanged, TicketCategoryComboBox.SelectedIndexChanged
        Try
            btnCancel.Text = "Cancel"
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Location_Modify, m_ClientID) Then
                btnAddNew.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Private Sub lvPasswords_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            With CType(sender, ListView)

                ' MenuItem14 is enabled here whenever the user holds Password_Add. The branch with
                ' no selection below disables it again.
                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Password_Add, m_ClientID) Then
                    MenuItem14.Enabled = True
                End If
                ' With several entries selected, only single-entry items are disabled. MenuItem14
                ' keeps whatever state the Password_Add check gave it.
                If .SelectedItems.Count > 1 Then
                    MenuItem13.Enabled = False
                    MenuItem16.Enabled = False
                    MenuItem17.Enabled = False
                    MenuItem18.Enabled = False
                    MenuItem19.Enabled = False
                ElseIf .SelectedItems.Count = 1 Then
                    ' With exactly one entry, MenuItem13 additionally needs Password_Modify, while
                    ' items 16 to 19 are enabled for anyone.
                    If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Password_Modify, m_ClientID) Then
                        MenuItem13.Enabled = True
                    End If
                    MenuItem16.Enabled = True
                    MenuItem17.Enabled = True
                    MenuItem18.Enabled = True
                    MenuItem19.Enabled = True
                Else
                    MenuItem13.Enabled = False
                    MenuItem14.Enabled = False
                    MenuItem16.Enabled = False
                    MenuItem17.Enabled = False
                    MenuItem18.Enabled = False
                    MenuItem19.Enabled = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub objPasswords_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles objPasswords.MenuItem_Click
        If Not TypeOf (sender) Is MenuItem Then
            Exit Sub
        End If
        Dim objMen As MenuItem = CType(sender, MenuItem)
        ' The reaction is keyed on the menu caption text, so renaming these captions elsewhere
        ' would silently stop the refresh.
        Select Case objMen.Text
            Case "Add Entry", "Delete Entry", "Edit Entry"
                ' The list is rebuilt after an add, edit or delete, keeping the current selection
                ' when that entry still exists.
                Dim prevID As Integer = modUtil.GetIDFromCombo(cbxPasswords)
                'Refresh Combobox with fresh data
                cbxPasswords.Items.Clear()
                ' Each entry holds display text and an ID separated by Chr(0), the pairing that
                ' GetIDFromCombo and FindInCombo work with. The placeholder carries ID 0.
                cbxPasswords.Items.Add("Not Selected " & Chr(0) & "0")
                cbxPasswords.Items.AddRange(objDB.GetValues("select convert(Concat(Title,CHAR(0),PasswordID) using latin1) From Passwords where clientid=" & m_ClientID & " ORDER BY Title").ToArray)
                ' A count of 1 means only the placeholder exists, so its label is changed while it
                ' keeps ID 0.
                If cbxPasswords.Items.Count = 1 Then
                    cbxPasswords.Items(0) = "No Passwords for Location " & Chr(0) & "0"
                End If
                ' FindInCombo is given prevID and 0. If the previous entry was deleted, the
                ' selection depends on how FindInCombo treats that 0.
                cbxPasswords.SelectedIndex = FindInCombo(cbxPasswords, prevID, 0)
        End Select
    End Sub
    ''' <summary>
    ''' Builds pipe-separated key=value pairs: BackupDir, BackupPass, BackupSize and finally
    ''' BackupFilter, which has no trailing pipe.
    ''' </summary>
    Public Function MakeBackupString() As String
        Dim Str As String = ""
        Str &= "BackupDir=" & txtBackupDir.Text & "|"
        Str &= "BackupPass=" & txtBackupPass.Text & "|"
        Str &= "BackupSize=" & txtBackupSize.Text & "|"
        Dim Filter As String = ""
        ' Only controls two levels below gbxExtensions are read, and each must be a CheckBox or
        ' the assignment throws. Direct children of the group box are never treated as checkboxes
        ' themselves.
        For Each con As Control In gbxExtensions.Controls()
            For Each con2 As Control In con.Controls
                Dim ckx As CheckBox = con2
                If ckx.Checked Then
                    ' Each checked box's caption is added followed by a comma. For example,
                    ' checking ".doc" and ".xls" gives "BackupFilter=.doc,.xls,", and checking
                    ' nothing gives "BackupFilter=".
                    Filter &= ckx.Text & ","
                End If
            Next
        Next
        Str &= "BackupFilter=" & Filter
        Return Str
    End Function
End Class
