' Backs the self-probing and inventory parts of the computer detail form. It loads a computer's
' SNMP access settings and collection template, lists collected SNMP values, processors and other
' inventory rows, saves the management address, switches power profiles, and deletes queued probe
' commands or received SNMP traps. Each list view is filled from an objDB query between a
' PrepareListView call and a FinishListView call. Methods share the computer id fields, the
' computersHash values and the two self-probe fill flags. FillSelfProbingTab sets the controls
' before it calls UpdateSelfProbingControls, and UpdateHardwareProcessors reads the SMBIOS version
' once before it fills each processor row.
Imports MireVia.modRemote
Imports MireVia.modCommands
Imports MireVia.modFunctions
Imports MireVia.modAdminTools
Imports MireVia.modBackupManagement
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports System.Data.SqlClient
Imports System.Management
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Win32
Imports System.IO
Imports System.Net.Sockets
Imports nsoftware.async
Imports MySql.Data.MySqlClient
Imports System.Linq
Imports System.Runtime.InteropServices

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    Delegate Sub SetStatusDelegate(ByVal cText As String)
    Delegate Sub SetCommandPromptDelegate(ByVal cText As String)
    Delegate Sub SetLastContactDateDelegate(ByVal cText As String)

#End Region

#Region "Controls"

#End Region


#Region "Get Computers Information"

#Region "SNMP"

    ''' <summary>
    ''' Turns the SNMP combo position into a version number (index 0 gives 1, index 2 gives 3). When
    ''' location settings are used, every field is disabled. Otherwise version 3 enables only the
    ''' user, key, reveal and method controls, and any other version enables only the community
    ''' name. With no selection the index is -1, so the version is 0 and the community name stays
    ''' enabled.
    ''' </summary>
    Private Sub UpdateSelfProbingControls()
        Dim snmpVerChosen As Integer = cbSelfProbeSnmpVersion.SelectedIndex + 1
        Dim v3Chosen = snmpVerChosen = 3
        cbSelfProbeSnmpVersion.Enabled = (Not cbSelfProbeUseLocationSettings.Checked)
        textBoxSelfProbingV1ComunityName.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso Not v3Chosen
        TextBoxSelfProbeV3UserName.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
        TextBoxSelfProbeV3AuthPassword.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
        TextBoxSelfProbeV3EncPassword.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
        checkBoxSelfProbeRevealPassword.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
        comboBoxSelfProbeAuthMethod.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
        comboBoxSelfProbeEncrMethod.Enabled = (Not cbSelfProbeUseLocationSettings.Checked) AndAlso v3Chosen
    End Sub

    ''' <summary>
    ''' The database part runs once per form, guarded by mFilledDatabasePortion. The
    ''' collected-values list is rebuilt on every call. While a fill is running,
    ''' mFillingSelfProbeTab makes any further call return at once.
    ''' </summary>
    Private Sub FillSelfProbingTab()
        If mFillingSelfProbeTab Then
            Return
        End If
        mFillingSelfProbeTab = True
        ' Save stays enabled only for users with Edit access to this computer. The check runs on
        ' every call, even when the database part is already loaded.
        If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Edit, ComputerID) = False Then
            btnSelfProbeSave.Enabled = False
        Else
            btnSelfProbeSave.Enabled = True
        End If
        Try
            If Not mFilledDatabasePortion Then
                comboBoxSelfProbeCollectionTemplate.DisplayMember = "TemplateName"
                comboBoxSelfProbeCollectionTemplate.ValueMember = "Id"
                ' Keeps only templates whose targets value has bit 2 set, sorted by name for the
                ' combo.
                Dim tmplDs As DataSet = objDB.ExecuteDataTable("SELECT Id, TemplateName FROM probecollectiontemplates WHERE (targets & 2) = 2 ORDER BY TemplateName")
                If tmplDs.Tables.Count > 0 Then
                    ' Each sentinel row goes in at position 0, so the one added second comes
                    ' first. The final order is Disable Collection (Id -1), then Use Default (Id
                    ' 0), then the real templates.
                    Dim desiredRow As DataRow = tmplDs.Tables(0).NewRow()
                    desiredRow.Item("Id") = 0
                    desiredRow.Item("TemplateName") = "<Use Default Template(s)>"
                    tmplDs.Tables(0).Rows.InsertAt(desiredRow, 0)
                    desiredRow = tmplDs.Tables(0).NewRow()
                    desiredRow.Item("Id") = -1
                    desiredRow.Item("TemplateName") = "<Disable Collection>"
                    tmplDs.Tables(0).Rows.InsertAt(desiredRow, 0)
                    comboBoxSelfProbeCollectionTemplate.DataSource = tmplDs.Tables(0)
                End If
                ' Returns one row's values keyed by column name. If nothing comes back, the SNMP
                ' and template controls keep their designer state, but the enable rules below
                ' still run.
                Dim infoDictionary As Hashtable = objDB.GetValuesTable("select SNMPCommunity,CollectionTemplate from computers where computerID = '" & m_intComputerID & "'", False)
                If infoDictionary Is Nothing Then
                Else
                    Dim snmpAccessString As String = infoDictionary.Item("SNMPCommunity").ToString()
                    ' An empty stored access string means the computer uses its location's SNMP
                    ' settings. Any other value is decoded into separate fields.
                    If snmpAccessString.Length = 0 Then
                        cbSelfProbeUseLocationSettings.Checked = True
                    Else
                        Dim snmpAccess As SnmpAccess = SnmpAccess.DecodeAccessString(snmpAccessString)
                        Try
                            cbSelfProbeUseLocationSettings.Checked = False
                            ' This is the reverse of the mapping in UpdateSelfProbingControls:
                            ' version 3 selects index 2.
                            cbSelfProbeSnmpVersion.SelectedIndex = snmpAccess.SnmpVersion - 1
                            Select Case snmpAccess.SnmpVersion
                                Case 1, 2
                                    textBoxSelfProbingV1ComunityName.Text = snmpAccess.CommunityName
                                Case 3
                                    TextBoxSelfProbeV3UserName.Text = snmpAccess.UserName
                                    TextBoxSelfProbeV3AuthPassword.Text = snmpAccess.AuthKey
                                    TextBoxSelfProbeV3EncPassword.Text = snmpAccess.EncryptKey
                                    ' The decoded auth and encryption method numbers are used
                                    ' directly as combo indexes, so the item order in both combos
                                    ' must match those numbers.
                                    comboBoxSelfProbeAuthMethod.SelectedIndex = snmpAccess.AuthMethod
                                    comboBoxSelfProbeEncrMethod.SelectedIndex = snmpAccess.EncryptMethod
                            End Select
                        Catch ex As Exception
                            LogEvent("Error in FillSelfProbingTab reverting SNMP ssettings: " & ex.Message)
                        End Try
                    End If
                    Try
                        ' The id is matched as a string against the template Id values. If nothing
                        ' matches, no item is selected and the fallback below applies.
                        comboBoxSelfProbeCollectionTemplate.SelectedValue = infoDictionary.Item("CollectionTemplate").ToString()
                    Catch ex As Exception
                        LogEvent("Error in FillSelfProbingTab setting collection template: " & ex.Message)
                    End Try
                    ' With the sentinel rows inserted, index 0 is Disable Collection. So a stored
                    ' template that is missing from the list shows as disabled collection.
                    If comboBoxSelfProbeCollectionTemplate.SelectedIndex = -1 Then comboBoxSelfProbeCollectionTemplate.SelectedIndex = 0
                End If
                ' Runs after the checkbox and version are set from the database, so the enabled
                ' state matches the loaded values.
                UpdateSelfProbingControls()
                mFilledDatabasePortion = True
            End If
            lvSNMPCollectedData.Items.Clear()
            Dim _ListViewState = PrepareListView(lvSNMPCollectedData)

            ' Newest entries come first because of the LastUpdate DESC order.
            Dim strSQL As String = "SELECT * FROM ComputerCollectedSnmp WHERE ComputerId = " & m_intComputerID & " ORDER BY LastUpdate DESC"
            Using dsProcs As DataSet = objDB.ExecuteDataTable(strSQL)
                Dim itmNew As ListViewItem = Nothing

                If dsProcs.Tables.Count > 0 Then
                    For Each row As DataRow In dsProcs.Tables(0).Rows
                        ' OIDKey becomes the item text, and the nine values after it are added in
                        ' a fixed order. The list view's columns must follow that same order.
                        itmNew = New ListViewItem(row.Item("OIDKey").ToString())
                        itmNew.SubItems.Add(row.Item("OIDName").ToString())
                        itmNew.SubItems.Add(row.Item("CollectedValue").ToString())
                        itmNew.SubItems.Add(row.Item("ValueAverage").ToString())
                        itmNew.SubItems.Add(row.Item("ValueCount").ToString())
                        itmNew.SubItems.Add(row.Item("ValueMin").ToString())
                        itmNew.SubItems.Add(row.Item("ValueMax").ToString())
                        itmNew.SubItems.Add(row.Item("ValueLast").ToString())
                        itmNew.SubItems.Add(row.Item("InterpretAs").ToString())
                        itmNew.SubItems.Add(row.Item("LastUpdate").ToString())
                        lvSNMPCollectedData.Items.Add(itmNew)
                    Next
                End If
            End Using
            FinishListView(_ListViewState, True)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillSelfProbingTab'.  Message: " & ex.Message)
        End Try
        mFillingSelfProbeTab = False
    End Sub

#End Region

    ''' <summary>
    ''' Reads the first inv_bios row for the computer and converts it to Decimal, then to Single.
    ''' Any failure gives 0, including no table, no row, a null value or non-numeric text. A caller
    ''' therefore sees 0 as the lowest version and shows dashes in every version-gated column.
    ''' </summary>
    Public Function GetSmbiosVersion(intComputerID As Integer) As Single
        Dim strSQL As String = "SELECT SMBiosVersion From inv_bios WHERE ComputerID=" & intComputerID
        Dim dsBios As DataSet = objDB.ExecuteDataTable(strSQL)
        Try
            GetSmbiosVersion = CSng(CDec(dsBios.Tables(0).Rows(0)("SMBiosVersion")))
        Catch ex As Exception
            GetSmbiosVersion = 0
        End Try
        Return GetSmbiosVersion
    End Function

    '^^^^ This Function is used to get the smbios verision of CComputer that we can use to sort how to insert the data into a listview.

    Public Sub UpdateProcessorsListView(row As DataRow, item As ListViewItem, smbiosVersion As Single)
        item.SubItems.Add(row("Enabled").ToString())
        item.SubItems.Add(row("ProcessorFamily").ToString())
        item.SubItems.Add(row("Socket").ToString())
        item.SubItems.Add(row("Manufacturer").ToString())
        item.SubItems.Add(row("Speed").ToString())

        ' The comparisons are strict. For example, version 2.0 shows dashes for the caches, and
        ' 2.3 shows caches, serial and part number but dashes for cores and the feature flags.
        If smbiosVersion > 2.0F Then
            item.SubItems.Add(row("L1Cache").ToString())
            item.SubItems.Add(row("L2Cache").ToString())
            item.SubItems.Add(row("L3Cache").ToString())
        Else
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
        End If

        If smbiosVersion > 2.2F Then
            item.SubItems.Add(row("SerialNumber").ToString())
            item.SubItems.Add(row("PartNumber").ToString())
        Else
            item.SubItems.Add("-")
            item.SubItems.Add("-")
        End If

        ' Only above 2.4 are the core, thread and flag columns read, and the five flag columns are
        ' shown as Boolean text.
        If smbiosVersion > 2.4F Then
            item.SubItems.Add(row("Cores").ToString())
            item.SubItems.Add(row("Threads").ToString())
            item.SubItems.Add(CBool(row("64bit")).ToString())
            item.SubItems.Add(CBool(row("DEP")).ToString())
            item.SubItems.Add(CBool(row("Virutalization")).ToString())
            item.SubItems.Add(CBool(row("PowerControl")).ToString())
            item.SubItems.Add(CBool(row("HardwareThread")).ToString())
        Else
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
        End If
    End Sub

    ''' <summary>
    ''' Clears and rebuilds both columns and items, so the 18 headers here must stay in line with
    ''' the subitems added by UpdateProcessorsListView.
    ''' </summary>
    Public Sub UpdateHardwareProcessors()
        lstProcessors.Columns.Clear()
        lstProcessors.Items.Clear()
        Dim _ListViewState = PrepareListView(lstProcessors)
        lstProcessors.Columns.Add("Name")
        lstProcessors.Columns.Add("CPU Enabled")
        lstProcessors.Columns.Add("Processor Family")
        lstProcessors.Columns.Add("Socket")
        lstProcessors.Columns.Add("Manufacturer")
        lstProcessors.Columns.Add("Speed")
        lstProcessors.Columns.Add("L1Cache")
        lstProcessors.Columns.Add("L2Cache")
        lstProcessors.Columns.Add("L3Cache")
        lstProcessors.Columns.Add("Serial Number")
        lstProcessors.Columns.Add("Part Number")
        lstProcessors.Columns.Add("Cores")
        lstProcessors.Columns.Add("Hardware Threads")
        lstProcessors.Columns.Add("64bit")
        lstProcessors.Columns.Add("DEP")
        lstProcessors.Columns.Add("HW Virtualization")
        lstProcessors.Columns.Add("Power Management")
        lstProcessors.Columns.Add("Hardware Threading")

        ' The inner join with cim_processorfamily leaves out any processor whose family id has no
        ' match, so such a processor never appears.
        Dim strSQL As String = "SELECT ComputerID, Name, Enabled," & _
            " cim_processorfamily.Value AS `ProcessorFamily`, Socket, Manufacturer," & _
            " Speed, L1Cache, L2Cache, L3Cache, SerialNumber, PartNumber, Cores, Threads," & _
            " 64bit, DEP, Virutalization, PowerControl, HardwareThread" & _
            " FROM inv_processor" & _
            " JOIN cim_processorfamily ON cim_processorfamily.id=inv_processor.family" & _
            " WHERE ComputerID=" & ComputerID
        Dim dsProcs = objDB.ExecuteDataTable(strSQL)

        Dim rows As DataRowCollection
        Try
            ' If the query returned no data set or no table, the method logs the failure and
            ' closes the list view state. It then returns with the headers shown and no rows.
            rows = dsProcs.Tables(0).Rows
        Catch
            LogEvent("Failed to query the database for SMBIOS processor information.")
            FinishListView(_ListViewState, True)
            Return
        End Try

        ' Looked up once and reused for every processor row, so all rows use the same column
        ' gating.
        Dim smbiosVersion As Single = GetSmbiosVersion(ComputerID)

        Dim row As DataRow

        For Each row In rows
            Dim itmNew As New ListViewItem(row("Name").ToString())
            lstProcessors.Items.Add(itmNew)
            UpdateProcessorsListView(row, itmNew, smbiosVersion)

            itmNew.Tag = row.Item(0).ToString() ' ComputerID - needed for Right-click removal
        Next
        FinishListView(_ListViewState, True)
    End Sub

    ''' <summary>
    ''' Table may be a bare table name or a complete statement that starts with select, in any case.
    ''' Column 0 is never shown but goes into each item's Tag. Column 1 becomes the item text, and
    ''' columns 2 and up become subitems. For example, ComputerID, Name, Size gives headers Name and
    ''' Size, item text from Name, one Size subitem and the ComputerID as Tag.
    ''' </summary>
    Public Sub FillNewInv(ByVal lst As ListView, ByVal Table As String)
        lst.Columns.Clear()
        lst.Items.Clear()
        Dim _ListViewState = PrepareListView(lst)
        Try
            If Not Table.ToLower.StartsWith("select") Then Table = "select * From " & Table
            Dim dsProcs As DataSet = objDB.ExecuteDataTable(Table)
            If (Not (dsProcs) Is Nothing) AndAlso dsProcs.Tables(0).Rows.Count > 0 Then
                For Each col As DataColumn In dsProcs.Tables(0).Columns
                    ' The header loop starts at ordinal 1 and the subitem loop at ordinal 2.
                    ' Together with the item text from column 1, that keeps one header per shown
                    ' value.
                    If col.Ordinal > 0 Then lst.Columns.Add(col.ColumnName, 110)
                Next
                For Each row As DataRow In dsProcs.Tables(0).Rows
                    Try
                        Dim itmNew As ListViewItem = lst.Items.Add(row.Item(1).ToString())
                        For Each col As DataColumn In dsProcs.Tables(0).Columns
                            If col.Ordinal > 1 Then
                                ' Only for the memory list: a row whose Bank is VM gets blank
                                ' cells for bank, form factor, widths and speed. Its Size comes
                                ' from the computer's TotalMemory value instead of the row.
                                If lst Is lstMemory Then
                                    If row.Item("Bank").ToString = "VM" Then
                                        Select Case col.ColumnName
                                            Case "Bank", "FormFactor", "TotalWidth", "DataWidth", "Speed"
                                                itmNew.SubItems.Add(" ")
                                            Case "Size"
                                                itmNew.SubItems.Add(computersHash("TotalMemory").ToString)
                                            Case Else
                                                itmNew.SubItems.Add(row.Item(col.ColumnName).ToString)
                                        End Select
                                    Else
                                        itmNew.SubItems.Add(row.Item(col.ColumnName).ToString)
                                    End If
                                Else
                                    itmNew.SubItems.Add(row.Item(col.ColumnName).ToString)
                                End If
                            End If
                        Next
                        itmNew.Tag = row(0).ToString ' ComputerID - needed for Right-click removal
                        ' A row that throws is skipped by the empty catch, so a bad row leaves the
                        ' list without it and does not stop the rest.
                        itmNew = Nothing
                    Catch ex As Exception
                    End Try
                Next
            Else
                ' An empty result still gets one Name column, so the list is not shown without
                ' headers.
                lst.Columns.Add("Name", 110)
            End If
            Try
                ' Wrapped so that a missing data set, when the query returned nothing, does not
                ' skip FinishListView below.
                dsProcs.Dispose()
            Catch
            End Try
            FinishListView(_ListViewState, True)
            dsProcs = Nothing
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillNewInv'.  Message: " & ex.Message)
            FinishListView(_ListViewState, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the management IP and port for this computer. A user without Edit access returns
    ''' silently. Any error is logged and the user is told the save failed.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Edit, m_intComputerID) Then Return
            Dim sqlQuery As String = "Update Computers Set ManagementIP=" & CheckString(txtManagementIP.Text, ",", True) & _
                "ManagementPort=" & CheckString(txtManagementPort.Text, " ", True) & _
                " Where ComputerID=" & m_intComputerID
            objdbfrm.Execute(sqlQuery)
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> Button2_Click'.  Message: " & ex.Message)
            MsgBox("The management address and port could not be saved.", vbOKOnly + vbCritical)
        End Try
    End Sub

    Private Sub cbxPowerProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxPowerProfile.SelectedIndexChanged
        Dim selectedPowerProfile As String
        Try
            ' Takes the text after the first Chr(0) in the selected item's string. If there is no
            ' Chr(0), IndexOf returns -1, so the whole string is used.
            selectedPowerProfile = cbxPowerProfile.SelectedItem.ToString.Substring(cbxPowerProfile.SelectedItem.ToString.IndexOf(Chr(0)) + 1)
            ' Nothing is sent when the selection equals the computer's current profile in
            ' computersHash.
            If selectedPowerProfile = computersHash("CurrentPwrProfile").ToString() Then Return
            ' Changing the profile needs Send Commands permission. Without it the user gets an
            ' access-denied message and no command is queued.
            If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.SendCommands, m_intComputerID) = False Then
                MsgBox("Access Denied, you must have Send commands permission", vbOKOnly + vbCritical)
                Return
            End If
            Dim cmdId As Integer
            ' The two commands are queued in this order, and cmdId is zeroed before the second call.
            modCommands.sendCommand(m_intComputerID, RemoteCommandIDs.Execute, "%Windir%\System32\PowerCfg.exe!!!/S " & selectedPowerProfile, -1, False, 0, "", False, False, False, 0, 0, "", "", cmdId)
            cmdId = 0
            ' After the power command, a system info resend is queued. Any exception in this
            ' handler, such as no selected item, is swallowed without a log entry.
            modCommands.sendCommand(m_intComputerID, RemoteCommandIDs.ResendSystemInfo, "", -1, False, 0, "", False, False, False, 0, 0, "", "", cmdId)
        Catch ex As Exception
        End Try
    End Sub

#Region "History Screen"

    Private Sub pnlHistoryGraphs_Resize(sender As Object, e As System.EventArgs) Handles pnlHistoryGraphs.Resize
        Try
            ' 509 is the width at which the spacer stops growing. Half of any extra width is added
            ' to a base of 24 using integer division. For example, a width of 709 gives 24 + 200 \
            ' 2 = 124, and any width of 509 or less gives 24.
            Dim intWidth As Integer = (pnlHistoryGraphs.Width - 509)
            If intWidth > 0 Then
                lblHistorySpacer.Width = 24 + (intWidth \ 2)
            Else
                lblHistorySpacer.Width = 24
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    Private Sub TabControl3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl3.SelectedIndexChanged
        ' The chat control is set up the first time the second tab is selected. Its Tag acts as an
        ' only-once marker, so later visits do not call Initialize again.
        If TabControl3.SelectedIndex = 1 AndAlso ltChat.Tag Is Nothing Then
            ltChat.Tag = "1"
            ltChat.Initialize()
        End If
    End Sub


#Region "Frame 5 - Remote ip"

    Private Sub txtLocalAddress_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLocalAddress.TextChanged

    End Sub

#End Region

#End Region

#Region "DHCP Configuration"

#Region "Local Variables"


#End Region
#End Region


#Region "Private Helper Methods"


    ''' <summary>
    ''' Determines if the current computer is running Linux.
    ''' </summary>
    ''' <returns><c>True</c> if the current computer os is running linux.</returns>
    Private Function IsLinux() As Boolean

        ' Matches linux anywhere in the OS text, ignoring case. A missing or null OS value throws,
        ' which is logged, and the method returns False.
        Try
            Return (computersHash("OS").ToString().ToLower().IndexOf("linux") > -1)
        Catch ex As Exception
            LogEvent("Error getting OS from hash:" + ex.Message)
        End Try
        Return False

    End Function


    ''' <summary>
    ''' Opens a separate, non-modal settings form for this probe. The form gets the current computer
    ''' id as ProbeID and the same objDB instance this form uses.
    ''' </summary>
    Private Sub ButtonProbeAdvancedFeatures_Click(sender As System.Object, e As System.EventArgs) Handles ButtonProbeAdvancedFeatures.Click
        Dim adv As New frmProbeAdvConfig
        adv.ProbeID = m_intComputerID
        adv.objDB = objDB
        adv.Show()
    End Sub

#End Region


#Region "File Transfer"

    ''' <summary>
    ''' Reloads the pending probe commands list.
    ''' </summary>
    Private Sub mnuPendingProbeCommands_Click(sender As System.Object, e As System.EventArgs)
        FillProbeCommandsTab()
    End Sub

    ''' <summary>
    ''' Deletes the selected probe commands one at a time, using the command id kept in each item's
    ''' Tag. Only items with status Waiting For Retrieval or Unknown can be removed. The first item
    ''' with any other status stops the loop, so items already deleted stay deleted and the Command
    ''' Removed line is not written.
    ''' </summary>
    Private Sub mnuProbeTempCMD_Click(sender As System.Object, e As System.EventArgs)
        Try
            If lstProbeCommands.SelectedItems.Count > 0 Then
                For Each lstItem As ListViewItem In lstProbeCommands.SelectedItems
                    If lstItem.SubItems(1).Text <> "Waiting For Retrieval" AndAlso lstItem.SubItems(1).Text <> "Unknown" Then
                        MessageBox.Show("You cannot remove a probe command after the probe has retrieved it.", "Cannot Remove Command", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                    objDB.SQLString = "DELETE FROM probecommands WHERE CmdId = " & CInt(lstItem.Tag)
                    ' The audit entry is written before the delete runs, so it is recorded even
                    ' when the delete affects no rows.
                    g_Audit.AuditAction("Command " & m_intComputerID, AuditActionTypes.RecordDeleted, CInt(lstItem.Tag.ToString), objDB, "")

                    ' The item leaves the list only when the database reports at least one deleted
                    ' row, so the list keeps matching the table.
                    If objDB.Execute(objDB.SQLString) > 0 Then
                        lstProbeCommands.Items.Remove(lstItem)
                    End If
                Next
                objFrmConsole.AddLine("Command Removed")
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> mnuPendingProbeCommands -> mnuProbeTempCMD'.  Message: " & ex.Message)
        End Try
    End Sub


#End Region

#Region "Received SNMP Traps"

    Private Sub mnuProbeSNMPTrapsReceived_Click(sender As System.Object, e As System.EventArgs)
        FillProbeSNMPTrapsReceivedTab()
    End Sub

    ''' <summary>
    ''' Deletes each selected received trap from the table. Each row is found by probe id plus the
    ''' text in subitems 1 to 3 and the time in subitem 4.
    ''' </summary>
    Private Sub mnuProbeTempSNMPTrapsReceived_Click(sender As System.Object, e As System.EventArgs)
        Try
            If lstSNMPTrapsReceived.SelectedItems.Count > 0 Then
                For Each lstItem As ListViewItem In lstSNMPTrapsReceived.SelectedItems
                    ' The three text values are escaped with MySqlHelper.EscapeString. The
                    ' displayed time is parsed back into a date and reformatted as yyyy-MM-dd
                    ' HH:mm:ss so it matches the stored RecTime. Text that cannot be parsed throws
                    ' and ends the loop through the catch below.
                    objDB.SQLString = "DELETE FROM probe_receivedsnmptraps WHERE ProbeId = '" & m_intComputerID & "'" & _
                                                                              " AND Oid = '" & MySqlHelper.EscapeString(lstItem.SubItems(1).Text) & "'" & _
                                                                              " AND TrapOid = '" & MySqlHelper.EscapeString(lstItem.SubItems(2).Text) & "'" & _
                                                                              " AND TrapValue = '" & MySqlHelper.EscapeString(lstItem.SubItems(3).Text) & "'" & _
                                                                              " AND RecTime = '" & CDate(lstItem.SubItems(4).Text).ToString("yyyy-MM-dd HH:mm:ss") & "'"
                    ' Just as with probe commands, the list item is removed only when at least one
                    ' row was deleted.
                    If objDB.Execute(objDB.SQLString) > 0 Then
                        lstSNMPTrapsReceived.Items.Remove(lstItem)
                    End If
                Next
                objFrmConsole.AddLine("SNMP Received Trap Removed")
            End If
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> mnuProbeSNMPTrapsReceived -> mnuProbeTempCMD'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected syslog entry's message by finding the column whose header is exactly Log
    ''' Message and copying that cell from the first selected item.
    ''' </summary>
    Private Sub llvSyslogLog_SelectItemChanged(Li As EvvaLin.Interfaces.ILabListView)
        Try
            ' Cleared first, so the box stays empty when there is no such column. It also stays
            ' empty when nothing is selected, because the exception that follows is logged.
            txtSyslogLogEvtDescription.Text = ""
            Dim intOptions() As Integer = New Integer(5) {}
            For Each c As ColumnHeader In Li.SelectedItems(0).ListView.Columns
                If c.Text = "Log Message" Then
                    txtSyslogLogEvtDescription.Text = Li.SelectedItems(0).SubItems(c.Index).Text
                End If
            Next
        Catch ex As Exception
            LogEvent("Error at 'frmOutput.vb -> FillProbeDisplay - llvSyslogLog.SelectItemChanged'.  Message: " & ex.Message)
        End Try
    End Sub


#End Region

End Class
