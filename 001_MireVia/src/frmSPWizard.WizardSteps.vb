' Runs a tabbed backup wizard in which each Next and Back button moves TabWizard along a fixed tab
' order: tabMain, TabDrives, TabWhere, TabWhen, TabHow, TabSummary. Each Next button checks its
' own tab's input before it advances. Load fills the drive list and the location list from the
' database for m_ComputerID and sets default schedule times. The options tab's Next builds a
' plain-text summary of every choice, including those in the shared _advancedOptionsDialog when
' that dialog exists. That dialog is shown modelessly while this form is disabled, and its closed
' event re-enables the form. Finish closes with DialogResult.Yes and the close buttons close with
' Cancel.
Partial Public Class frmSPWizard
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs on every close path, including Finish, the Close buttons and F8, and drops the computer
  ''' id and database references.
  ''' </summary>
  Private Sub frmSPWizard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    m_ComputerID = Nothing
    objdb = Nothing
  End Sub
  Private Sub btnFinish_Click(sender As System.Object, e As System.EventArgs) Handles btnFinish.Click
    ' Finish is the only handler here that sets Yes; the Close buttons set Cancel, and F8 closes
    ' without setting any result.
    Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    Me.Close()
  End Sub

  ''' <summary>
  ''' One handler serves the Close button on each of the six tabs.
  ''' </summary>
  Private Sub Close_Click(sender As Object, e As EventArgs) Handles btnVolC.Click, btnNameC.Click, btnSchedC.Click, btnOptionsC.Click, btnWizC.Click, btnMainC.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
#Region "Backurp Summary"

  Private Sub btnMainNext_Click(sender As System.Object, e As System.EventArgs) Handles btnMainNext.Click
    Me.TabWizard.SelectedTab = Me.TabDrives
  End Sub

  ''' <summary>
  ''' The default image name comes from the first checked drive. For "C:\", trimming "\" and then
  ''' ":" gives "C", so the name is "C_VOL". The reserved "*:\" entry gives "*_VOL". The order of
  ''' the trims matters: trimming ":" first would leave "C:", because "\" is the last character. Any
  ''' exception is swallowed, so the user stays on this tab.
  ''' </summary>
  Private Sub btnVolNext_Click(sender As System.Object, e As System.EventArgs) Handles btnVolNext.Click
    Try
      If lstDrives.CheckedItems.Count > 0 Then
        txtImageName.Text = lstDrives.CheckedItems(0).Text.TrimEnd("\"c).TrimEnd(":"c) & "_VOL"
        Me.TabWizard.SelectedTab = Me.TabWhere
      Else
        MsgBox("Select Drive to Backup.", MsgBoxStyle.Exclamation)
      End If
    Catch
    End Try
  End Sub

  Private Sub btnNameNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNameNext.Click
    Try
      ' Both fields need at least two characters, so a one-character name or location is rejected.
      ' And (not AndAlso) evaluates both lengths.
      If txtImageName.Text.Length > 1 And cbxLocation.Text.Length > 1 Then
        Me.TabWizard.SelectedTab = Me.TabWhen
      Else
        MsgBox("Enter Image name and Location.", MsgBoxStyle.Exclamation)
      End If
    Catch
    End Try
  End Sub

  Private Sub btnSchedNext_Click(sender As System.Object, e As System.EventArgs) Handles btnSchedNext.Click
    ' The dialog is told whether the weekly schedule is chosen only if it already exists;
    ' btnAdvancedOptions_Click passes the same flag each time the dialog is shown.
    If _advancedOptionsDialog IsNot Nothing Then
      _advancedOptionsDialog.SetBackupTypeSpecificFields(Me.rbSWeekly.Checked)
    End If
    Me.TabWizard.SelectedTab = Me.TabHow
  End Sub

  Private Sub btnOptionsNext_Click(sender As System.Object, e As System.EventArgs) Handles btnOptionsNext.Click
    Try
      ' The match check applies only when image encryption is ticked. It fails when the
      ' confirmation differs or when the password is empty.
      If (chkPassword.Checked = True AndAlso (txtENPassConf.Text <> txtENPassword.Text Or txtENPassword.Text = "")) Then
        MsgBox("Passwords do not Match.", MsgBoxStyle.Exclamation)
      Else
        Dim strSummary As String = ""
        ' Only the first checked drive is reported, the same one used for the default image name;
        ' the drive tab will not advance unless at least one drive is checked.
        strSummary = strSummary & "Drive to Backup: " & lstDrives.CheckedItems(0).Text & vbNewLine
        strSummary = strSummary & "Backup Location: " & cbxLocation.Text.TrimEnd("\"c) & vbNewLine
        If txtUsername.Text <> "" Then
          strSummary = strSummary & "Username: " & txtUsername.Text & vbNewLine
          strSummary = strSummary & "Password: " & txtPassword.Text & vbNewLine
        End If
        strSummary = strSummary & vbNewLine & "Image Name: " & txtImageName.Text & vbNewLine
        If chkPassword.Checked = True Then strSummary = strSummary & "Image Password: " & txtENPassword.Text & vbNewLine
        ' The split size is reported only when splitting is ticked, with "kb" appended to the
        ' combo's text.
        If chkSplit.Checked = True Then strSummary = strSummary & "Image Size: " & cbxImageSize.Text & "kb" & vbNewLine
        strSummary = strSummary & "Compressed: " & cbxCompress.Text & vbNewLine
        strSummary = strSummary & "Comment: " & txtComment.Text & vbNewLine
        ' The advanced section appears only while a dialog instance is held;
        ' AdvancedOptionsClosing discards the instance on any result other than Yes, and then this
        ' section is left out.
        If _advancedOptionsDialog IsNot Nothing Then
          strSummary = strSummary & vbNewLine & "Advanced Options: " & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkBackupFreeSpace.Checked, "X", "  ") & "] Include free space" & vbNewLine
          ' The closing bracket sits inside each branch so that the throttle value is printed only
          ' when throttling is on, for example "[X] Performance Throttling = 50".
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkBackupThrottling.Checked, "X] Performance Throttling = " & _advancedOptionsDialog.tbarBackupThrottling.Value.ToString, "  ] Performance Throttling") & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkBackupDifferentials.Checked, "X", "  ") & "] Second and subsequent full backups are differentials" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkBackupMD5.Checked, "X", "  ") & "] Generate MD5 file when creating an image file" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkBackupReadFailures.Checked, "X", "  ") & "] Ignore read failures and continue backup" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkImageWriteCaching.Checked, "X", "  ") & "] Enable Write Caching" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkImageConcurrentExecution.Checked, "X", "  ") & "] Enable concurrent task execution" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkImageSelfHealing.Checked, "X", "  ") & "] Enable self-healing incremental recovery" & vbNewLine
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkImageUnexecutedTask.Checked, "X", "  ") & "] Auto execution of unexecuted task" & vbNewLine
          ' The commands block is printed when any one of the three command boxes has text, and
          ' then all three commands and the timeout are listed, even the empty ones.
          If _advancedOptionsDialog.txtCommandsPreSnapshot.Text.Length > 0 OrElse _advancedOptionsDialog.txtCommandsPostSnapshot.Text.Length > 0 OrElse _advancedOptionsDialog.txtCommandsPostBackup.Text.Length > 0 Then
            strSummary = strSummary & "Commands:" & vbNewLine
            strSummary = strSummary & "      Pre-snapshot: " & _advancedOptionsDialog.txtCommandsPreSnapshot.Text & vbNewLine
            strSummary = strSummary & "      Post-snapshot: " & _advancedOptionsDialog.txtCommandsPostSnapshot.Text & vbNewLine
            strSummary = strSummary & "      Post-backup: " & _advancedOptionsDialog.txtCommandsPostBackup.Text & vbNewLine
            strSummary = strSummary & "      Timeout: " & _advancedOptionsDialog.nudCommandsTimeout.Value.ToString & vbNewLine
          End If
          strSummary = strSummary & "[" & If(_advancedOptionsDialog.chkRetentionEnabled.Checked, "X", "  ") & "] Retention Policy enabled" & vbNewLine
          ' The retention details follow only when retention is enabled; nudImagesToRetain is
          ' converted to Integer so no decimal part is shown.
          If _advancedOptionsDialog.chkRetentionEnabled.Checked Then
            strSummary = strSummary & "      Images to retain: " & CInt(_advancedOptionsDialog.nudImagesToRetain.Value).ToString & vbNewLine
            strSummary = strSummary & "      [" & If(_advancedOptionsDialog.rbRetentionDeleteBoth.Checked, "X", "  ") & "] Delete both the full and incremental backup images in the set." & vbNewLine
            strSummary = strSummary & "      [" & If(_advancedOptionsDialog.rbRetentionDeleteIncremental.Checked, "X", "  ") & "] Delete only the incremental backup images (retain full backup images)." & vbNewLine
            strSummary = strSummary & "      [" & If(_advancedOptionsDialog.chkRetentionEnforceBeforeNextFull.Checked, "X", "  ") & "] Enforce policy before starting the next full backup." & vbNewLine
          End If
        End If
        strSummary = strSummary & vbNewLine

        ' Only Later, Now and Weekly add schedule lines; a Monthly choice adds nothing here.
        If Me.rbSLater.Checked = True Then
          strSummary = strSummary & "Backup Day: " & Me.dtpStartDate.Value.ToString("yyyy-MM-dd") & vbNewLine
          strSummary = strSummary & "Backup Time: " & Me.dtpStartTime.Value.ToString("h:mm tt") & vbNewLine
        ElseIf Me.rbSNow.Checked = True Then
          strSummary = strSummary & "Backup Time: Right Now" & vbNewLine
        ElseIf Me.rbSWeekly.Checked = True Then
          strSummary = strSummary & "Full Backup Time: " & Me.dtpFBStart.Value.ToString("h:mm tt") & vbNewLine
          strSummary = strSummary & "Full Backup Days: "
          ' Each control in the panel is taken as a CheckBox, and its Tag holds the weekday number
          ' passed to WeekdayName; the days are listed in the panel's control order, each followed
          ' by a space.
          For Each rbx As CheckBox In Me.pnlFullBackup.Controls
            If rbx.Checked Then
              strSummary = strSummary & WeekdayName(rbx.Tag) & " "
            End If
          Next
          strSummary = strSummary & vbNewLine
          strSummary = strSummary & "Incremental Backup Time: " & Me.dtpinStart.Value.ToString("h:mm tt") & vbNewLine
          strSummary = strSummary & "Incremental Backup Days: "
          ' Same pattern for the incremental day panel.
          For Each rbx As CheckBox In Me.pnlIncBAckup.Controls
            If rbx.Checked Then
              strSummary = strSummary & WeekdayName(rbx.Tag) & " "
            End If
          Next
          strSummary = strSummary & vbNewLine
          ' The repeat interval is copied straight from txtMinutes, which the key filter limits to
          ' digits.
          strSummary = strSummary & "Incremental Backup Repeat Every: " & Me.txtMinutes.Text & " Minutes" & vbNewLine
        End If
        Me.txtSummary.Text = strSummary
        ' Select(0, 0) places the caret at the start so the summary opens at its top line with no
        ' text highlighted; Finish is then made the active control.
        Me.txtSummary.Select(0, 0)
        Me.chkExecute.Focus()
        Me.btnFinish.Select()
        Me.TabWizard.SelectedTab = Me.TabSummary
      End If
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Each Back button returns to the previous tab in the wizard's order, without validation.
  ''' </summary>
  Private Sub btnSumBack_Click(sender As System.Object, e As System.EventArgs) Handles btnSumBack.Click
    Me.TabWizard.SelectedTab = Me.TabHow
  End Sub

  Private Sub btnOptionsBack_Click(sender As System.Object, e As System.EventArgs) Handles btnOptionsBack.Click
    Me.TabWizard.SelectedTab = Me.TabWhen
  End Sub

  Private Sub btnschedBack_Click(sender As System.Object, e As System.EventArgs) Handles btnschedBack.Click
    Me.TabWizard.SelectedTab = Me.TabWhere
  End Sub

  Private Sub btnNameBack_Click(sender As System.Object, e As System.EventArgs) Handles btnNameBack.Click
    Me.TabWizard.SelectedTab = Me.TabDrives
  End Sub

  Private Sub btnVolBack_Click(sender As System.Object, e As System.EventArgs) Handles btnVolBack.Click
    Me.TabWizard.SelectedTab = Me.tabMain
  End Sub

  ''' <summary>
  ''' Copies the shared database object first, because every query below goes through objdb.
  ''' </summary>
  Private Sub frmSPWizard_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    Me.objdb = objdbfrm

    ' Prepare list view for update and save current state
    Dim lvState As ListViewState = PrepareListView(lstDrives)

    ' The list carries the computer id in its Tag, next to the per-drive ids stored in each item's
    ' Tag.
    lstDrives.Tag = m_ComputerID

    ' A fixed first entry stands for the system reserved area. Its Tag is "*:" rather than a
    ' DriveID, and its file system and sizes read "Unknown".
    Dim lvi As ListViewItem = New ListViewItem("*:\")
    lvi.Tag = "*:"
    lvi.UseItemStyleForSubItems = True
    lvi.SubItems.Add("System Reserved")
    lvi.SubItems.Add("Unknown")
    lvi.SubItems.Add("Unknown")
    lvi.SubItems.Add("Unknown")
    lstDrives.Items.Add(lvi)

    ' Get drives from Database
    Dim ds As DataSet = objdb.ExecuteDataTable("select DriveID,Letter,Size,Free,FileSystem,Model,Missing,SmartStatus,Last_Date from drives where  FileSystem not in ('UKNFS','CDFS','DVDFS') AND Missing = 0 and ComputerID=" & m_ComputerID & ";")
    If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
      For Each Row As DataRow In ds.Tables(0).Rows
        lvi = lstDrives.Items.Add(Row("Letter").ToString & ":\")
        lvi.Tag = Row("DriveID").ToString
        lvi.UseItemStyleForSubItems = True
        lvi.SubItems.Add(Row("Model").ToString & ":")
        lvi.SubItems.Add(Row("FileSystem").ToString)
        lvi.SubItems.Add(Row("Size").ToString & " M")
        ' The last column is used space, Size minus Free in the same unit: Size 100000 and Free
        ' 40000 show "60000 M".
        lvi.SubItems.Add((CLng(Row("Size")) - CLng(Row("Free"))).ToString & " M")
        lvi = Nothing
      Next
    End If
    ' A failure in Dispose is ignored, so loading continues.
    Try
      ds.Dispose()
    Catch
    End Try
    ds = Nothing

    ' Add the listitems to the Listview and restore state
    FinishListView(lvState, True)

    ' The first location entry is the computer's NAS path, or the literal \\Server\Share when that
    ' is NULL (the backslashes are doubled for SQL string escaping). The drive roots follow as
    ' "C:\" and so on.
    Me.cbxLocation.Items.Add(Me.objdb.GetValue("Select IFNULL(NasDrive,'\\\\Server\\Share') From ComputerConfig Where ComputerID=" & Me.m_ComputerID, "-9999"))
    Me.cbxLocation.Items.AddRange(Me.objdb.GetValues("select convert(CONCAT(Letter,':\\') using latin1) from drives where FileSystem not in ('UKNFS','CDFS','DVDFS') AND Missing = 0 and ComputerID=" & Me.m_ComputerID & ";").ToArray())
    ' The stored backup credentials fill the username and password boxes; IFNULL turns a missing
    ' value into an empty string.
    Me.txtPassword.Text = Me.objdb.GetValue("Select IFNULL(BackupPass,'') From ComputerConfig Where ComputerID=" & Me.m_ComputerID, "-9999")
    Me.txtUsername.Text = Me.objdb.GetValue("Select IFNULL(BackupUser,'') From ComputerConfig Where ComputerID=" & Me.m_ComputerID, "-9999")
    ' Default times: full backups at 18:00, incrementals from 08:00 to 18:00, and a one-off run
    ' tomorrow at the current time of day.
    Me.dtpFBStart.Value = New DateTime(Now.Year, Now.Month, Now.Day, 18, 0, 0)
    Me.dtpIncStop.Value = New DateTime(Now.Year, Now.Month, Now.Day, 18, 0, 0)
    Me.dtpinStart.Value = New DateTime(Now.Year, Now.Month, Now.Day, 8, 0, 0)
    Me.dtpStartDate.Value = Now.AddDays(1)
    Me.dtpStartTime.Value = Now
    ' These select fixed entries by position, so reordering the combos' items changes the
    ' defaults.
    Me.cbxCompress.SelectedIndex = 5
    Me.cbxImageSize.SelectedIndex = 0
    ' Selecting the first location fires cbxLocation's TextChanged handler; the default NAS path
    ' begins with "\\", so the two location panels become visible.
    Me.cbxLocation.SelectedIndex = 0
  End Sub

#End Region

  ''' <summary>
  ''' The encryption password boxes can be edited only while encryption is ticked;
  ''' btnOptionsNext_Click checks them only in that case too.
  ''' </summary>
  Private Sub chkPassword_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPassword.CheckedChanged
    If chkPassword.Checked = True Then
      txtENPassConf.Enabled = True
      txtENPassword.Enabled = True
    Else
      txtENPassConf.Enabled = False
      txtENPassword.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' One handler serves all four schedule buttons. It hides every panel, then shows the panel for
  ''' the checked button; Monthly leaves all three hidden.
  ''' </summary>
  Private Sub rbSNow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbSMonthly.CheckedChanged, rbSWeekly.CheckedChanged, rbSLater.CheckedChanged, rbSNow.CheckedChanged
    pnlNow.Visible = False
    pnlLater.Visible = False
    pnlWeekly.Visible = False
    If rbSNow.Checked = True Then
      pnlNow.Visible = True
    ElseIf rbSLater.Checked = True Then
      pnlLater.Visible = True
    ElseIf rbSWeekly.Checked = True Then
      pnlWeekly.Visible = True
    ElseIf rbSMonthly.Checked = True Then
    End If
  End Sub

  Private Sub chkSplit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSplit.CheckedChanged
    If Me.chkSplit.Checked = True Then
      cbxImageSize.Enabled = True
    Else
      cbxImageSize.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Shared by the image size combo and the minutes box. It drops any key that is neither a digit
  ''' nor a control key, so Backspace still works.
  ''' </summary>
  Private Sub cbxImageSize_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cbxImageSize.KeyPress, txtMinutes.KeyPress
    Try
      If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
        e.Handled = True
      End If
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' The floor of 0 stops negative values, but 0 fires the TextChanged handler, whose integer
  ''' division by zero lands in its Catch and resets the text to "1". Non-numeric text makes CInt
  ''' throw, and that is ignored.
  ''' </summary>
  Private Sub btnDown_Click(sender As System.Object, e As System.EventArgs) Handles btnDown.Click
    Try
      Me.txtMinutes.Text = Math.Max(0, CInt(Me.txtMinutes.Text) - 1).ToString
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' There is no upper limit; an overflow past Integer.MaxValue throws and leaves the text
  ''' unchanged.
  ''' </summary>
  Private Sub btnUP_Click(sender As System.Object, e As System.EventArgs) Handles btnUP.Click
    Try
      Me.txtMinutes.Text = (CInt(Me.txtMinutes.Text) + 1).ToString
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' F1 opens help for this form's name, F7 spell-checks only if the global checker exists, F8
  ''' closes and F12 searches; other keys do nothing.
  ''' </summary>
  Private Sub MEKeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    Try
      Select Case e.KeyCode
        Case Keys.F1 ' Help
          OpenHelp(Me.Name)
        Case Keys.F7 ' Spell Check
          If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
        Case Keys.F8 ' Close
          Me.Close()
        Case Keys.F12 ' Search
          Search(Me)
        Case Else
      End Select
    Catch

    End Try

  End Sub

  ''' <summary>
  ''' Backups per day count both ends of the window: minutes between start and stop, integer-divided
  ''' by the interval, plus one. For 08:00 to 18:00 every 60 minutes: 600 \ 60 + 1 = 11.
  ''' </summary>
  Private Sub dtpIncStop_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpinStart.ValueChanged, dtpIncStop.ValueChanged, txtMinutes.TextChanged
    Try
      ' A stop time earlier than the start is treated as the next day. For 22:00 to 02:00 every 30
      ' minutes: 240 \ 30 + 1 = 9. The other branch subtracts the full DateTime values.
      If Me.dtpIncStop.Value.TimeOfDay < Me.dtpinStart.Value.TimeOfDay Then
        Me.lblBackupsPerDay.Text = (CLng(Me.dtpIncStop.Value.TimeOfDay.Add(TimeSpan.FromDays(1)).Subtract(Me.dtpinStart.Value.TimeOfDay).TotalMinutes) \ CInt(Me.txtMinutes.Text) + 1L).ToString
      Else
        Me.lblBackupsPerDay.Text = (CLng(Me.dtpIncStop.Value.Subtract(Me.dtpinStart.Value).TotalMinutes) \ CInt(Me.txtMinutes.Text) + 1L).ToString
      End If
    Catch
      ' Empty, non-numeric or zero minutes end up here. Setting "1" fires this handler again
      ' through TextChanged, and that second pass succeeds.
      Me.txtMinutes.Text = "1"
    End Try
  End Sub

  ''' <summary>
  ''' Reacts to every text change, typed or selected. A path starting with "\\" shows Panel12 and
  ''' Panel13, and any other path hides them.
  ''' </summary>
  Private Sub cbxLocation_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxLocation.TextChanged
    Try
      If Me.cbxLocation.Text.StartsWith("\\") Then
        Me.Panel12.Visible = True
        Me.Panel13.Visible = True
      Else
        Me.Panel12.Visible = False
        Me.Panel13.Visible = False
      End If
    Catch
    End Try
  End Sub

  Private Sub btnAdvancedOptions_Click(sender As System.Object, e As System.EventArgs) Handles btnAdvancedOptions.Click
    ' Only allows a single copy of the Advanced Options dialog to be open
    '    at a time.
    If _advancedOptionsDialog Is Nothing Then
      ' A new dialog is created only after the previous one was discarded, so the handler is
      ' attached once per instance.
      _advancedOptionsDialog = New frmSPAdvancedOptions()

      ' Close the Advanced Options dialog with handler.  This is used by it to
      '    signify to the main wizard that any changes made to advanced options
      '    should be accepted.  If the dialog is simply closed by the standard
      '    method (clicking X, alt-f4, etc...) then the call to SetResult to
      '    record that the values should be accepted will not execute.
      AddHandler _advancedOptionsDialog.AddJobDialogClosed,
          New frmSPAdvancedOptions.AddJobDialogClosedEventHandler(AddressOf AdvancedOptionsClosing)
    End If

    ' Disable this form so it cannot be accessed.  NOTE: The parent
    '    must be disabled to prevent the user from using its controls.
    '    Otherwise, the Advanced Options dialog cannot be modal with respect
    '    to its parent without parenting itself to use it.  This does not
    '    seem to work and causes strange behavior for the end user. 
    Me.Enabled = False

    ' Show the Advanced Options dialog.
    _advancedOptionsDialog.Visible = True
    _advancedOptionsDialog.Show()

    ' Called after Show on every open, so the dialog always reflects the current weekly choice.
    _advancedOptionsDialog.SetBackupTypeSpecificFields(Me.rbSWeekly.Checked)
  End Sub

  ''' <summary>
  ''' While the wizard is disabled, activating it brings the visible advanced dialog back to the
  ''' front.
  ''' </summary>
  Private Sub frmSPWizard_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
    If Me.Enabled = False Then
      If _advancedOptionsDialog IsNot Nothing Then
        If _advancedOptionsDialog.Visible Then
          _advancedOptionsDialog.BringToFront()
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Runs when the dialog raises AddJobDialogClosed. Any result but Yes closes and discards the
  ''' instance, so the next open starts fresh and the summary omits the advanced section. A Yes
  ''' keeps the instance, whose values the summary then reads.
  ''' </summary>
  Private Sub AdvancedOptionsClosing()
    Try
      If _advancedOptionsDialog.DialogResult <> System.Windows.Forms.DialogResult.Yes Then
        ' Any changes made to the Advanced Options dialog should not be saved.
        _advancedOptionsDialog.Close()
        _advancedOptionsDialog = Nothing
      End If
    Finally
      ' Restore the calling form back to normal.
      Me.Enabled = True
      ' The Finally block re-enables and raises the wizard even if closing the dialog throws.
      Me.BringToFront()
    End Try
  End Sub
End Class
