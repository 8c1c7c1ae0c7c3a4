' Adds the ShadowProtect backup-job controls to the output form for one remote computer, plus a
' few unrelated form events. Each toolbar button or context-menu item takes the selected job's Tag
' from lstSPJobs and builds a pipe-delimited payload. It sends that payload through sendCommand
' with m_intComputerID and the form's Tag, then sends "0|0|0", the same message Refresh sends on
' its own. NewShadowProtect reads the wizard's fields into one long creation string and sends it
' the same way. The rest saves the computer comment, opens windows from the groups list, and uses
' m_SkipNextTabClick so that one tab click runs tabclick only once.
Imports System.Web.HttpUtility
Imports EvvaLinCommon

Partial Public Class frmOutput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to "1" by SelectedIndexChanged after it has already run tabclick, so that the Click
    ''' event which follows the same user click skips its own call; any other value lets Click run
    ''' tabclick.
    ''' </summary>
    Private m_SkipNextTabClick As String

    ''' <summary>
    ''' Detail list that the "Details" button in ToolBar1_ButtonClick shows while the button is
    ''' pushed and hides when it is released.
    ''' </summary>
    Friend WithEvents lstSPDetails As System.Windows.Forms.ListView

#Region "ToolBar2"
    ''' <summary>
    ''' Every branch that changes a job sends the control payload first and "0|0|0" second, and
    ''' exceptions are swallowed, so a failed send gives the user no message.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Dispatch goes by the button's caption, so renaming a toolbar button silently
            ' disconnects its action.
            Select Case e.Button.Text
                Case "Execute", "Run"
                    If lstSPJobs.SelectedItems.Count > 0 Then
                        ' The payload is "code|job|flag". The job field is the selected item's
                        ' Tag. This is the same "6|…|3" payload that MenuItem3 sends.
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", , , , Me.Tag.ToString)
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
                    End If
                Case "Cancel"
                    If lstSPJobs.SelectedItems.Count > 0 Then
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "5|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|1", , , , Me.Tag.ToString)
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
                    End If
                Case "New"
                        NewShadowProtect()
                Case "Delete"
                    If lstSPJobs.SelectedItems.Count > 0 Then
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "4|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|1", , , , Me.Tag.ToString)
                        sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
                    End If
                ' "Edit" is matched so it falls through without any action.
                Case "Edit"
                Case "Refresh"
                    sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
                Case "Details"
                    ' Switches TabControl2 to the details page and sends nothing to the computer.
                    TabControl2.SelectedTab = tabSPDetails
                Case Else
            End Select 
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Context Menu"
    ''' <summary>
    ''' Sends leading code 6 like Run, but with 1 as the last field instead of 3.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            If lstSPJobs.SelectedItems.Count > 0 Then
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|1", , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the same payload as the toolbar's "Execute"/"Run" button.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            If lstSPJobs.SelectedItems.Count > 0 Then
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "6|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as mnuEnable_Click; only the leading code differs, 2 here against 1 there.
    ''' </summary>
    Private Sub mnuDisable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisable.Click
        Try
            If lstSPJobs.SelectedItems.Count > 0 Then
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "2|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuEnable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnable.Click
        Try
            If lstSPJobs.SelectedItems.Count > 0 Then
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "1|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses leading code 4 like the toolbar's "Delete", but ends in 3 where the toolbar sends 1.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Try
            If lstSPJobs.SelectedItems.Count > 0 Then
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "4|" & lstSPJobs.SelectedItems(0).Tag.ToString & "|3", , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ToolBar"

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached to ToolBar1 in some
    ''' other way.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        Try
            Select Case e.Button.Text
                Case "Details"
                    If e.Button.Pushed() Then
                        lstSPDetails.Visible = True
                    Else
                        lstSPDetails.Visible = False
                    End If
                Case "Delete All"
                    ' Unlike the per-job actions, "Delete All" needs no selection; its payload is
                    ' fixed and names no job from the list.
                    sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "3|1|1", , , , Me.Tag.ToString)
                    sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
                Case Else
            End Select
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Shows frmSPWizard as a modal dialog. If it returns Yes, it turns the wizard's controls into
    ''' one "|"-separated creation string, sends it as ShadowProtectCreate, then sends "0|0|0". Any
    ''' exception is shown to the user, and the wizard is disposed in every case.
    ''' </summary>
    Private Sub NewShadowProtect(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Dim sdfrmWizShadowProtect As frmSPWizard = Nothing
        Try
          
            sdfrmWizShadowProtect = New frmSPWizard(m_intComputerID)
            Dim drives As String
            sdfrmWizShadowProtect.ShowDialog(Me)
            ' Only a DialogResult of Yes creates a job; closing or cancelling the wizard sends
            ' nothing.
            If sdfrmWizShadowProtect.DialogResult = DialogResult.Yes Then
                drives = ""
                Dim str As String
                Dim lst As ListViewItem
                ' Each checked drive loses its backslashes and is followed by a comma, and the
                ' trailing comma is then trimmed; checking "C:\" and "D:\" gives "C:,D:", and
                ' checking none gives an empty field.
                For Each lst In sdfrmWizShadowProtect.lstDrives.CheckedItems
                    drives &= lst.Text.Replace("\", "") & ","
                Next
                drives = drives.TrimEnd(",")
                str = ""
                ' The fields must keep this order: location, user, password, drives, image name,
                ' encryption password, comment. UrlEncode turns any "|" typed by the user into %7c
                ' so it cannot split a field; the location first loses any trailing backslashes.
                str &= UrlEncode(sdfrmWizShadowProtect.cbxLocation.Text.TrimEnd("\"c)) & "|"
                str &= UrlEncode(sdfrmWizShadowProtect.txtUsername.Text) & "|"
                str &= UrlEncode(sdfrmWizShadowProtect.txtPassword.Text) & "|"
                str &= UrlEncode(drives) & "|"
                str &= UrlEncode(sdfrmWizShadowProtect.txtImageName.Text) & "|"
                ' The encryption password is sent only when chkPassword is checked; otherwise the
                ' field is left empty but still present, so later fields keep their positions.
                If sdfrmWizShadowProtect.chkPassword.Checked = True Then
                    str &= UrlEncode(sdfrmWizShadowProtect.txtENPassword.Text) & "|"
                Else
                    str &= "|"
                End If
                str &= UrlEncode(sdfrmWizShadowProtect.txtComment.Text) & "|"
                ' SelectedIndex is sent as a number, so with nothing selected this field is -1.
                str &= sdfrmWizShadowProtect.cbxCompress.SelectedIndex & "|"
                If sdfrmWizShadowProtect.chkPassword.Checked = True Then
                    str &= "2|"
                Else
                    str &= "0|"
                End If
                ' When splitting is on, the size combo's text is sent as typed, without encoding;
                ' when it is off, the field is 0.
                If sdfrmWizShadowProtect.chkSplit.Checked = True Then
                    str &= sdfrmWizShadowProtect.cbxImageSize.Text & "|"
                Else
                    str &= "0|"
                End If
                ' The advanced dialog exists only if the user opened it in the wizard; otherwise
                ' the fixed pair "28||" below takes the place of both option fields.
                If Not sdfrmWizShadowProtect._advancedOptionsDialog Is Nothing Then
                    ' advanced options
                    Dim backupOptions As Long = 0
                    ' This flag and the write-caching one are added when their box is unchecked,
                    ' the reverse of the others.
                    If Not sdfrmWizShadowProtect._advancedOptionsDialog.chkBackupFreeSpace.Checked Then
                        backupOptions += &H4&
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkBackupDifferentials.Checked Then
                        backupOptions += &H80000
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkBackupMD5.Checked Then
                        ' The flags are distinct bits, so adding them works like OR. For example,
                        ' FreeSpace unchecked (4) plus MD5 checked (&H10000000) gives 268435460.
                        backupOptions += &H10000000
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkBackupReadFailures.Checked Then
                        backupOptions += &H20000000
                    End If

                    If Not sdfrmWizShadowProtect._advancedOptionsDialog.chkImageWriteCaching.Checked Then
                        backupOptions += &H8&
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkImageConcurrentExecution.Checked Then
                        backupOptions += &H200000
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkImageSelfHealing.Checked Then
                        backupOptions += &H100000
                    End If
                    If sdfrmWizShadowProtect._advancedOptionsDialog.chkImageUnexecutedTask.Checked Then
                        backupOptions += &H400000
                    End If

                    Dim advancedOptions As String = String.Empty
                    ' The advanced fields use "!" as the separator: throttle value, pre-snapshot,
                    ' post-snapshot and post-backup commands, then the timeout. An unused or empty
                    ' setting still writes its "!", so positions stay fixed.
                    advancedOptions &= If(sdfrmWizShadowProtect._advancedOptionsDialog.chkBackupThrottling.Checked, sdfrmWizShadowProtect._advancedOptionsDialog.tbarBackupThrottling.Value & "!", "!")
                    advancedOptions &= If(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPreSnapshot.Text.Length > 0, UrlEncode(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPreSnapshot.Text) & "!", "!")
                    advancedOptions &= If(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPostSnapshot.Text.Length > 0, UrlEncode(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPostSnapshot.Text) & "!", "!")
                    advancedOptions &= If(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPostBackup.Text.Length > 0, UrlEncode(sdfrmWizShadowProtect._advancedOptionsDialog.txtCommandsPostBackup.Text) & "!", "!")
                    advancedOptions &= Convert.ToInt32(sdfrmWizShadowProtect._advancedOptionsDialog.nudCommandsTimeout.Value) & "!"

                    ' Retention fields are added only when the retention page is still in
                    ' tcMainTabs; without it, the string ends after the timeout's "!".
                    If sdfrmWizShadowProtect._advancedOptionsDialog.tcMainTabs.TabPages.Contains(sdfrmWizShadowProtect._advancedOptionsDialog.tpRetention) Then
                        Dim retentionOptions As Integer = 0
                        If sdfrmWizShadowProtect._advancedOptionsDialog.chkRetentionEnabled.Checked Then
                            ' Both delete mode with enforce-before-next-full gives 2 + 8 = 10. The
                            ' other mode with enforce gives 9. Retention off gives 0. The image
                            ' count follows after a "!".
                            retentionOptions = If(sdfrmWizShadowProtect._advancedOptionsDialog.rbRetentionDeleteBoth.Checked, 2, 1)
                            If sdfrmWizShadowProtect._advancedOptionsDialog.chkRetentionEnforceBeforeNextFull.Checked Then retentionOptions += 8
                        Else
                            retentionOptions = 0
                        End If
                        advancedOptions &= retentionOptions & "!" & Convert.ToInt32(sdfrmWizShadowProtect._advancedOptionsDialog.nudImagesToRetain.Value)
                    End If

                    str &= backupOptions & "|" & advancedOptions & "|"
                Else
                    str &= "28||"
                End If
                ' Later and Now both write 8 and Weekly writes 3. If none of the three is checked,
                ' no type field is written and the later fields shift left by one.
                If sdfrmWizShadowProtect.rbSLater.Checked = True Then
                    str &= "8|"
                End If
                If sdfrmWizShadowProtect.rbSNow.Checked = True Then
                    str &= "8|"
                End If

                If sdfrmWizShadowProtect.rbSWeekly.Checked = True Then
                    str &= "3|"
                End If
                ' Writes 2 when chkExecute is checked and 1 otherwise; this field is present
                ' whatever schedule is chosen.
                If sdfrmWizShadowProtect.chkExecute.Checked = True Then
                    str &= "2|"
                Else
                    str &= "1|"
                End If

                If sdfrmWizShadowProtect.rbSLater.Checked = True Then
                    ' A one-off start is given as "yyyy-MM-dd HH:mm:ss" and followed by the same
                    ' fixed tail as the Now branch, which uses the current local time instead.
                    str &= "0," & sdfrmWizShadowProtect.dtpStartDate.Value.ToString("yyyy-MM-dd") & " " & sdfrmWizShadowProtect.dtpStartTime.Value.ToString("HH:mm:ss") & ",01/01/2050 0:30:00 PM,1,0,0,1!"
                ElseIf sdfrmWizShadowProtect.rbSNow.Checked = True Then
                    str &= "0," & Now.ToString("yyyy-MM-dd HH:mm:ss") & ",01/01/2050 0:30:00 PM,1,0,0,1!"
                ElseIf sdfrmWizShadowProtect.rbSWeekly.Checked = True Then
                    ' full backup section
                    Dim fdaysofweek As Integer = 0
                    ' Each weekday is one bit, from Sunday = 1 to Saturday = 64; Mon, Wed and Fri
                    ' give 2 + 8 + 32 = 42.
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbSun.Checked, 1, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbMon.Checked, 2, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbTue.Checked, 4, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbWed.Checked, 8, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbThu.Checked, 16, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbFri.Checked, 32, 0)
                    fdaysofweek += If(sdfrmWizShadowProtect.chkfbSat.Checked, 64, 0)
                    ' The full-backup section writes the start time twice, then the weekday mask.
                    str &= "0," & sdfrmWizShadowProtect.dtpFBStart.Value.ToString("HH:mm:ss") & "," & sdfrmWizShadowProtect.dtpFBStart.Value.ToString("HH:mm:ss") & "," & fdaysofweek & ",0,1!"

                    ' inc backup section
                    Dim idaysofweek As Integer = 0
                    ' The same bit layout is used for incremental days; chkibSub fills the 1 bit
                    ' that chkfbSun fills in the full section.
                    idaysofweek += If(sdfrmWizShadowProtect.chkibSub.Checked, 1, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibMon.Checked, 2, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibTue.Checked, 4, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibWed.Checked, 8, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibThu.Checked, 16, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibFri.Checked, 32, 0)
                    idaysofweek += If(sdfrmWizShadowProtect.chkibSat.Checked, 64, 0)
                    ' The incremental section holds the start and stop times, the minutes text as
                    ' typed (not checked as a number), and the weekday mask.
                    str &= "1, " & sdfrmWizShadowProtect.dtpinStart.Value.ToString("HH:mm:ss") & ", " & sdfrmWizShadowProtect.dtpIncStop.Value.ToString("HH:mm:ss") & "," & sdfrmWizShadowProtect.txtMinutes.Text & "," & idaysofweek & ",0,0!"
                End If
                ' The job is created first; the "0|0|0" that follows it is the same message the
                ' Refresh button sends.
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectCreate, str, , , , Me.Tag.ToString)
                sendCommand(Me.m_intComputerID, RemoteCommandIDs.ShadowProtectControl, "0|0|0", , , , Me.Tag.ToString)
            End If
        Catch ex As Exception
            ' Unlike the other handlers in this class, this one reports failures, such as a wizard
            ' field that throws while being read.
            MsgBox("Error creating the backup job: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The wizard stays alive until all its fields have been read above, and is disposed
            ' here even when an exception occurred.
            If sdfrmWizShadowProtect IsNot Nothing Then sdfrmWizShadowProtect.Dispose()
        End Try
    End Sub

    Private Sub txtBackupPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBackupPath.TextChanged
        ' The extensions group can only be edited while the backup path box is empty.
        If txtBackupPath.Text.Length > 0 Then
            gbxExtensions.Enabled = False
        Else
            gbxExtensions.Enabled = True
        End If
    End Sub

    Private Sub txtComment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComment.KeyUp
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnSaveComment_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveComment.Click
        ' Only callers with access level 1 on this computer can save. The text goes through
        ' CheckString before the UPDATE is run, and no confirmation is shown either way.
        If g_Permissions.ComputerAccess(1, Me.m_intComputerID) Then
            objDB.SQLString = "update computers set comment = " & CheckString(txtComment.Text, " ", True) & " where computerID = " & m_intComputerID
            objDB.Execute(objDB.SQLString)
        End If
    End Sub

    Private Sub lstGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGroups.DoubleClick
        Try
            ' Items whose text contains "-Group" open a group window; all others open a search by
            ' the parsed ID. With nothing selected, SelectedItem is Nothing and the resulting
            ' exception is caught without a message.
            If lstGroups.SelectedItem.ToString.Contains("-Group") Then
                objFrmMain.OpenWindow_Group(sender, e, modUtil.GetIDFromLBox(lstGroups))
            Else
                objFrmMain.OpenWindow_Search(GetIDFromLBox(lstGroups).ToString)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tabClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabClients.SelectedIndexChanged
        Try
            ' Sets the flag before calling tabclick so that the Click event raised by the same
            ' mouse click does not run tabclick again.
            m_SkipNextTabClick = "1"
            Call tabclick()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tabClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabClients.Click
        Try
            ' Clicking the tab that is already selected raises no SelectedIndexChanged, so the
            ' flag is empty and Click runs tabclick itself.
            If m_SkipNextTabClick = "1" Then
                m_SkipNextTabClick = ""
            Else
                Call tabclick()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
