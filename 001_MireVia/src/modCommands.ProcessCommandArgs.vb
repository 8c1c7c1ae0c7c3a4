' Prepares a console command chosen by name, before anything else happens to it. Depending on the
' command, this means showing prompts and confirmations, changing database rows directly, or
' filling the argument array of the ByRef EvvaLinCommandArgs. ProcessCommandArgs picks a branch
' using the effective name, and reads the selection and context that the caller packed into LTA:
' ListItems, Sender, TargetForm, computerID and GroupID. Branches that finish the job themselves,
' or that are cancelled, return False. Branches that only gather input fall through to the closing
' Return True with LTA.CommandArguments set or left as it was. All branches share objdbCMD, the
' permission and audit globals, and module state such as SavedScript and bCommandSent. After a
' database change, the branch refreshes the form it came from so the view shows the new rows.
Option Strict Off
Option Explicit On

Imports System.IO
Imports EvvaLinCommon
Imports MireVia.modMain
Imports MireVia.modUtil
Imports MireVia.modServerCom
Imports MireVia.modListView
Imports MireVia.modMath
Imports MireVia.modDBaseHelper
Imports MireVia.modCommands

Partial Module modCommands

    ''' <summary>
    ''' The result has three outcomes. False means the branch handled the command itself or the user
    ''' cancelled. True means control reached the end of the Select or a branch returned early with
    ''' True, for example Schedule Task, or computerID 0 in the hotfix cases. A branch that collects
    ''' nothing, such as a blank InputBox, still returns True with CommandArguments left untouched.
    ''' If an exception is caught, the function ends without a Return statement, so Visual Basic
    ''' gives back the Boolean default, False.
    ''' </summary>
    Friend Function ProcessCommandArgs(ByRef LTA As EvvaLinCommandArgs, Optional ByVal CommandNameOverride As String = Nothing) As Boolean
        ' CommandNameOverride lets a caller reuse one branch under a different name. Only the
        ' Select uses the override. The "Add Blacklist" priority lookup and the error log still
        ' read LTA.CommandName.
        Dim target As String = If(CommandNameOverride Is Nothing, LTA.CommandName, CommandNameOverride)

        Try

            ' A name that matches no Case skips every branch and returns True without touching
            ' LTA.
            Select Case target
                Case "Export Script"
                    ' An empty path from saveFile means no file was chosen. Nothing is exported
                    ' and the function returns True.
                    Dim sFile As String = modUtil.saveFile("EvvaLin XML Expansion|*.xml|SQL File|*.sql", "")
                    If sFile.Length > 0 Then
                        ' The extension is compared in lower case, so "Scripts.XML" is packed as
                        ' an expansion. Any other name, including one without an extension, takes
                        ' the SQL export path.
                        If sFile.ToLower.EndsWith(".xml") Then
                            Dim SC As String = ""
                            ' Each selected row's Tag holds a script ID. For example, tags 12 and
                            ' 15 build "12,15,", and the trailing comma is trimmed before
                            ' buildExpansion gets the list.
                            For Each lvItem As ListViewItem In LTA.ListItems
                                SC &= lvItem.Tag.ToString & ","
                            Next
                            Dim LTBXPack As New _Expansion
                            LTBXPack.Name = "EvvaLin Script Expansion"
                            LTBXPack.Filename = sFile
                            LTBXPack.Extra = New ArrayList
                            ' Marking the expansion as PackedScript, with an empty Extra list, is
                            ' what makes buildExpansion treat the ID list as scripts to pack into
                            ' sFile.
                            LTBXPack.Type = _ExpansionType.PackedScript
                            modExpansion.buildExpansion(LTBXPack, SC.TrimEnd(","c))
                            LTBXPack = Nothing
                        Else
                            ' The flag is False only for the first script's ExportTable call and
                            ' True for every later one. Each call therefore knows whether it is
                            ' writing the first script into the same SQL file.
                            Dim bNotFirstScript As Boolean = False
                            For Each lvitem As ListViewItem In LTA.ListItems
                                objdbCMD.ExportTable("LT_Scripts", "ScriptID", lvitem.Tag.ToString, True, sFile, bNotFirstScript, "", "", "", "")
                                bNotFirstScript = True
                            Next

                        End If
                        ' The message is shown after either export path. No result from
                        ' buildExpansion or ExportTable is checked before it.
                        MsgBox("Export Successful", vbInformation)
                    End If
                Case "Create Script"
                    ' SavedScript is shared state that is created lazily. This branch only adds
                    ' steps and never clears the queue, so any steps already queued stay ahead of
                    ' the new ones.
                    If SavedScript Is Nothing Then
                        SavedScript = New Queue
                    End If
                    Dim fcs As String = ""
                    ' The IDs come from the selected items of the ListView that owns ListItems(0),
                    ' not from ListItems itself. ListItems therefore needs at least one element.
                    For Each lvItem As ListViewItem In LTA.ListItems(0).ListView.SelectedItems
                        fcs &= lvItem.Tag.ToString & ","
                    Next
                    ' The comma list goes straight into the IN clause. Selected tags 7 and 9 give
                    ' "CMDID in (7,9)".
                    Dim dsCMDSteps As DataSet = objdbCMD.ExecuteDataTable("Select Command,Parameters From Commands Where CMDID in (" & fcs.Trim(","c) & ")")
                    If dsCMDSteps IsNot Nothing AndAlso dsCMDSteps.Tables(0).Rows.Count > 0 Then
                        For Each cRow As DataRow In dsCMDSteps.Tables(0).Rows
                            ' Each returned row becomes one LTScriptStep built from its numeric
                            ' Command and its Parameters text, queued in the order the query
                            ' returned.
                            SavedScript.Enqueue(New LTScriptStep(CInt(cRow("Command")), cRow("Parameters").ToString))
                        Next
                    End If
                    ' The empty Catch also absorbs the error raised when ExecuteDataTable returned
                    ' Nothing, so a failed query does not abort the branch.
                    Try
                        dsCMDSteps.Dispose()
                    Catch
                    End Try
                    dsCMDSteps = Nothing

                    ' The script window opens only if something is queued. Either way, the branch
                    ' returns False because the script editor takes over from here.
                    If SavedScript.Count > 0 Then
                        objFrmMain.OpenWindow_Script(Nothing, Nothing, SaveScript)
                    End If
                    Return False
                Case "Edit Location"
                    ' frmImporter is reused as a single-choice location picker. Its caption,
                    ' button text and columns are changed, and its extra checkboxes are hidden.
                    Dim LocationForm As New frmImporter

                    LocationForm.Text = "Choose New Location"
                    LocationForm.Button1.Text = "Move"
                    ' PrepareListView returns saved list state. FinishListView restores it once
                    ' the rows are added, so the two calls must stay paired around the fill.
                    Dim ImporterCache As ListViewState = PrepareListView(LocationForm.lst)

                    LocationForm.lst.Columns.Clear()

                    LocationForm.lst.Columns.Add("ID")
                    LocationForm.lst.Columns.Add("Client")
                    LocationForm.lst.Columns.Add("Location")
                    LocationForm.lst.MultiSelect = False
                    LocationForm.chkAll.Visible = False
                    LocationForm.chkLocation.Visible = False
                    ' With SingleCheck set, and MultiSelect turned off above, the dialog yields at
                    ' most one checked location.
                    LocationForm.SingleCheck = True
                    LocationForm.chkLocation.Visible = False

                    ' The left join keeps locations that have no client, showing an empty client
                    ' name. Rows are sorted by client name and then by location name.
                    Dim dsLocations As DataSet = objdbCMD.ExecuteDataTable("Select LocationID as ID, Clients.Name as `ClientName`,Locations.Name From Locations Left Join Clients Using (ClientID) Order by Clients.Name,Locations.Name")
                    If dsLocations IsNot Nothing AndAlso dsLocations.Tables(0).Rows.Count > 0 Then
                        For Each dRow As DataRow In dsLocations.Tables(0).Rows
                            With LocationForm.lst.Items.Add(dRow("ID").ToString)
                                .SubItems.Add(dRow("ClientName").ToString)
                                .SubItems.Add(dRow("Name").ToString)
                                .Tag = dRow("ID").ToString
                            End With
                        Next
                    Else
                        ' When there are no locations to pick from, the form is disposed and the
                        ' command is dropped with False.
                        LocationForm.Dispose()
                        Return False
                    End If
                    FinishListView(ImporterCache, True)

                    If LocationForm.ShowDialog(objFrmMain) = System.Windows.Forms.DialogResult.OK Then
                        ' Only the first checked item is used, and its Tag (the LocationID)
                        ' becomes the only argument. If OK is pressed with nothing checked,
                        ' CommandArguments is left as it was and the function returns True.
                        For Each lvItem As ListViewItem In LocationForm.lst.CheckedItems
                            LTA.CommandArguments = New String(0) {}
                            LTA.CommandArguments(0) = lvItem.Tag.ToString
                            Exit For
                        Next
                    Else
                        LocationForm.Dispose()
                        Return False
                    End If
                    LocationForm.Dispose()
                    LocationForm = Nothing
                Case "Delete PC"


                    ' The SQL expression yields 0 when lastcontact is later than three days ago,
                    ' so "0" selects the stronger warning. Any other answer, including the "-9999"
                    ' fallback, takes the ordinary confirmation below.
                    If objdbCMD.GetValue("SELECT DATE_ADD(NOW(), INTERVAL -3 DAY)>lastcontact FROM computers Where ComputerID=" & LTA.computerID, "-9999") = "0" Then
                        If MessageBox.Show("Delete Online Computer?", "This Computer has contacted the server in the last 3 days. Are you sure you want to delete it?", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                            Return False
                        End If
                    ElseIf MessageBox.Show("Delete Computer?", "Delete this Computer?", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Return False
                    End If

                    LTA.CommandArguments = New String(0) {}

                    ' The deletion reason defaults to the CCComputerDeletion setting. Whatever
                    ' text InputBox returns is stored without checking it.
                    LTA.CommandArguments(0) = modMainHelper.InputBox("Reason for deletion", "Reason", objConfig.Prop("CCComputerDeletion", "Computer has been retired"), " "c, Nothing)

                Case "Set SSD Drive"
                    ' Each selected drive row's Tag is its DriveID, and each drive is updated by
                    ' its own UPDATE statement.
                    For Each lvItem As ListViewItem In LTA.ListItems
                        objdbCMD.Execute("Update Drives SET SSD=1 where DriveID=" & lvItem.Tag.ToString)
                    Next
                    ' Only a frmOutput target has its drive list reloaded. The flag change is
                    ' written either way, and the branch returns False because no agent command is
                    ' needed.
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).fillDrives()
                    End If
                    Return False
                Case "Unset SSD Drive"
                    For Each lvItem As ListViewItem In LTA.ListItems
                        objdbCMD.Execute("Update Drives SET SSD=0 where DriveID=" & lvItem.Tag.ToString)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).fillDrives()
                    End If
                    Return False
                Case "Set Internal Drive"
                    For Each lvItem As ListViewItem In LTA.ListItems
                        ' Internal is wrapped in backticks so MySQL reads it as a column name. The
                        ' flow is otherwise the same as the SSD branches above.
                        objdbCMD.Execute("Update Drives SET `Internal`=1 where DriveID=" & lvItem.Tag.ToString)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).fillDrives()
                    End If
                    Return False
                Case "Unset Internal Drive"
                    For Each lvItem As ListViewItem In LTA.ListItems
                        objdbCMD.Execute("Update Drives SET `Internal`=0 where DriveID=" & lvItem.Tag.ToString)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).fillDrives()
                    End If
                    Return False
                Case "Set Maintenance Mode"
                    Dim Import As Form
                    Dim objtf As ucMaintenance_TimeFrame

                    ' The time-frame form is built with both arguments zero. The controls are then
                    ' looked up by name, so renaming objTimeFrame, pnlDays, pnlTimeFrame or
                    ' dtpStartTime in that form silently skips this setup.
                    Import = getMaintenanceTimeFrameForm(0, 0)
                    ' If the form has no objTimeFrame control, no dialog is shown. The form is
                    ' disposed at the end of the Case and the function returns True without
                    ' arguments.
                    If Import.Controls.Item("objTimeFrame") IsNot Nothing Then
                        objtf = Import.Controls.Item("objTimeFrame")
                        ' The form is shrunk by the days panel's height before that panel is
                        ' hidden, so the dialog does not keep an empty gap.
                        Import.Height = Import.Height - objtf.Controls.Item("pnlDays").Height
                        objtf.Controls.Item("pnlDays").Visible = False
                        ' The start picker is switched to the standard time format without up-down
                        ' buttons. Only a single start moment is chosen here.
                        With DirectCast(objtf.Controls.Item("pnlTimeFrame").Controls.Item("dtpStartTime"), DateTimePicker)
                            .CustomFormat = ""
                            .ShowUpDown = False
                            .Format = DateTimePickerFormat.Time
                        End With
                        ' Any dialog result other than Cancel, not only OK, is taken as
                        ' acceptance.
                        If Import.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                            LTA.CommandArguments = New String(2) {}
                            ' The start time is converted with ToServerDate before formatting. For
                            ' example, a converted value of 2:05:09 PM on the picker's date is
                            ' written as "yyyy-MM-dd 14:05:09".
                            LTA.CommandArguments(0) = ToServerDate(DirectCast(objtf.Controls.Item("pnlTimeFrame").Controls.Item("dtpStartTime"), DateTimePicker).Value).ToString("yyyy-MM-dd HH:mm:ss")
                            LTA.CommandArguments(1) = objtf.Duration.ToString
                            LTA.CommandArguments(2) = objtf.Mode.ToString

                            ' The rows are inserted here only when the sender is a ListView hosted
                            ' in a LabListView, because the ComputerIDs come from its
                            ' "Hidden_ComputerID" subitem. Any other sender keeps the three
                            ' arguments and returns True.
                            If TypeOf LTA.Sender Is ListView AndAlso TypeOf DirectCast(LTA.Sender, ListView).Parent Is LabListView Then
                                For Each lvItem As ListViewItem In DirectCast(LTA.Sender, ListView).SelectedItems
                                    ' On a duplicate key, the stored Mode is merged with the new
                                    ' one. If either is 4, the result is 4. If one is 1 and the
                                    ' other is 2, the result is 4. Otherwise the new Mode wins.
                                    ' For example, stored 1 plus new 2 gives 4, and stored 1 plus
                                    ' new 1 gives 1. TimeStart and Durration always take the new
                                    ' values.
                                    objdbCMD.SQLString = "insert Into maintenancemode (ComputerID,TimeStart,`Durration`,`Mode`,UserID) VALUES(" & CheckString(lvItem.SubItems("Hidden_ComputerID").Tag.ToString, ",", True) & CheckString(LTA.CommandArguments(0), ",", True) & CheckString(LTA.CommandArguments(1), ",", True) & CheckString(LTA.CommandArguments(2), ",", True) & "0) On Duplicate Key UPDATE `Mode`=IF(VALUES(`Mode`)=4 OR `Mode`=4,4,IF((VALUES(`Mode`)=1 AND `Mode`=2) OR (VALUES(`Mode`)=2 AND `Mode`=1),4,VALUES(`Mode`))), TimeStart=Values(TimeStart), `Durration`=Values(`Durration`)"
                                    objdbCMD.Execute(objdbCMD.SQLString)

                                    ' One audit entry per computer records the server-time start
                                    ' and the duration.
                                    g_Audit.AuditAction(LTA.CommandArguments(0) & " " & LTA.CommandArguments(1), AuditActions.SetMaintenance, CInt(lvItem.SubItems("Hidden_ComputerID").Tag), objdbCMD, "")
                                Next
                                ' The LabListView is reloaded once, after all rows are written,
                                ' and the form is disposed before the early False.
                                DirectCast(DirectCast(LTA.Sender, ListView).Parent, LabListView).RefreshList()
                                Import.Dispose()
                                Return False
                            End If
                            ' Reached only when the sender is not a LabListView list. The
                            ' arguments stay in LTA and flow continues to the shared
                            ' Import.Dispose and Return True.
                            objtf = Nothing
                        Else
                            objtf = Nothing
                            Import.Dispose()
                            Return False
                        End If
                        objtf = Nothing
                    End If
                    Import.Dispose()
                Case "Clear Maintenance Mode"
                    ' The Hidden_ComputerID subitem only exists on LabListView lists. From any
                    ' other sender the branch does nothing and returns True.
                    If TypeOf LTA.Sender Is ListView AndAlso TypeOf DirectCast(LTA.Sender, ListView).Parent Is LabListView Then
                        For Each lvItem As ListViewItem In DirectCast(LTA.Sender, ListView).SelectedItems
                            objdbCMD.Execute("delete from maintenancemode where ComputerID=" & lvItem.SubItems("Hidden_ComputerID").Tag.ToString)
                            g_Audit.AuditAction("", AuditActions.ClearMaintenance, CInt(lvItem.SubItems("Hidden_ComputerID").Tag), objdbCMD, "")
                        Next
                        DirectCast(DirectCast(LTA.Sender, ListView).Parent, LabListView).RefreshList()
                        Return False
                    End If
                Case "Delete Alert"
                    ' Alert deletion only works on a ListView sender. For anything else, the
                    ' branch falls through and returns True.
                    If TypeOf LTA.Sender Is ListView Then
                        Dim objAList As ListView = DirectCast(LTA.Sender, ListView)
                        ' With more than one row selected, one general confirmation is shown.
                        ' Otherwise the prompt names the single selected row's source and agent,
                        ' so exactly one row must be selected in that case.
                        If objAList.SelectedItems.Count > 1 Then
                            If MessageBox.Show("Delete these Alerts?", "Delete these Alert?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then
                                Return False
                            End If
                        Else
                            ' When the Alert Source text contains a NUL character, only the part
                            ' before it is shown. For example, "Disk" followed by NUL and more
                            ' text is displayed as "Disk".
                            If objAList.SelectedItems(0).SubItems.Item("Alert Source").Text.IndexOf(Chr(0)) > -1 Then
                                If MessageBox.Show("Delete " & objAList.SelectedItems(0).SubItems.Item("Alert Source").Text.Substring(0, objAList.SelectedItems(0).SubItems.Item("Alert Source").Text.IndexOf(Chr(0))) & " for " & objAList.SelectedItems(0).SubItems.Item("Agent Name").Text & "?", "Delete this Alert?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then
                                    Return False
                                End If

                            Else
                                If MessageBox.Show("Delete " & objAList.SelectedItems(0).SubItems.Item("Alert Source").Text & " for " & objAList.SelectedItems(0).SubItems.Item("Agent Name").Text & "?", "Delete this Alert?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK Then
                                    Return False
                                End If

                            End If
                        End If
                        For Each lvItem As ListViewItem In objAList.SelectedItems
                            ' A SystemAdmin deletes any alert by its ID. Other users are limited
                            ' to alerts on a nonzero ComputerID for which their UserSec row has
                            ' bit 32768 set in Permission.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
                                objdbCMD.SQLString = "delete from alerts where AlertID = " & CInt(lvItem.Tag)
                            Else
                                objdbCMD.SQLString = "delete from alerts where AlertID = " & CInt(lvItem.Tag) & " And ComputerID<>0 And ComputerID in (Select ComputerID From UserSec Where UserID=" & g_Permissions.User.UserID & " and (Permission & 32768) = 32768)"
                            End If
                            objdbCMD.Execute(objdbCMD.SQLString)
                        Next
                        ' SelectedItems.Count is read after the deletes but before any refresh, so
                        ' it is the number of rows attempted, not the number actually removed.
                        g_Audit.AuditAction("Alerts Deleted " & objAList.SelectedItems.Count, AuditActions.Delete, 0, objdbCMD, "")
                        objFrmConsole.AddLine(objAList.SelectedItems.Count & " Alert(s) Deleted")
                        If TypeOf objAList.FindForm Is frmAlerts Then
                            With DirectCast(objAList.FindForm, frmAlerts)
                                ' BeginInvoke posts getAlerts onto the alerts form's UI thread.
                                ' The reload therefore runs after this handler returns, not in the
                                ' middle of it.
                                Dim Pull As New frmAlerts.GetAlertsDelegate(AddressOf .getAlerts)
                                .BeginInvoke(Pull)
                            End With
                        End If
                        ' On a HUD, the refresh depends on which control is active. A LabListView
                        ' is reloaded, and a ucHUDItem is started again.
                        If TypeOf LTA.TargetForm Is frmHUD Then
                            If TypeOf LTA.TargetForm.ActiveControl Is LabListView Then
                                DirectCast(LTA.TargetForm.ActiveControl, LabListView).RefreshList()
                            ElseIf TypeOf LTA.TargetForm.ActiveControl Is ucHUDItem Then
                                DirectCast(LTA.TargetForm.ActiveControl, ucHUDItem).StartControl()
                            End If
                        End If
                        objAList = Nothing
                        Return False
                    End If
                Case "Delete All"
                    If TypeOf LTA.Sender Is ListView Then
                        Dim objAList As ListView = DirectCast(LTA.Sender, ListView)
                        ' iCompID serves two purposes here. It is the target computer, and after
                        ' the delete it selects the console and audit text: greater than 0 for one
                        ' agent, 0 for the whole system, and -1 for several agents.
                        Dim iCompID As Integer = 0
                        If objAList.SelectedItems.Count = 1 Then
                            If (MessageBox.Show("Delete ALL of the Alerts for " & objAList.SelectedItems(0).SubItems.Item("Agent Name").Text & "?", "Delete All Alerts?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK) Then Return False
                            ' A Hidden_ComputerID tag that fails to parse gives ComputerID 0 in
                            ' the DELETE.
                            If Not Integer.TryParse(objAList.SelectedItems(0).SubItems("Hidden_ComputerID").Tag.ToString, iCompID) Then
                                iCompID = 0
                            End If
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
                                objdbCMD.SQLString = "delete from alerts where ComputerID=" & iCompID
                            Else
                                objdbCMD.SQLString = "delete from alerts where ComputerID=" & iCompID & " And ComputerID<>0 And ComputerID in (Select ComputerID From UserSec Where UserID=" & g_Permissions.User.UserID & " and (Permission & 32768) = 32768)"
                            End If
                        ElseIf objAList.SelectedItems.Count > 1 Then
                            If (MessageBox.Show("Delete ALL of the Alerts for these computers?", "Delete All Alerts?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK) Then Return False
                            ' The IDs are deduplicated, so several alert rows for one computer add
                            ' that ID once. For example, rows for computers 5, 5 and 8 give "in
                            ' (5,8)".
                            Dim compIDs As ArrayList = New ArrayList()

                            For Each lvItem As ListViewItem In objAList.SelectedItems
                                If Not Integer.TryParse(lvItem.SubItems("Hidden_ComputerID").Tag.ToString, iCompID) Then
                                    iCompID = 0
                                End If
                                If Not compIDs.Contains(CStr(iCompID)) Then
                                    compIDs.Add(CStr(iCompID))
                                End If
                            Next

                            ' The ArrayList is copied into a String array so String.Join can build
                            ' the IN list.
                            Dim ComputerIDs(compIDs.Count - 1) As String
                            compIDs.CopyTo(ComputerIDs)

                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
                                objdbCMD.SQLString = "delete from alerts where ComputerID in (" & String.Join(",", ComputerIDs) & ") "
                            Else
                                objdbCMD.SQLString = "delete from alerts where ComputerID in (" & String.Join(",", ComputerIDs) & ")  And ComputerID<>0 And ComputerID in (Select ComputerID From UserSec Where UserID=" & g_Permissions.User.UserID & " and (Permission & 32768) = 32768)"
                            End If
                            iCompID = -1

                            compIDs = Nothing
                            ComputerIDs = Nothing

                        ElseIf objAList.SelectedItems.Count = 0 Then
                            ' With nothing selected, the scope is every alert. Non-admins are
                            ' still limited to their permitted computers.
                            If (MessageBox.Show("Delete ALL of the Alerts in the system?", "Delete All Alerts?", MessageBoxButtons.OKCancel) <> Windows.Forms.DialogResult.OK) Then Return False
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SystemAdmin) Then
                                objdbCMD.SQLString = "delete from alerts "
                            Else
                                objdbCMD.SQLString = "delete from alerts where ComputerID<>0 And ComputerID in (Select ComputerID From UserSec Where UserID=" & g_Permissions.User.UserID & " and (Permission & 32768) = 32768)"
                            End If
                        End If
                        ' A single Execute runs whichever statement the selection count produced
                        ' above.
                        objdbCMD.Execute(objdbCMD.SQLString)
                        If iCompID > 0 Then
                            objFrmConsole.AddLine("All Alerts for " & objAList.SelectedItems(0).SubItems.Item("Agent Name").Text & " Deleted")
                            g_Audit.AuditAction("All Alerts Deleted for " & objAList.SelectedItems(0).SubItems.Item("Agent Name").Text & " by " & objConfig.Username, AuditActions.Delete, iCompID, objdbCMD, "")
                        ElseIf iCompID = 0 Then
                            objFrmConsole.AddLine("All Alerts have been Deleted")
                            g_Audit.AuditAction("All Alerts have been Deleted by " & objConfig.Username, AuditActions.Delete, iCompID, objdbCMD, "")
                        ElseIf iCompID = -1 Then
                            objFrmConsole.AddLine("All Alerts for multiple Agents have been Deleted")
                            g_Audit.AuditAction("All Alerts for Multiple Agents have been Deleted by " & objConfig.Username, AuditActions.Delete, iCompID, objdbCMD, "")
                        End If
                        iCompID = 0
                        If TypeOf objAList.FindForm Is frmAlerts Then
                            With DirectCast(objAList.FindForm, frmAlerts)
                                Dim Pull As New frmAlerts.GetAlertsDelegate(AddressOf .getAlerts)
                                .BeginInvoke(Pull)
                            End With
                        End If
                        objAList = Nothing
                        Return False
                    End If
                Case "Uninstall EvvaLin"
                    ' Only a Yes lets the command go on, with no arguments.
                    If MsgBox("Uninstall the Evvalin Agent?", vbYesNo) <> vbYes Then Return False
                Case "Delete Scheduled Report"
                    If MsgBox("Delete these Scheduled Reports?", vbYesNo) <> vbYes Then Return False
                    For Each lvItem As ListViewItem In LTA.ListItems
                        ' Only tags that are numeric and greater than zero are deleted. This
                        ' branch does not return False, so after refreshing it reaches Return
                        ' True.
                        If IsNumeric(lvItem.Tag) AndAlso CInt(lvItem.Tag) > 0 Then
                            objdbCMD.Execute("Delete From reportscheduler Where ScheduleID=" & lvItem.Tag.ToString)
                        End If
                    Next
                    ' Both form types are checked because this action can be started from a data
                    ' view or from the report scheduler list.
                    If TypeOf LTA.TargetForm Is frmDataView Then
                        DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                    End If

                    If TypeOf LTA.TargetForm Is frmReport Then
                        DirectCast(LTA.TargetForm, frmReport).fillLabListViewReportSchedule()
                    End If
                ' The tip is shown once, if the user has not already seen it. Its return value is
                ' ignored, and the command continues to Return True.
                Case "btnLabVnc"
                    If Not modTips.ShowTipToUser("DoVNC1", My.Resources.tipDoVNC1) Then
                    End If
                Case "Set WSUS Server Address"
                    LTA.CommandArguments = New String(0) {}
                    ' The WSUS address is stored even when it is empty, since no check is made on
                    ' the InputBox result.
                    LTA.CommandArguments(0) = modMainHelper.InputBox("Enter Windows Software Update Server(WSUS) address.", "Set WSUS Server", "", " "c, Nothing)
                Case "Deploy all Security Patches", "Deploy all Patches", "Deploy Approved Patches"
                    If MsgBox("Run Patch Deployment on this computer?", vbYesNo) <> MsgBoxResult.Yes Then Return False
                Case "FastTalk", "FasTalk"
                    modTips.ShowTipToUser("FasTalk", My.Resources.tipFasTalk)
                Case "LabVNC"
                    If Not modTips.ShowTipToUser("DoVNC1", My.Resources.tipDoVNC1) Then
                    End If
                Case "Reboot", "Reboot to Safemode", "Last Known Good", "Reboot to Safemode Command Prompt"
                    Dim sMsg As String = "Issue Reboot Command?"
                    ' A shift-click issues the reboot variants without asking.
                    If Not LTA.ShiftClicked Then
                        If MsgBox(sMsg, vbYesNo) <> MsgBoxResult.Yes Then Return False
                    End If
                Case "Shutdown"
                    Dim sMsg As String = "Issue Shutdown Command?"
                    If Not LTA.ShiftClicked Then
                        If MsgBox(sMsg, vbYesNo) <> MsgBoxResult.Yes Then Return False
                    End If
                Case "Download File From ElnoLin"
                    ' When the ElnoLin Transfer folder can be reached, the user browses for the
                    ' file. Otherwise the user types its name.
                    If Directory.Exists(objConfig.Main.Item("ElnoLin").ToString & "\Transfer") Then
                        Dim sF As New OpenFileDialog()
                        sF.InitialDirectory = objConfig.Main.Item("ElnoLin").ToString & "\Transfer"
                        sF.Multiselect = False
                        ' The dialog result is not checked. A cancelled dialog leaves FileName
                        ' empty, which fails the prefix test below and shows the message.
                        sF.ShowDialog()
                        ' The prefix includes the trailing backslash and is compared in lower
                        ' case. A file in a sibling folder such as "Transfer2" is therefore
                        ' rejected, and case differences in the path are accepted.
                        If sF.FileName.ToLower.StartsWith((objConfig.Main.Item("ElnoLin").ToString & "\Transfer\").ToLower) Then
                            ' The kept path is relative to the Transfer folder and starts with a
                            ' backslash. With ElnoLin "X:\LT", picking "X:\LT\Transfer\sub\a.zip"
                            ' gives "\sub\a.zip".
                            Dim sFile As String = sF.FileName.Substring((objConfig.Main.Item("ElnoLin").ToString & "\Transfer").Length)
                            If sFile <> "" AndAlso sFile IsNot Nothing Then
                                LTA.CommandArguments = New String(0) {}
                                LTA.CommandArguments(0) = sFile
                            End If
                        Else
                            MsgBox("The file selected is not in the " & objConfig.Main.Item("ElnoLin").ToString & "\Transfer Directory", MsgBoxStyle.Critical)
                        End If
                    Else
                        ' The typed name is sent as entered. It does not get the leading backslash
                        ' that the browse path produces.
                        Dim sVal As String = modMainHelper.InputBox("Enter the name of the file in the transfer Folder to send.", "", "", " "c, Nothing)
                        If sVal <> "" AndAlso sVal IsNot Nothing Then
                            LTA.CommandArguments = New String(0) {}
                            LTA.CommandArguments(0) = sVal
                        End If
                    End If
                Case "Download File From Address"
                    ' The CCDownloadFileURL setting supplies the starting text. A clipboard value
                    ' can replace it.
                    Dim sDef As String = objConfig.Prop("CCDownloadFileURL", "http://www.vendor.example/someFile.zip")
                    Dim sClip As String = GetClipboardText()
                    If sClip.IndexOf("http://") <> -1 Then
                        sDef = sClip
                    End If
                    sDef = modMainHelper.InputBox("Enter a URL to the file you wish the remote PC to download.", "URL to Download?", sDef, " "c, Nothing)
                    If sDef <> "" AndAlso sDef IsNot Nothing Then
                        Dim strFile As String = Path.GetFileName(sDef)
                        If strFile <> "" AndAlso strFile IsNot Nothing Then
                            Dim sFile As String = modMainHelper.InputBox("Enter Remote Filename to SaveAs.", "Remote File?", strFile, " "c, Nothing)
                            If sFile <> "" AndAlso sFile IsNot Nothing Then
                                ' The argument order is fixed: (0) the remote file name to save
                                ' as, then (1) the URL.
                                LTA.CommandArguments = New String(1) {}
                                LTA.CommandArguments(0) = sFile
                                LTA.CommandArguments(1) = sDef
                            End If
                        End If
                    End If
                Case "Find a File"
                    ' Both prompts are always shown. Arguments are set only when both the search
                    ' path and the file name are non-empty, with the path first.
                    Dim sF As String = modMainHelper.InputBox("Enter the Search Path of the file to find.", "Search Path?", "c:\", " "c, Nothing)
                    Dim sV As String = modMainHelper.InputBox("Name of File to Search for?", "File Name?", "", " "c, Nothing)
                    If sV <> "" AndAlso sF <> "" Then
                        LTA.CommandArguments = New String(1) {}
                        LTA.CommandArguments(0) = sF
                        LTA.CommandArguments(1) = sV
                    End If
                Case "Run a Program"
                    Dim sVal As String = modMainHelper.InputBox("Enter the full path and exe to run on the selected users Desktop." & vbCrLf & "Ex.( C:\Windows\notepad.exe )", "Enter .EXE to run", "", " "c, Nothing)
                    If sVal <> "" AndAlso sVal IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sVal
                    End If
                Case "Send Message"
                    Dim sVal As String = modMainHelper.InputBox("Enter a message to send.", "Message", "", " "c, Nothing)
                    If sVal <> "" Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sVal
                    End If
                Case "Force Windows Update"
                    Dim sVal As String = modMainHelper.InputBox("Force windows update to run in the next five minutes and set it to auto install." & vbCrLf & "Enter Software Update Servers(SUS) address or leave it windowsupdate.microsoft.com for the default.", "Force windows update", "windowsupdate.microsoft.com", " "c, Nothing)
                    If sVal <> "" Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sVal
                    End If
                Case "Schedule Task"
                    ' frmTask is opened as the scheduling dialog. It is parented to the target
                    ' form when there is one, otherwise to the main window.
                    Dim ScheduleTask As New frmTask(0)
                    Dim objParent As Form = objFrmMain
                    If LTA.TargetForm IsNot Nothing Then
                        objParent = LTA.TargetForm
                    End If

                    If ScheduleTask.ShowDialog(objParent) = System.Windows.Forms.DialogResult.OK Then
                        LTA.CommandArguments = New String(0) {}
                        ' The run time is converted to UTC and written as HHmmss inside a fixed
                        ' wildcard pattern. For example, command "calc|x" at 14:30:00 UTC with
                        ' Repeat on and Desktop off gives
                        ' "calcx|********143000.000000-000|True|<WeekDays>|False|". The pipes are
                        ' stripped from the command because "|" separates the fields.
                        LTA.CommandArguments(0) = ScheduleTask.txtCommand.Text.Replace("|", "") & "|********" & ScheduleTask.dtpNextRun.Value.ToUniversalTime.ToString("HHmmss") & ".000000-000|" & IIf(ScheduleTask.chkRepeat.Checked, "True", "False") & "|" & ScheduleTask.WeekDays & "|" & IIf(ScheduleTask.chkDesktop.Checked, "True", "False") & "|"
                    End If
                    ScheduleTask.Close()
                    ScheduleTask.Dispose()

                    ScheduleTask = Nothing
                    ' The result is always True, even when the dialog is cancelled and no argument
                    ' was set.
                    Return True
                Case "Read Performance Counter"
                    MsgBox("Soon")
                    Return False
                Case "Quick Ping"
                    ' Empty input leaves CommandArguments unset. The same single-argument pattern
                    ' is used for DNS, host scan and port scan below.
                    Dim ip As String = modMainHelper.InputBox("Enter an Address to Ping", "Ping Address", "", " "c, Nothing)
                    If ip <> "" AndAlso ip IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = ip
                    End If
                Case "Resolve Hostname (DNS)"
                    Dim ip As String = modMainHelper.InputBox("Enter a Hostname to Resolve", "DNS Resolution", "", " "c, Nothing)
                    If ip <> "" AndAlso ip IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = ip
                    End If
                Case "Scan for Hosts"
                    ' The example in the prompt shows that a subnet prefix ending in a dot is
                    ' expected, such as "192.168.0.".
                    Dim ip As String = modMainHelper.InputBox("Scan Local Subnet for Hosts" & vbCrLf & "ex 192.168.0.", "Scan for Hosts", "", " "c, Nothing)
                    If ip <> "" AndAlso ip IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = ip
                    End If
                Case "Port Scan"
                    Dim ip As String = modMainHelper.InputBox("Scan a computer for Open Ports", "Port Scan", "", " "c, Nothing)
                    If ip <> "" AndAlso ip IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = ip
                    End If
                Case "Start Sniffer"
                    Dim dur As String = modMainHelper.InputBox("How long, in seconds, do you want to sniff packets?", "Sniff Duration", "", " "c, Nothing)
                    ' The filter prompt names the ElnoLin Sniffer folder where the capture file is
                    ' said to appear.
                    Dim fil As String = modMainHelper.InputBox("Enter IP Filter .. IP|IP|IP.... or use lowercase 'all' to see the packetdata, " & ControlChars.CrLf & "the ltsniff-2-01.cap file will appear in the " & objConfig.Main.Item("ElnoLin").ToString & "\Sniffer\Client\Computer_Name\  Directory", "Enter Filter", "", " "c, Nothing)

                    ' The duration and the filter must both be non-empty. They go in the order (0)
                    ' duration, (1) filter.
                    If dur <> "" AndAlso dur IsNot Nothing AndAlso fil <> "" Then
                        LTA.CommandArguments = New String(1) {}
                        LTA.CommandArguments(0) = dur
                        LTA.CommandArguments(1) = fil
                    End If
                Case "Map Network Drive"
                    Try
                        Dim strLetter As String
                        ' A TreeView sender on frmOutput maps the selected tree node. Any other
                        ' sender prompts for both the letter and the share path.
                        If Not LTA.Sender Is Nothing AndAlso TypeOf LTA.Sender Is TreeView AndAlso TypeOf LTA.Sender.FindForm Is frmOutput Then
                            Dim objNode As TreeNode = DirectCast(LTA.Sender, TreeView).SelectedNode
                            ' With no node selected, the branch returns True at once, without
                            ' arguments.
                            If objNode Is Nothing Then Return True

                            ' Nodes with image index 14 get a drive-letter prompt with default
                            ' "M". All other nodes get a printer-port prompt with default "*".
                            If objNode.ImageIndex = 14 Then
                                strLetter = modMainHelper.InputBox("Enter a Drive Letter for this Network Drive.", "Drive Letter", "M", " "c, Nothing)
                            Else
                                strLetter = modMainHelper.InputBox("Enter a Printer Port for this Network Printer or enter a * for the next available device.", "Drive Letter", "*", " "c, Nothing)
                            End If

                            If strLetter.Length > 0 Then
                                ' The UNC path is built from the parent node's text and the node's
                                ' text. For example, parent "FILESRV" and node "Public" with
                                ' letter M give "\\FILESRV\Public /PERSISTENT:YES|M".
                                Dim strNetPath As String = "\\" & objNode.Parent.Text & "\" & objNode.Text
                                LTA.CommandArguments = New String(0) {}
                                LTA.CommandArguments(0) = strNetPath & " /PERSISTENT:YES" & "|" & strLetter
                                strNetPath = Nothing
                            End If
                            objNode = Nothing

                        Else
                            ' Without a tree node, the letter is asked for first. The share path
                            ' is asked for only if a letter was given.
                            strLetter = modMainHelper.InputBox("Enter a Drive Letter for this Network Drive.", "Drive Letter", "M", " "c, Nothing)
                            If strLetter.Length > 0 Then
                                Dim strNetPath As String = ""
                                strNetPath = modMainHelper.InputBox("Enter the share path for this Network Drive.", "Network Path", "\\Server\Share", " "c, Nothing)
                                If strNetPath.Length > 0 Then
                                    LTA.CommandArguments = New String(0) {}
                                    LTA.CommandArguments(0) = strNetPath & " /PERSISTENT:YES" & "|" & strLetter
                                End If
                            End If
                        End If
                        strLetter = Nothing
                    Catch ex As Exception
                        MsgBox("Action was not performed.", MsgBoxStyle.Exclamation, "Error")
                        g_Logger.LogEvent("Map Drive | modcommands " & ex.Message, EventLogEntryType.Information, 1, False)
                    End Try
                Case "Update Remote Evvalin"
                    Dim strComp As String = modMainHelper.InputBox("Computer to Update EvvaLin on.", "ComputerName", "", " "c, Nothing)
                    ' Leading backslashes are removed, so "\\PC01" becomes "PC01". At least two
                    ' characters must remain. The name is URL-encoded and followed by "| | ",
                    ' giving "PC01| | ".
                    strComp = strComp.TrimStart("\"c)
                    If strComp.Length > 1 Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = System.Web.HttpUtility.UrlEncode(strComp) & "| | "
                    End If
                Case "Open Internet Explorer"
                    Dim sDef As String = objConfig.Prop("CCOpenIEURL", "http://www.vendor.example")
                    Dim sClip As String = GetClipboardText()
                    If sClip.IndexOf("http://") <> -1 Then
                        sDef = modMainHelper.InputBox("Enter an Internet Address to open on the selected computer.", "URL to Send?", sClip, " "c, Nothing)
                    Else
                        sDef = modMainHelper.InputBox("Enter an Internet Address to open on the selected computer.", "URL to Send?", sDef, " "c, Nothing)
                    End If
                    If sDef <> "" AndAlso sDef IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sDef
                    End If
                Case "Run EXE"
                    Dim sDef As String = modMainHelper.InputBox("Enter the full path and exe to run." & vbCrLf & "Ex.( C:\Windows\notepad.exe )", "Enter .EXE to run", "", " "c, Nothing)
                    If sDef <> "" AndAlso sDef IsNot Nothing Then
                        LTA.CommandArguments = New String(0) {}
                        ' Spaces are replaced with "!!!" before CheckString runs, and environment
                        ' variables are expanded last. For example, "%WINDIR%\my app.exe" becomes
                        ' "%WINDIR%\my!!!app.exe" and then has %WINDIR% replaced with the local
                        ' value.
                        LTA.CommandArguments(0) = System.Environment.ExpandEnvironmentVariables(CheckString(sDef.Replace(" ", "!!!"), "", True))
                    End If
                Case "Request Screenshot", "Clear All Screenshots"
                    ' The branch stops only when the ElnoLin folder is missing and the server name
                    ' does not start with "http". An http server proceeds even without the folder.
                    If Not Directory.Exists(objConfig.Main.Item("ElnoLin").ToString) AndAlso Not objConfig.ServerName.StartsWith("http") Then
                        MsgBox("The ElnoLin Drive is Unavailable, map " & objConfig.Main.Item("ElnoLin").ToString & " to the Servers ElnoLin", MsgBoxStyle.Information)
                        Return False
                    End If
                Case "Deploy Patches"
                    If MsgBox("Run Patch Deployment on this computer?" & vbCrLf & "All approved patches will be installed", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return False
                Case "New Task"
                    Dim ScheduleTask As New frmTask(0)
                    ' The dialog opens with the next run set ten minutes from now.
                    ScheduleTask.dtpNextRun.Value = Now.AddMinutes(10)

                    If ScheduleTask.ShowDialog(LTA.TargetForm) = System.Windows.Forms.DialogResult.OK Then
                        ' On OK, the command is switched to a scheduled-task command. The caller
                        ' sends STask, not the original command.
                        LTA.CommandID = CommandTypes.STask
                        LTA.CommandArguments = New String(0) {}

                        ' When bit 8192 of the computer's Flags is set, the run time is moved one
                        ' hour earlier before the UTC conversion. For example, 15:00 local becomes
                        ' 14:00 local, then goes to UTC. The "-9999" fallback never matches, so no
                        ' shift is applied.
                        If objdbCMD.GetValue("Select Flags & 8192 From Computers Where ComputerID=" & LTA.computerID, "-9999") = "8192" Then
                            LTA.CommandArguments(0) = ScheduleTask.txtCommand.Text.Replace("|", "") & "|********" & ScheduleTask.dtpNextRun.Value.AddHours(-1).ToUniversalTime.ToString("HHmmss") & ".000000-000|" & IIf(ScheduleTask.chkRepeat.Checked, "True", "False") & "|" & ScheduleTask.WeekDays & "|" & IIf(ScheduleTask.chkDesktop.Checked, "True", "False") & "|"
                        Else
                            LTA.CommandArguments(0) = ScheduleTask.txtCommand.Text.Replace("|", "") & "|********" & ScheduleTask.dtpNextRun.Value.ToUniversalTime.ToString("HHmmss") & ".000000-000|" & IIf(ScheduleTask.chkRepeat.Checked, "True", "False") & "|" & ScheduleTask.WeekDays & "|" & IIf(ScheduleTask.chkDesktop.Checked, "True", "False") & "|"

                        End If
                    End If
                    ScheduleTask.Close()
                    ScheduleTask.Dispose()
                    ScheduleTask = Nothing
                Case "Update Description"
                    Dim sDef As String = modMainHelper.InputBox("Enter the Description:", "Description", "", " "c, Nothing)
                    ' A blank description cancels the command with False. The two edit prompts
                    ' below instead return True with no arguments.
                    If sDef.Length = 0 Then Return False
                    LTA.CommandArguments = New String(0) {}
                    LTA.CommandArguments(0) = sDef
                Case "Edit Parameters"
                    Dim sDef As String = modMainHelper.InputBox("Parameters are Name Value pairs seperated by a Pipe.", "Parameters", "", " "c, Nothing)
                    If sDef.Length > 0 Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sDef
                    End If
                Case "Edit Switches"
                    Dim sDef As String = modMainHelper.InputBox("Switches for silent Installation.", "Switches", "", " "c, Nothing)
                    If sDef.Length > 0 Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sDef
                    End If
                Case "New Share Folder"
                    Dim strShareFolder As String = modMainHelper.InputBox("Enter [ Share Name ]=[ Share Foler ]" & vbCrLf & "Ex. Temp=C:\temp", "Share Info", "", " "c, Nothing)
                    If strShareFolder <> "" Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = strShareFolder
                    End If
                Case "Add User"
                    Dim sName As String
                    Dim sPass As String
                ' Restart is the retry point for an invalid login name. It is reached again only
                ' through the GoTo after the user presses OK on the warning.
                Restart:

                    sName = modMainHelper.InputBox("Account Login Name (Must be 4 to 16 characters and may not contain any special characters.)", "Add Account", "", " "c, Nothing)
                    If sName.Length = 0 Then
                        sName = Nothing
                        sPass = Nothing
                        Return False
                    End If

                    ' A valid name has 4 to 16 characters and is not flagged by
                    ' hasSpecialCharacters. For example, "bob" is too short and triggers the retry
                    ' prompt.
                    If Not (sName.Length >= 4 AndAlso sName.Length <= 16 AndAlso Not hasSpecialCharacters(sName, True)) Then
                        If MsgBox("The username must be 4 to 16 characters and may not contain any special characters.", vbOKCancel, "Invalid Username.") = MsgBoxResult.Ok Then
                            GoTo Restart
                        Else
                            sName = Nothing
                            sPass = Nothing
                            Return False
                        End If
                    End If

                    ' Both password prompts mask input with "*". A mismatch between the two
                    ' entries cancels with False.
                    sPass = modMainHelper.InputBox("Account Password", "Password", "", "*"c, Nothing)

                    If sPass <> modMainHelper.InputBox("Repeat Password:", "Service Login", "", "*"c, Nothing) Then
                        MsgBox("Password mismatch", MsgBoxStyle.Critical)
                        Return False
                    End If

                    ' Arguments are set only for a non-empty password and a Yes on the final
                    ' confirmation. An empty password still reaches Return True with no arguments.
                    If sName <> "" AndAlso sPass <> "" Then

                        If MsgBox("Create user account named " & sName & " ", vbYesNo, "Create Account") = MsgBoxResult.Yes Then
                            LTA.CommandArguments = New String(1) {}
                            LTA.CommandArguments(0) = sName
                            LTA.CommandArguments(1) = sPass
                        End If
                    End If
                    sName = Nothing : sPass = Nothing
                Case "Change Password"
                    Dim sVal As String = modMainHelper.InputBox("New Password", "Change Password", "", "*"c, Nothing)
                    ' The password is confirmed the same way as in Add User. Two matching empty
                    ' entries pass this check but set no argument.
                    If sVal <> modMainHelper.InputBox("Repeat Password:", "Service Login", "", "*"c, Nothing) Then
                        MsgBox("Password mismatch", MsgBoxStyle.Critical)
                        Return False
                    End If
                    If sVal <> "" Then
                        LTA.CommandArguments = New String(0) {}
                        LTA.CommandArguments(0) = sVal
                    End If
                Case "Reset Password"
                    ' Only a Yes lets the command go on.
                    If MsgBox("Reset users password to Pass1234, Unlock Account, Allow the user to change password and on Vista and higher Force user to change password on next logon", vbYesNo, "Reset Account") <> MsgBoxResult.Yes Then Return False
                Case "Make Administrator"
                    If MsgBox("Add this user to the Administrators Group?", vbYesNo, "Make User Administrator") <> MsgBoxResult.Yes Then Return False
                Case "Approve"
                    ' ComputerID 0 skips the update and returns True, leaving the command to the
                    ' caller unchanged.
                    If LTA.computerID = 0 Then Return True
                    ' Changing a computer's hotfix approval needs CanInstall on that computer.
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                        MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                        Return False
                    End If

                    For Each lvItem As ListViewItem In LTA.ListItems
                        ' CheckString's second argument is used here as the text that follows the
                        ' value. The " " supplies the space before "And" in the WHERE clause.
                        ' Approved is set to 1 here, -1 in Remove and 0 in Clear.
                        objdbCMD.Execute("Update hotfix SET Approved=1 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If

                    Return False
                Case "Remove"
                    If LTA.computerID = 0 Then Return True
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                        MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                        Return False
                    End If

                    For Each lvItem As ListViewItem In LTA.ListItems
                        objdbCMD.Execute("Update hotfix SET Approved=-1 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If

                    Return False
                Case "Clear"
                    If LTA.computerID = 0 Then Return True
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                        MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                        Return False
                    End If

                    For Each lvItem As ListViewItem In LTA.ListItems
                        objdbCMD.Execute("Update hotfix SET Approved=0 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If

                    Return False
                Case "Remove Patch Now"
                    ' The leading "0|" and "1|" mark the hotfix list for the Hotfix command, with
                    ' the IDs after them. For example, non-scripted tags 101 and 102 give
                    ' "0|101,102". If every row has a script, only "0|" is sent.
                    Dim Hotfixes As String = "0|"
                    If LTA.computerID = 0 Then Return True
                    For Each lvItem As ListViewItem In LTA.ListItems

                        ' A hotfix with a linked script returns a positive ScriptID. The "-9999"
                        ' fallback counts as no script, so that row goes into the list.
                        Dim iScript As Integer = objdbCMD.GetSQL("Select ScriptID From LT_Scripts Join HotfixScripts Using (ScriptGUID) Where HotfixID=" & CheckString(lvItem.Tag.ToString, " ", True), "-9999")
                        If iScript <= 0 Then
                            Hotfixes &= lvItem.Tag.ToString & ","
                        End If
                    Next

                    ' bCommandSent records whether sendCommand succeeded. The branch then returns
                    ' False, because the command was sent from here.
                    bCommandSent = sendCommand(LTA.computerID, CommandTypes.Hotfix, Hotfixes.TrimEnd(","c), -1, LTA.ShiftClicked, 0, LTA.Nodekey, LTA.bAllClients, LTA.bAllLocations, LTA.bAllComputers, LTA.GroupID, LTA.SearchID, "", "", 0)
                    Return False
                Case "Install Patch Now"
                    Dim Hotfixes As String = "1|"
                    If LTA.computerID = 0 Then Return True
                    For Each lvItem As ListViewItem In LTA.ListItems

                        Dim iScript As Integer = objdbCMD.GetSQL("Select ScriptID From LT_Scripts Join HotfixScripts Using (ScriptGUID) Where HotfixID=" & CheckString(lvItem.Tag.ToString, " ", True), "-9999")
                        If iScript > 0 Then
                            ' A scripted hotfix is installed by queuing its script for this
                            ' computer in pendingscripts, using the current server time and
                            ' priority 8. Only non-scripted hotfixes go into the "1|" list.
                            Dim sQ As String = "Insert Into pendingscripts (ComputerID,TargetComputerID,ClientID,ScriptID,NextRun,`Priority`,Parameters) "
                            sQ &= " (Select DISTINCT Computerid,Computerid,0," & iScript.ToString & ","
                            sQ &= CheckString(ToServerDate(Now).ToString("yyyy-MM-dd HH:mm:ss"), ",", True)
                            sQ &= "8,'' From Computers Where ComputerID=" & LTA.computerID.ToString & ")"
                            objdbCMD.Execute(sQ)
                        Else
                            Hotfixes &= lvItem.Tag.ToString & ","
                        End If

                    Next

                    bCommandSent = sendCommand(LTA.computerID, CommandTypes.Hotfix, Hotfixes.TrimEnd(","c), -1, LTA.ShiftClicked, 0, LTA.Nodekey, LTA.bAllClients, LTA.bAllLocations, LTA.bAllComputers, LTA.GroupID, LTA.SearchID, "", "", 0)
                    Return False
                Case "Push Again"
                    If LTA.computerID = 0 Then Return True
                    If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                        MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                        Return False
                    End If

                    For Each lvItem As ListViewItem In LTA.ListItems
                        ' Resetting Pushed, Failed and Success to 0 clears the earlier push
                        ' result, so the hotfix is pushed again.
                        objdbCMD.Execute("Update hotfix SET Pushed=0,Failed=0,Success=0 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                    Next
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If
                    If TypeOf LTA.TargetForm Is frmDataView Then
                        DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                    End If

                    Return False
                Case "Approve HotFix"
                    ' On a group form, the approval is written per group and needs the
                    ' GroupPatchesAdmin permission. On a computer form, it is written per computer
                    ' and needs CanInstall. For any other form, the branch returns False without
                    ' changing anything.
                    If TypeOf LTA.TargetForm Is frmGroup Then
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupPatchesAdmin) Then
                            MsgBox("Access is denied, need Patch Manager Update permission.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            ' The insert-or-update keeps one hotfixgroups row per hotfix and group
                            ' and overwrites its Approved value. CheckString's "," supplies the
                            ' comma before GroupID.
                            objdbCMD.Execute("Insert Into hotfixgroups (HotFixID,GroupID,Approved) Values(" & CheckString(lvItem.Tag.ToString, ",", True) & LTA.GroupID & ",1) On Duplicate KEY Update Approved=Values(Approved);")
                        Next
                        ' The audit counts every row in ListItems and is keyed to the GroupID.
                        g_Audit.AuditAction("Approved " & LTA.ListItems.Length & " Hotfixes ", AuditActions.SetPatchName, LTA.GroupID, objdbCMD, "")
                        DirectCast(LTA.TargetForm, frmGroup).lstHotFixes.RefreshList()
                    ElseIf TypeOf LTA.TargetForm Is frmOutput Then
                        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                            MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Update hotfix SET Approved=1 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                        Next
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If
                    Return False
                Case "Remove HotFix"
                    If TypeOf LTA.TargetForm Is frmGroup Then
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupPatchesAdmin) Then
                            MsgBox("Access is denied, need Patch Manager Update permission.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Insert Into hotfixgroups (HotFixID,GroupID,Approved) Values(" & CheckString(lvItem.Tag.ToString, ",", True) & LTA.GroupID & ",-1) On Duplicate KEY Update Approved=Values(Approved);")
                        Next
                        g_Audit.AuditAction("Removed " & LTA.ListItems.Length & " Hotfixes ", AuditActions.SetPatchName, LTA.GroupID, objdbCMD, "")
                        DirectCast(LTA.TargetForm, frmGroup).lstHotFixes.RefreshList()
                    ElseIf TypeOf LTA.TargetForm Is frmOutput Then
                        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                            MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Update hotfix SET Approved=-1 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                        Next
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If
                    Return False
                Case "Clear HotFix"
                    If TypeOf LTA.TargetForm Is frmGroup Then
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupPatchesAdmin) Then
                            MsgBox("Access is denied, need Patch Manager Update permission.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            ' In the format string, "{1}0" works because CheckString adds the
                            ' trailing comma. Tag 55 in group 3 gives "Values (3,55,0)", with the
                            ' value formatting from CheckString.
                            Dim sQuery As String = String.Format("INSERT INTO HotfixGroups (GroupID,HotFixID,Approved) Values ({0},{1}0) ON DUPLICATE KEY UPDATE Approved=0;", LTA.GroupID, CheckString(lvItem.Tag.ToString, ",", True))
                            objdbCMD.Execute(sQuery)
                        Next
                        g_Audit.AuditAction("Cleared " & LTA.ListItems.Length & " Hotfixes ", AuditActions.SetPatchName, LTA.GroupID, objdbCMD, "")
                        DirectCast(LTA.TargetForm, frmGroup).lstHotFixes.RefreshList()
                    ElseIf TypeOf LTA.TargetForm Is frmOutput Then
                        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                            MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Update hotfix SET Approved=0 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                        Next
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                    End If
                    Return False
                Case "Deny HotFix"
                    ' Denied is 3 and Ignored is 2. On frmOutput these are written per computer.
                    ' From any other form, they are written per group using LTA.GroupID.
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                            MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Update hotfix SET Approved=3 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                        Next
                        g_Audit.AuditAction("Denied " & LTA.ListItems.Length & " Hotfixes ", AuditActions.SetPatchName, LTA.GroupID, objdbCMD, "")
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                        Return False
                    Else
                        ' This branch covers every form that is not frmOutput. The group rows are
                        ' written even when the target is not a frmGroup, but only a frmGroup list
                        ' is refreshed.
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupPatchesAdmin) Then
                            MsgBox("Access is denied, need Patch Manager Update permission.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Insert Into hotfixgroups (HotFixID,GroupID,Approved) Values(" & CheckString(lvItem.Tag.ToString, ",", True) & LTA.GroupID & ",3) On Duplicate KEY Update Approved=Values(Approved);")
                        Next
                        If TypeOf LTA.TargetForm Is frmGroup Then
                            DirectCast(LTA.TargetForm, frmGroup).lstHotFixes.RefreshList()
                        End If
                        Return False
                    End If
                Case "Ignore HotFix"
                    If TypeOf LTA.TargetForm Is frmOutput Then
                        If Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanInstall, LTA.computerID) Then
                            MsgBox("Access is denied, Needed Install Permission on Computer.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Update hotfix SET Approved=2 where HotFixID=" & CheckString(lvItem.Tag.ToString, " ", True) & "And ComputerID=" & LTA.computerID)
                        Next
                        g_Audit.AuditAction("Ignored " & LTA.ListItems.Length & " Hotfixes ", AuditActions.SetPatchName, LTA.GroupID, objdbCMD, "")
                        DirectCast(LTA.TargetForm, frmOutput).lstHotFixes.RefreshList()
                        Return False
                    Else
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupPatchesAdmin) Then
                            MsgBox("Access is denied, need Patch Manager Update permission.", MsgBoxStyle.Critical)
                            Return False
                        End If
                        For Each lvItem As ListViewItem In LTA.ListItems
                            objdbCMD.Execute("Insert Into hotfixgroups (HotFixID,GroupID,Approved) Values(" & CheckString(lvItem.Tag.ToString, ",", True) & LTA.GroupID & ",2) On Duplicate KEY Update Approved=Values(Approved);")
                        Next
                        If TypeOf LTA.TargetForm Is frmGroup Then
                            DirectCast(LTA.TargetForm, frmGroup).lstHotFixes.RefreshList()
                        End If
                        Return False
                    End If
                Case "Remove from Whitelist"
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppListCfg) Then
                        MessageBox.Show("Access denied. This action requires the Config App Lists Access permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    ' Rows are split by their "App Listing" text. Only rows reading exactly
                    ' "Whitelisted" are removed. The others are just reported.
                    Dim WhitelistedNames As New List(Of String)
                    Dim notWhitelistedNames As New List(Of String)
                    Dim retVal As String = ""

                    For Each lvItem As ListViewItem In LTA.ListItems
                        If lvItem.SubItems("App Listing").Text = "Whitelisted" Then
                            WhitelistedNames.Add(lvItem.SubItems("App Name").Text)
                        Else
                            notWhitelistedNames.Add(lvItem.SubItems("App Name").Text)
                        End If
                    Next

                    If notWhitelistedNames.Count > 0 Then
                        ' The message follows singular and plural. For example, A whitelisted and
                        ' B, C not gives "B, C are not whitelisted." on one line and "A has been
                        ' removed from the whitelist." on the next.
                        retVal &= String.Format("{0} {1} not whitelisted.{2}", String.Join(", ", notWhitelistedNames.ToArray), If(notWhitelistedNames.Count > 1, "are", "is"), Environment.NewLine)
                    End If

                    If WhitelistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} been removed from the whitelist.", String.Join(", ", WhitelistedNames.ToArray), If(WhitelistedNames.Count > 1, "have", "has"))
                    End If

                    ' The summary is shown before any database change. It reports the intended
                    ' result, not a confirmed one.
                    MessageBox.Show(retVal, "Whitelist", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    For Each appName As String In WhitelistedNames
                        ' Each name is deleted and audited on its own. The audit reuses the
                        ' AddAppWhiteListing action with "Removed" text.
                        objdbCMD.Execute(String.Format("DELETE FROM applicationwhitelist WHERE NAME = '{0}';", CheckString(appName, "", True)))
                        g_Audit.AuditAction(String.Format("Removed {0}", appName), AuditActions.AddAppWhiteListing, 0, objdbCMD, "")
                    Next

                    ' The views are refreshed only when at least one row changed.
                    If WhitelistedNames.Count > 0 Then
                        If TypeOf LTA.TargetForm Is frmOutput Then
                            DirectCast(LTA.TargetForm, frmOutput).fillSoftware()
                        End If
                        If TypeOf LTA.TargetForm Is frmDataView Then
                            DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                        End If
                    End If

                    Return False
                Case "Remove from Blacklist"
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppListCfg) Then
                        MessageBox.Show("Access denied. This action requires the Config App Lists Access permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    Dim BlacklistedNames As New List(Of String)
                    Dim notBlacklistedNames As New List(Of String)
                    Dim retVal As String = ""

                    For Each lvItem As ListViewItem In LTA.ListItems
                        If lvItem.SubItems("App Listing").Text = "Blacklisted" Then
                            BlacklistedNames.Add(lvItem.SubItems("App Name").Text)
                        Else
                            notBlacklistedNames.Add(lvItem.SubItems("App Name").Text)
                        End If
                    Next

                    If notBlacklistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} not blacklisted.{2}", String.Join(", ", notBlacklistedNames.ToArray), If(notBlacklistedNames.Count > 1, "are", "is"), Environment.NewLine)
                    End If

                    If BlacklistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} been removed from the blacklist.", String.Join(", ", BlacklistedNames.ToArray), If(BlacklistedNames.Count > 1, "have", "has"))
                    End If

                    MessageBox.Show(retVal, "Blacklist", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    For Each appName As String In BlacklistedNames
                        ' The blacklist mirror of the whitelist removal above: same split, message
                        ' order and audit pattern.
                        objdbCMD.Execute(String.Format("DELETE FROM applicationblacklist WHERE NAME = '{0}';", CheckString(appName, "", True)))
                        g_Audit.AuditAction(String.Format("Removed {0}", appName), AuditActions.AddAppBlackListing, 0, objdbCMD, "")
                    Next

                    If BlacklistedNames.Count > 0 Then
                        If TypeOf LTA.TargetForm Is frmOutput Then
                            DirectCast(LTA.TargetForm, frmOutput).fillSoftware()
                        End If
                        If TypeOf LTA.TargetForm Is frmDataView Then
                            DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                        End If
                    End If


                    Return False
                Case "Add to Whitelist"
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppListCfg) Then
                        MessageBox.Show("Access denied. This action requires the Config App Lists Access permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    Dim WhitelistedNames As New List(Of String)
                    Dim notWhitelistedNames As New List(Of String)
                    Dim retVal As String = ""

                    For Each lvItem As ListViewItem In LTA.ListItems
                        If lvItem.SubItems("App Listing").Text = "Whitelisted" Then
                            WhitelistedNames.Add(lvItem.SubItems("App Name").Text)
                        Else
                            notWhitelistedNames.Add(lvItem.SubItems("App Name").Text)
                        End If
                    Next

                    If WhitelistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} already whitelisted.{2}", String.Join(", ", WhitelistedNames.ToArray), If(WhitelistedNames.Count > 1, "are", "is"), Environment.NewLine)
                    End If

                    If notWhitelistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} been whitelisted.", String.Join(", ", notWhitelistedNames.ToArray), If(notWhitelistedNames.Count > 1, "have", "has"))
                    End If

                    MessageBox.Show(retVal, "Whitelist", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Only names not yet whitelisted are inserted. The same name is then removed
                    ' from the blacklist, so an app ends up on one list only.
                    For Each appName As String In notWhitelistedNames
                        objdbCMD.Execute(String.Format("INSERT INTO applicationwhitelist (Name) VALUES ('{0}');", CheckString(appName, "", True)))
                        ' A blacklist removal is audited only when the DELETE reports a nonzero
                        ' result, so names that were never blacklisted add no audit line.
                        If objdbCMD.Execute(String.Format("DELETE FROM applicationblacklist WHERE Name = '{0}';", CheckString(appName, "", True))) <> 0 Then
                            g_Audit.AuditAction(String.Format("Removed {0}", appName), AuditActions.AddAppBlackListing, 0, objdbCMD, "")
                        End If
                        g_Audit.AuditAction(String.Format("Added {0}", appName), AuditActions.AddAppWhiteListing, 0, objdbCMD, "")
                    Next

                    If notWhitelistedNames.Count > 0 Then
                        If TypeOf LTA.TargetForm Is frmOutput Then
                            DirectCast(LTA.TargetForm, frmOutput).fillSoftware()
                        End If
                        If TypeOf LTA.TargetForm Is frmDataView Then
                            DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                        End If
                    End If

                    Return False
                Case "Add to Blacklist"
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AppListCfg) Then
                        MessageBox.Show("Access denied. This action requires the Config App Lists Access permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If

                    Dim BlacklistedNames As New List(Of String)
                    Dim notBlacklistedNames As New List(Of String)
                    Dim retVal As String = ""

                    For Each lvItem As ListViewItem In LTA.ListItems
                        If lvItem.SubItems("App Listing").Text = "Blacklisted" Then
                            BlacklistedNames.Add(lvItem.SubItems("App Name").Text)
                        Else
                            notBlacklistedNames.Add(lvItem.SubItems("App Name").Text)
                        End If
                    Next

                    If BlacklistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} already blacklisted.{2}", String.Join(", ", BlacklistedNames.ToArray), If(BlacklistedNames.Count > 1, "are", "is"), Environment.NewLine)
                    End If

                    If notBlacklistedNames.Count > 0 Then
                        retVal &= String.Format("{0} {1} been blacklisted.", String.Join(", ", notBlacklistedNames.ToArray), If(notBlacklistedNames.Count > 1, "have", "has"))
                    End If

                    MessageBox.Show(retVal, "Blacklist", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    For Each appName As String In notBlacklistedNames
                        objdbCMD.Execute(String.Format("INSERT INTO applicationblacklist (Name) VALUES ('{0}');", CheckString(appName, "", True)))
                        ' The mirror of the whitelist add: a blacklisted name is removed from the
                        ' whitelist, and the removal is audited only if a row was affected.
                        If objdbCMD.Execute(String.Format("DELETE FROM applicationwhitelist WHERE Name = '{0}';", CheckString(appName, "", True))) <> 0 Then
                            g_Audit.AuditAction(String.Format("Removed {0}", appName), AuditActions.AddAppWhiteListing, 0, objdbCMD, "")
                        End If
                        g_Audit.AuditAction(String.Format("Added {0}", appName), AuditActions.AddAppBlackListing, 0, objdbCMD, "")
                    Next

                    If notBlacklistedNames.Count > 0 Then
                        If TypeOf LTA.TargetForm Is frmOutput Then
                            DirectCast(LTA.TargetForm, frmOutput).fillSoftware()
                        End If
                        If TypeOf LTA.TargetForm Is frmDataView Then
                            DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                        End If
                    End If

                    Return False
                Case "Add Blacklist", "Add Blacklist Critical", "Add Blacklist High", "Add Blacklist Disk"
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LogBlacklisting) Then
                        MsgBox("Access is denied, need the Event Blacklist permission.", MsgBoxStyle.Critical)
                        Return False
                    End If

                    ' With no items selected, the branch falls through and returns True.
                    If LTA.ListItems.Length > 0 Then

                        ' The array holds the column positions found by header text: 0 log name, 1
                        ' source, 2 event ID, 3 message. A header that is missing leaves its slot
                        ' at 0, so the first column is read in its place.
                        Dim cIndex(5) As Integer
                        For Each lvItems As ColumnHeader In LTA.ListItems(0).ListView.Columns
                            Select Case lvItems.Text
                                Case "Log Name" : cIndex(0) = lvItems.Index
                                Case "Log Source" : cIndex(1) = lvItems.Index
                                Case "Log EventID" : cIndex(2) = lvItems.Index
                                Case "Log Message" : cIndex(3) = lvItems.Index
                            End Select
                        Next
                        Dim sPriority As String = ""

                        ' The priority comes from LTA.CommandName, not from the override. Plain
                        ' "Add Blacklist" leaves it empty.
                        Select Case LTA.CommandName
                            Case "Add Blacklist Critical"
                                sPriority = "Critical"
                            Case "Add Blacklist High"
                                sPriority = "High"
                            Case "Add Blacklist Disk"
                                sPriority = "Disk"
                        End Select

                        For Each lvItem As ListViewItem In LTA.ListItems
                            Dim sEventType As String = ""
                            ' The row's icon index decides the stored EventType: 128 gives "1",
                            ' 127 gives "3" and 129 gives "2". Any other icon also gives "1".
                            Select Case lvItem.ImageIndex
                                Case 128
                                    sEventType = "1"
                                Case 127
                                    sEventType = "3"
                                Case 129
                                    sEventType = "2"
                                Case Else
                                    sEventType = "1"
                            End Select
                            ' Rows painted LightPink are skipped, with no insert and no audit.
                            If lvItem.BackColor <> Color.LightPink Then

                                ' The message is cut to its first 99 characters and ends with "%".
                                ' A 150-character message is stored as those 99 characters plus
                                ' "%", and a 20-character one as all 20 plus "%". INSERT IGNORE
                                ' skips rows that hit a duplicate key.
                                objdbCMD.Execute("Insert ignore Into eventblacklist  (EventID,Source,LogName,EventType,Message,Category) Values(" & CheckString(lvItem.SubItems(cIndex(2)).Text, ",", True) & CheckString(lvItem.SubItems(cIndex(1)).Text, ",", True) & CheckString(lvItem.SubItems(cIndex(0)).Text, ",", True) & CheckString(sEventType, ",", True) & CheckString(lvItem.SubItems(cIndex(3)).Text.Substring(0, Math.Min(99, lvItem.SubItems(cIndex(3)).Text.Length)) & "%", ",", True) & CheckString(sPriority, ");", True))
                                g_Audit.AuditAction("Added EventID:" & lvItem.SubItems(cIndex(2)).Text & " Source:" & lvItem.SubItems(cIndex(1)).Text & " Logname:" & lvItem.SubItems(cIndex(0)).Text, AuditActions.EventBlacklist, 0, objdbCMD, "")
                            End If
                        Next
                        If TypeOf LTA.TargetForm Is frmDataView Then
                            DirectCast(LTA.TargetForm, frmDataView).RefreshList()
                        End If
                        Return False
                    End If
                Case "Create Event Internal Monitor"
                    ' The permission is checked and confirmation asked only when rows are
                    ' selected. With no rows, the branch returns True.
                    If LTA.ListItems.Length > 0 Then
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EventInternalMons) Then
                            MsgBox("Permission Denied for Creating Internal Monitors.", MsgBoxStyle.Exclamation)
                            Return False
                        End If
                        If MsgBox("Create Event internal monitor", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                            Return False
                        End If
                        Dim cIndex(5) As Integer
                        ' The column lookup is the same as in the blacklist branch, with the same
                        ' fallback to index 0.
                        For Each lvItems As ColumnHeader In LTA.ListItems(0).ListView.Columns
                            Select Case lvItems.Text
                                Case "Log Name" : cIndex(0) = lvItems.Index
                                Case "Log Source" : cIndex(1) = lvItems.Index
                                Case "Log EventID" : cIndex(2) = lvItems.Index
                                Case "Log Message" : cIndex(3) = lvItems.Index
                            End Select
                        Next

                        For Each litem As ListViewItem In LTA.ListItems
                            Dim etype As String
                            Dim query As String
                            Select Case litem.ImageIndex
                                Case 128
                                    etype = "1"
                                Case 127
                                    etype = "3"
                                Case 129
                                    etype = "2"
                                Case Else
                                    etype = "1"
                            End Select
                            query = "Insert INTO agents (Name,ComputerID,DriveID,CheckAction,AlertAction,AlertMessage,ContactID,`interval`,`Where`,`What`,DataOut,Comparor,DataIn,IDField,AlertStyle)"
                            ' Each monitor is named "EV-<log name>-<source>". It matches on the
                            ' row's source and event type, and the event ID is written as DataIn.
                            query &= " (SELECT 'EV-" & CheckString(litem.SubItems(cIndex(0)).Text, "", True) & "-" & CheckString(litem.SubItems(cIndex(1)).Text, "", True) & "',0,0,0,1,'%NAME% %STATUS% on %CLIENTNAME%\%COMPUTERNAME% at %LOCATIONNAME% for %NAME% result %RESULT%.',1,86400,'eventlogs','eventid','eventlogs.Source=\'" & CheckString(litem.SubItems(cIndex(1)).Text, "", True) & "\' and eventlogs.EventType=" & etype & "',1," & CheckString(litem.SubItems(cIndex(2)).Text, ",", True) & "'eventlogs.message',2 );"
                            ' ExecuteSQLL returns the new agent's ID, which keys the audit entry.
                            ' The audit text is the event type code.
                            Dim iAgentID As Integer = objdbCMD.ExecuteSQLL(query)
                            g_Audit.AuditAction(etype, AuditActions.AddAgent, iAgentID, objdbCMD, "")
                        Next
                        Return False
                    End If
            End Select
            ' Commands whose branch did not return earlier end here with True, with any arguments
            ' gathered above left in LTA.
            Return True

        Catch ex As Exception
            ' The failure is logged with LTA.CommandName. The function then ends without a Return,
            ' so the caller receives False.
            g_Logger.LogEventHandler("ProcessCommandArgs " & LTA.CommandName, ex)
        End Try
    End Function

End Module
