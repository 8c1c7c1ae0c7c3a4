' Editing events for the template form come through here. Almost every edit ends by enabling
' btnSave, and that enabled state is how the form tracks unsaved changes. Each "apply this item"
' checkbox enables or disables the sibling controls in its own container. A list of custom
' name/value properties is edited through one entry area, and bPropertyAddMode decides whether
' ButtonAddProperty adds a row or updates one. m_AllProperties holds the property catalog, and its
' rows must stay in the same order as the ComboBoxPropertyNames items. The antivirus policy combo
' always keeps a sentinel item with Id -1 at index 0.
Imports EvvaLinCommon
Imports System.ComponentModel
Imports MireVia.Localization

Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Reads the list from the LocalizationService singleton every time the property is read, so
    ''' nothing is cached on the form.
    ''' </summary>
    Public ReadOnly Property AvailableLanguagePacks As IEnumerable(Of System.Globalization.CultureInfo)
        Get
            Return LocalizationService.Instance.AvailableLanguagePacks
        End Get
    End Property

    ''' <summary>
    ''' Setting the value the property already holds does nothing, so Save is not enabled and
    ''' PropertyChanged is not raised for a redundant assignment.
    ''' </summary>
    Public Property SelectedLanguagePack As String
        Set(value As String)
            ' VB string equality treats Nothing and "" as equal, so switching between those two is
            ' not counted as a change.
            If value = _selectedLanguagePack Then Return
            _selectedLanguagePack = value
            Me.btnSave.Enabled = True
            ' The name passed must match the property name exactly for bound listeners to react,
            ' so renaming the property means updating this string too.
            Me.NotifyPropertyChanged("SelectedLanguagePack")
        End Set

        Get
            Return _selectedLanguagePack
        End Get
    End Property

    Public Property LanguagePackEnabled As Boolean
        Get
            Return _languagePackEnabled
        End Get
        Set(value As Boolean)
            ' Like SelectedLanguagePack, this setter only marks the form changed and notifies
            ' listeners when the value really differs.
            If value = _languagePackEnabled Then Return
            _languagePackEnabled = value
            btnSave.Enabled = True
            Me.NotifyPropertyChanged("LanguagePackEnabled")
        End Set
    End Property

    ''' <summary>
    ''' Walks the control tree depth-first and enables each descendant, handling a container's
    ''' children before the container's own checkbox logic. For checkboxes, a Tag that parses as an
    ''' integer controls visibility: Tag "1" shows the box, Tag "0" or "2" hides it, and a missing
    ''' or non-numeric Tag such as "x" leaves visibility as it is.
    ''' </summary>
    Private Sub ActivateEveryThing(ByVal c As Control)
        For Each cc As Control In c.Controls
            cc.Enabled = True
            If cc.Controls.Count > 0 Then
                Call ActivateEveryThing(cc)
            End If
            ' The Try sits inside the loop so that an exception on one control does not stop the
            ' remaining siblings from being processed.
            Try
                If TypeOf (cc) Is CheckBox Then
                    ' Clearing ThreeState matters to the enable/disable handler below, which skips
                    ' three-state checkboxes. After this runs, no checkbox is exempt for that
                    ' reason.
                    DirectCast(cc, CheckBox).ThreeState = False
                    Dim v As Integer
                    If Not cc.Tag Is Nothing AndAlso Integer.TryParse(cc.Tag.ToString(), v) Then
                        cc.Visible = (v = 1)
                    End If
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Shared by MenuItem1 and btnLoadIcon. Any exception, including an invalid file rejected by
    ''' the Icon constructor, ends in the Catch and is reported as an invalid icon.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, btnLoadIcon.Click
        Try
            Using dialog As New System.Windows.Forms.OpenFileDialog()
            dialog.Filter = "ICON|*.ico"
            dialog.ShowDialog(Me)
            ' A cancelled dialog leaves FileName empty, so the method exits here. Leaving a Using
            ' block this way still disposes the dialog.
            If dialog.FileName = "" Then Exit Sub
            If IO.File.Exists(dialog.FileName) Then
                Dim tr As IO.FileInfo = New IO.FileInfo(dialog.FileName)
                ' The limit is compared in bytes, so a 51,999-byte file passes and a 52,001-byte
                ' file is refused.
                If tr.Length > 52000 Then
                    MsgBox("The icon file is too large to be used in a template. Max size is 50k", MsgBoxStyle.Critical)
                    Return
                End If
                ' ToBitmap produces a separate Bitmap, so the Icon can be disposed at the end of
                ' this block while the PictureBox keeps its image.
                Using ico As New System.Drawing.Icon(dialog.FileName)
                    Me.pbxTray.Image = ico.ToBitmap
                End Using
                ' The Tag keeps the chosen file path, while the Image only holds the rendered
                ' bitmap.
                Me.pbxTray.Tag = dialog.FileName
                pbxTray.Enabled = True
                Me.btnSave.Enabled = True
            End If
            End Using
        Catch
            MsgBox("This file is not a valid Icon File", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnNewSched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewSched.Click
        Try
            ' The schedule editor is opened with 0 and shown modally. The schedule list below is
            ' reloaded however the dialog closes, so a schedule created there shows up.
            Dim sch As frmSchedule = New frmSchedule(0)
            sch.ShowDialog(Me)
            ' Each item is a single string made of the name, a null character and the ScheduleID,
            ' converted to latin1 and sorted by name. trayMenus_MenuSaved builds its list entries
            ' in the same shape.
            Dim schedules As Object() = objDB.GetValues("Select convert(CONCAT(Name,CHAR(0),ScheduleID) using latin1) from schedules order by Name").ToArray
            cbxSchedule.Items.Clear()
            cbxSchedule.Items.AddRange(schedules)
        Catch ex As Exception
            LogEvent("btnNewSched_Click Error: " & ex.Message)
        End Try
    End Sub

    Private Sub btnEditSched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSched.Click
        Try
            ' The editor receives whatever GetIDFromCombo returns for the current selection. The
            ' combo is not reloaded afterwards.
            Dim sch As frmSchedule = New frmSchedule(modUtil.GetIDFromCombo(Me.cbxSchedule))
            sch.StartPosition = FormStartPosition.CenterParent
            sch.ShowDialog(Me)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the form. Any exception raised by a shortcut's action is swallowed.
    ''' </summary>
    Private Sub frmTemplate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1 : OpenHelp(Me.Name)
                Case Keys.F2 : ShowReplacements(Me, "", 0, -1, Nothing)
                Case Keys.F5 : Me.LoadData()
                ' PerformClick only raises Click on a button that can be selected, so F6 saves
                ' only while btnSave is enabled, which means after some change.
                Case Keys.F6 : Me.btnSave.PerformClick()
                Case Keys.F7 : If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8 : Close()
                Case Keys.F11
                    ' The template ID is used when it is positive, otherwise the computer ID is
                    ' located under "frmOutput". When neither ID is positive, F11 does nothing.
                    If m_TemplateID > 0 Then
                        FindInTree(Me.m_TemplateID, Me.Name)
                    ElseIf m_ComputerID > 0 Then
                        FindInTree(Me.m_ComputerID, "frmOutput")
                    End If
                Case Keys.F12 : Search(Me)
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' One handler covers the change events of many controls. The message and RSS text boxes are
    ''' wired to Click rather than TextChanged, so clicking into one of them is what marks the form
    ''' changed.
    ''' </summary>
    Private Sub txtTrayText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtName.TextChanged, txtSvrAddress.TextChanged, cbxSDay.SelectedIndexChanged, cbxBDay.SelectedIndexChanged, cbxUDay.SelectedIndexChanged, _
    txtCacheDir.TextChanged, txtTempDir.TextChanged, chkCUpdate.CheckedChanged, chkCApps.CheckedChanged, chkCPatch.CheckedChanged, _
    cbxSchedule.SelectedIndexChanged, cbxPDay.SelectedIndexChanged, chkAllowVNC.CheckedChanged, cbxVNCMode.SelectedIndexChanged, cbxReboot.SelectedIndexChanged, _
    txtHelp.TextChanged, chkShowHelp.CheckedChanged, txtSupport.TextChanged, chkShowSupport.CheckedChanged, txtCustom.TextChanged, _
    txtCustomMenu.TextChanged, chkShowCustom.CheckedChanged, txtTrayText.TextChanged, chkShowTray.CheckedChanged, txtAddRem.TextChanged, _
    txtBackupPass.TextChanged, txtBackupUser.TextChanged, txtBackupSvr.TextChanged, chkDebug.CheckedChanged, txtNASDrive.TextChanged, _
    txtVNCConnectMessage.Click, txtBalloonTipTitleText.Click, txtNewMessageText.Click, txtSystemMessageTitle.Click, txtShutdownMessage.Click, _
    txtRegExpMessage.Click, txtFileExpMessage.Click, txtRestartLogoffMessage.Click, txtTechConnectedTitle.Click, txtServiceTicketTitle.Click, _
    txtTicketSubjectName.Click, txtTicketFromName.Click, txtRSSFeedAddress1.Click, txtNewRSSFeedText.Click, txtRSSFeedAddress4.Click, _
    txtRSSFeedAddress3.Click, txtRSSFeedAddress2.Click, cbxWindowsUpdateMode.SelectedIndexChanged, cbxScreenShotMode.SelectedIndexChanged, cbxFileExMode.SelectedIndexChanged, _
    cbxRegEditMode.SelectedIndexChanged, txtScreenShotMessage.Click, chkDisablePoweredBy.CheckedChanged, cbxEventLogMode.SelectedIndexChanged, chkEnableRSS.CheckedChanged, _
    chkShowTicketStatus.CheckedChanged, chkNoExit.CheckedChanged, chkVerifyLookupEmail.CheckedChanged, chkInterruptUserWithChat.CheckedChanged, chkSvrAddress.CheckedChanged, _
    txtNewTechChatMessage.Click, txtChatTitle.TextChanged, ChkSSL4Revoke.CheckedChanged, ChkSSL3Name.CheckedChanged, ChkSSL2CA.CheckedChanged, _
    ChkSSL1Expired.CheckedChanged, chkSSLPolicy.CheckedChanged, ChkSSL16All.CheckedChanged, txtCachePassword.TextChanged, txtCacheUsername.TextChanged, _
    txtProxyPass.TextChanged, txtProxyUser.TextChanged, txtProxyServer.TextChanged, chkPatchReboot.CheckedChanged, cbxPatchReboot.SelectedIndexChanged, _
    HeartbeatTurnOnCheckBox.CheckedChanged, HeartbeatIntervalTextBox.TextChanged
        OnFormChange()
    End Sub

    Private Sub cbxUTime_ValueChanged(sender As Object, e As System.EventArgs) Handles _
    cbxSTime.ValueChanged, cbxBTime.ValueChanged, cbxPTime.ValueChanged, cbxUTime.ValueChanged
        ' The four time pickers use ValueChanged, so they need their own handler. Like the others,
        ' it only marks the form changed.
        OnFormChange()
    End Sub

    Private Sub cbxUWindow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    cbxSWindow.SelectedIndexChanged, cbxBWindow.SelectedIndexChanged, cbxPWindow.SelectedIndexChanged, cbxUWindow.SelectedIndexChanged
        OnFormChange()
    End Sub

    Private Sub cbxFreq_TextChanged(sender As Object, e As System.EventArgs) Handles cbxFreq.TextChanged
        ' Text that is not numeric, including an emptied box, is put back to "300", so the field
        ' cannot be left blank. Any other number shows the advisory on every change: typing "600"
        ' over "300" keystroke by keystroke shows it for "6", "60" and "600". Assigning Text here
        ' raises this event again, and that nested pass sees "300" and only calls OnFormChange.
        If Not IsNumeric(Me.cbxFreq.Text) Then Me.cbxFreq.Text = "300"
        If Me.cbxFreq.Text <> "300" Then MsgBox("Changing the frequency to anything other than 300 is not recommended, to increase checkin time set the computer to a Master. The System is designed around a 5 minute checkin time and locations with at least 3 computers one of them master, This provides 20-30 second average FasTalk Time", MsgBoxStyle.Information)
        OnFormChange()
    End Sub

    Private Sub chkRSSFeedAddress1_CheckedChanged(sender As Object, e As System.EventArgs) Handles _
    chkVNCConnectMessage.Click, chkBalloonTipTitleText.Click, chkNewMessageText.Click, chkSystemMessageTitle.Click, chkShutdownMessage.Click, _
    chkRegExpMessage.Click, chkFileExpMessage.Click, chkRestartLogoffMessage.Click, chkTechConnectedTitle.Click, chkServiceTicketTitle.Click, _
    chkTicketSubjectName.Click, chkTicketFromName.Click, chkRSSFeedAddress1.Click, chkRSSFeedAddress1.CheckedChanged, chkNewRSSFeedText.Click, _
    chkRSSFeedAddress4.Click, chkRSSFeedAddress3.Click, chkRSSFeedAddress2.Click, chkWindowsUpdateMode.Click, chkScreenShotMode.Click, _
    chkFileExMode.Click, chkRegEditMode.Click, chkScreenShotMessage.Click, chkEventLogMode.Click, chkVNCMode.Click, _
    chkReboot.Click, chkTrayText.Click, chkAddRem.Click, chkHelp.Click, chkSupport.Click, _
    chkCustom.Click, chkNASDrive.Click, chkBackupPass.Click, chkBackupUser.Click, chkBackupSvr.Click, _
    chkCacheDir.Click, chkTempDir.Click, chkSvrAddress.Click, chkS.Click, chkB.Click, _
    chkP.Click, chkU.Click, chkTrayIcon.Click, chkNewTechChatMessage.Click, chkChatTitle.Click, _
    chkFrequency.Click, chkSSLPolicy.Click, chkCachePassword.Click, chkCacheUsername.Click, chkProxyPass.Click, _
    chkProxyUser.Click, chkProxyServer.Click, HeartbeatSettingsCheckBox.Click
        ' Every event wired to this handler belongs to a CheckBox, so the implicit conversion of
        ' sender holds.
        Dim chk As CheckBox = sender
        ' The tip appears only when a box is unchecked, only while ShownMessage is False, and only
        ' if the TemplateHideTip setting (read with a default of "False") is not true. And does
        ' not short-circuit, so the setting is read on every call.
        If ShownMessage = False And chk.Checked = False And CBool(objConfig.Prop("TemplateHideTip", "False")) = False Then
            MsgBox("Disabling an item will not change the items setting for any agent that uses this template." & vbNewLine & "To reset the setting change the value to what you want or apply another template with the value set.", MsgBoxStyle.Information)
            ShownMessage = True
        End If
        ' chk is itself one of its parent's controls. Non-checkbox siblings follow chk.Checked,
        ' and unchecking clears any TextBox, which discards the value typed in it.
        For Each c As Control In chk.Parent.Controls
            If TypeOf (c) IsNot CheckBox Then
                c.Enabled = chk.Checked
                If TypeOf (c) Is TextBox Then
                    If chk.Checked = False Then
                        c.Text = ""
                    End If
                End If
            ElseIf TypeOf (c) Is CheckBox Then
                ' Three-state checkboxes are skipped entirely. Of the other checkboxes, those
                ' tagged "1" keep their enabled state, so chk stays clickable after being
                ' unchecked only if it is three-state or tagged "1".
                If DirectCast(c, CheckBox).ThreeState Then
                    Continue For
                End If
                If c.Tag Is Nothing Then
                    c.Enabled = chk.Checked
                ElseIf c.Tag.ToString <> "1" Then
                    c.Enabled = chk.Checked
                End If
            End If
        Next

        ' chkPatchReboot is available only while chkS is checked. Setting Checked in code raises
        ' CheckedChanged but not Click, so chkPatchReboot_Click does not run from here.
        If chk.Name = "chkS" Then
            If chk.Checked = True Then
                chkPatchReboot.Enabled = True
            Else
                chkPatchReboot.Enabled = False
                chkPatchReboot.Checked = False
            End If
        End If
        ' chkReboot also controls cbxPatchReboot and Label74, besides its own siblings.
        If chk.Name = "chkReboot" Then
            cbxPatchReboot.Enabled = chk.Checked
            Label74.Enabled = chk.Checked
        End If
        ' This uses the same ReadWrite permission test as OnFormChange, so a read-only user can
        ' toggle boxes without ever enabling Save.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReadWrite) Then Me.btnSave.Enabled = True
    End Sub

    Private Sub lstMenus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnAddMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnNewMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnMenuDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub trayMenus_ItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trayMenus.ItemChanged
        btnSave.Enabled = True
    End Sub

    Private Sub trayMenus_MenuDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles trayMenus.MenuDeleted

    End Sub

    Private Sub trayMenus_MenuSaved(ByVal sender As Object, ByVal e As System.EventArgs) Handles trayMenus.MenuSaved
        ' The ID from the current AllMenuList selection is compared with the ID of the menu that
        ' was just saved, which arrives as sender.
        Dim ChangingID As Integer = modUtil.GetIDFromCombo(Me.trayMenus.AllMenuList)
        Dim NewMenu As _TrayMenu = sender
        ' When the IDs match, the selected entry is rewritten in place as name, null character and
        ' MenuID, so a rename shows up. Otherwise the menu is appended to ActiveMenuList, and only
        ' that branch enables Save.
        If ChangingID = NewMenu.MenuID Then
            Me.trayMenus.AllMenuList.Items(Me.trayMenus.AllMenuList.SelectedIndex) = CType(sender, _TrayMenu).Name & vbNullChar & CType(sender, _TrayMenu).MenuID
        Else
            Me.trayMenus.ActiveMenuList.Items.Add(CType(sender, _TrayMenu).Name & vbNullChar & CType(sender, _TrayMenu).MenuID)
            btnSave.Enabled = True
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Whatever the user picks, the box returns to Indeterminate. The nested CheckedChanged
        ' that this can raise ends because the second assignment changes nothing.
        CheckBox1.CheckState = CheckState.Indeterminate
    End Sub

    Private Sub chkPatchReboot_Click(sender As Object, e As System.EventArgs) Handles chkPatchReboot.Click
        ' While reboot-on-patch is checked, the S day, time and window controls are locked. Only
        ' Click is handled, so changing Checked in code leaves their state as it was.
        If chkPatchReboot.Checked = True Then
            cbxSDay.Enabled = False
            cbxSTime.Enabled = False
            cbxSWindow.Enabled = False
        Else
            cbxSDay.Enabled = True
            cbxSTime.Enabled = True
            cbxSWindow.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Add mode lets a new name be typed into the combo. Save mode locks the name so that
    ''' ButtonAddProperty_Click updates the list row with that exact name.
    ''' </summary>
    Private Sub SetPropertyAddButtonText(ByVal argMakeAdd As Boolean)
        If argMakeAdd Then
            Me.ButtonAddProperty.Text = "Add"
            bPropertyAddMode = True
            ComboBoxPropertyNames.Enabled = True
        Else
            Me.ButtonAddProperty.Text = "Save"
            bPropertyAddMode = False
            ComboBoxPropertyNames.Enabled = False
        End If
    End Sub

    Private Sub ButtonAddProperty_Click(sender As Object, e As System.EventArgs) Handles ButtonAddProperty.Click
        Try
            Dim sPropertyName As String = ComboBoxPropertyNames.Text
            Dim sPropertyValue As String = TextBoxPropertyValue.Text
            ' An empty name, or one longer than 50 characters, is rejected. Names of 1 to 50
            ' characters pass this check.
            If sPropertyName.Length = 0 OrElse sPropertyName.Length > 50 Then
                MessageBox.Show("Name must be between 3 and 50 characters.")
                Exit Sub
            End If
            If sPropertyValue.Length > 255 Then
                MessageBox.Show("Value must be 255 characters or less.")
                Exit Sub
            End If
            If bPropertyAddMode Then
                ' Add mode refuses a name that already appears as the text of any row, then
                ' appends the name with its value as the second column.
                For Each li As ListViewItem In Me.lstProperties.Items
                    If li.Text = sPropertyName Then
                        MessageBox.Show("'" & sPropertyName & "' is already a property.")
                        Exit Sub
                    End If
                Next
                Dim nli As ListViewItem = Me.lstProperties.Items.Add(sPropertyName)
                nli.SubItems.Add(sPropertyValue)
                ' Clearing the entry after adding also switches back to Add mode, ready for the
                ' next property.
                ClearPropertyEntry()
                OnFormChange()
            Else
                ' Save mode finds the row by name and overwrites SubItems(1), the value column. If
                ' the row has been deleted meanwhile, nothing matches and the message below is
                ' shown.
                For Each li As ListViewItem In Me.lstProperties.Items
                    If li.Text = sPropertyName Then
                        li.SubItems(1).Text = sPropertyValue
                        OnFormChange()
                        Exit Sub
                    End If
                Next
                MessageBox.Show("'" & sPropertyName & "' no longer appears to exist in list.")
            End If
        Catch ex As Exception
            LogEvent("ButtonAddProperty_Click Error: " & ex.Message)
        End Try
    End Sub

    Private Sub ClearPropertyEntry()
        ComboBoxPropertyNames.Text = ""
        TextBoxPropertyValue.Text = ""
        SetPropertyAddButtonText(True)
    End Sub

    Private Sub ButtonClearProperty_Click(sender As Object, e As System.EventArgs) Handles ButtonClearProperty.Click
        ClearPropertyEntry()
    End Sub

    Private Sub lstProperties_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstProperties.SelectedIndexChanged
        Try
            Dim lvic As ListView.SelectedListViewItemCollection = Me.lstProperties.SelectedItems
            ' SelectedIndexChanged also fires when a selection is removed, and then SelectedItems
            ' is empty. The early exit keeps whatever the entry fields already hold.
            If lvic Is Nothing OrElse lvic.Count = 0 Then Exit Sub
            Dim lvi As ListViewItem = lvic(0)
            ComboBoxPropertyNames.Text = lvi.Text
            TextBoxPropertyValue.Text = lvi.SubItems(1).Text.ToString
            ' Loading a row into the entry fields switches to Save mode, so the next button press
            ' updates that row instead of adding a duplicate.
            SetPropertyAddButtonText(False)
        Catch ex As Exception
            LogEvent("lstProperties_SelectedIndexChanged Error: " & ex.Message)
        End Try
    End Sub

    Private Sub ButtonManageProperties_Click(sender As Object, e As System.EventArgs) Handles ButtonManageProperties.Click
        Try
            Dim tmpEditGlobal As New frmTemplatePropertyManagement
            tmpEditGlobal.ShowDialog(Me)
            ' A property that was just added is preselected after the reload. Otherwise the
            ' catalog is reloaded only when the dialog reports a change.
            If tmpEditGlobal.LastAddedProperty <> "" Then
                ' Display it in main combo box
                FillInPropertyNames(tmpEditGlobal.LastAddedProperty)
            Else
                If tmpEditGlobal.ChangeMade Then
                    FillInPropertyNames()
                End If
            End If
        Catch ex As Exception
            LogEvent("ButtonManageProperties_Click Error: " & ex.Message)
        End Try
    End Sub

    Private Sub ComboBoxPropertyNames_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBoxPropertyNames.SelectedIndexChanged
        Try
            ' The description is looked up by index, which relies on FillInPropertyNames adding
            ' exactly one combo item per catalog row, in row order. Column 1 is
            ' PropertyDescription. An index of -1 or one past the last row gives the fallback
            ' text.
            If Not (m_AllProperties Is Nothing) AndAlso
                m_AllProperties.Tables.Count > 0 AndAlso
                Me.ComboBoxPropertyNames.SelectedIndex >= 0 AndAlso
                m_AllProperties.Tables(0).Rows.Count > Me.ComboBoxPropertyNames.SelectedIndex Then
                Me.LabelPropertyDescription.Text = m_AllProperties.Tables(0).Rows(Me.ComboBoxPropertyNames.SelectedIndex).Item(1).ToString
            Else
                Me.LabelPropertyDescription.Text = "No Description Available"
            End If
        Catch ex As Exception
            LogEvent("ComboBoxPropertyNames_SelectedIndexChanged Error: " & ex.Message)
        End Try
    End Sub

    Private Sub FillInPropertyNames(Optional ByVal argPropertyName As String = "")
        Try
            Dim iCount As Integer = 0
            Dim iSelect As Integer = 0
            ' The query runs before the combo is cleared, so if it throws, both the combo and
            ' m_AllProperties keep their previous contents.
            m_AllProperties = Me.objDB.ExecuteDataTable("SELECT PropertyName,PropertyDescription from TemplateAvailableProperties order by PropertyName")
            Me.ComboBoxPropertyNames.Items.Clear()
            If Not (m_AllProperties Is Nothing) AndAlso m_AllProperties.Tables.Count > 0 AndAlso m_AllProperties.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In m_AllProperties.Tables(0).Rows
                    Me.ComboBoxPropertyNames.Items.Add(dr.Item(0).ToString)
                    ' Names are matched without regard to case, and the last match wins. With no
                    ' argument, or no match, iSelect stays 0 and the first item is selected.
                    If dr.Item(0).ToString.ToLower = argPropertyName.ToLower Then iSelect = iCount
                    iCount += 1
                Next
            End If
            ' iSelect is below Count whenever there is at least one item. With an empty catalog, 0
            ' is not below 0, the Else branch finds no items, and nothing is selected. Setting
            ' SelectedIndex refreshes the description through the handler above.
            If iSelect < Me.ComboBoxPropertyNames.Items.Count Then
                Me.ComboBoxPropertyNames.SelectedIndex = iSelect
            Else
                If Me.ComboBoxPropertyNames.Items.Count > 0 Then Me.ComboBoxPropertyNames.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogEvent("FillInPropertyNames Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This routine has no Handles clause. It removes only the first selected row, and only after
    ''' the user answers Yes, then resets the entry area to Add mode.
    ''' </summary>
    Friend Sub DeletePropertyListView(sender As Object, e As System.EventArgs)
        Try
            Dim lvic As ListView.SelectedListViewItemCollection = Me.lstProperties.SelectedItems
            If lvic IsNot Nothing AndAlso lvic.Count > 0 Then
                Dim lvi As ListViewItem = lvic(0)
                Dim question As String = String.Format("Delete '{0}' from this template?", lvi.Text)
                Select Case MsgBox(question, MsgBoxStyle.YesNo, "Delete Property?")
                    Case MsgBoxResult.Yes
                        Me.lstProperties.Items.Remove(lvi)
                        ClearPropertyEntry()
                        OnFormChange()
                    Case Else
                End Select
            Else
                MessageBox.Show("No entry selected for deletion")
            End If
        Catch ex As Exception
            LogEvent("Error in delete function:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This is the shared way to mark the form changed. It can only enable Save, never disable it,
    ''' and does nothing for users without ReadWrite access.
    ''' </summary>
    Private Sub OnFormChange()
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReadWrite) Then Me.btnSave.Enabled = True
    End Sub


    Private Sub LoadAvTemplates(ByVal argPolicyId As Integer)
        Try
            Me.AvPolicyComboBox.Items.Clear()
            ' The sentinel item with Id -1 always sits at index 0, so each database row i ends up
            ' at combo index i + 1.
            Me.AvPolicyComboBox.Items.Add(New clsGenericDataHolder With {.Id = -1, .Name = "<Ignore for this Template>"})
            ' Each SelectedIndex assignment in this method raises SelectedIndexChanged, so
            ' AvTemplateChanged enables Save while the list is loading.
            Me.AvPolicyComboBox.SelectedIndex = 0
            Dim strSelect As String = "SELECT `TemplatePolicyId`, `Name` FROM `AntiVirusTemplatePolicy` ORDER BY `Name`"
            Using ds As DataSet = Me.objDB.ExecuteDataTable(strSelect)
                If Not ds Is Nothing Then
                    If ds.Tables.Count > 0 Then
                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            Dim dr As DataRow = ds.Tables(0).Rows(i)
                            Me.AvPolicyComboBox.Items.Add(New clsGenericDataHolder With {.Id = CType(dr("TemplatePolicyId"), Integer), .Name = dr("Name").ToString})
                            ' Worked example: policies with ids 7 and 3 sorted by name, and
                            ' argPolicyId 3, give i = 1 and SelectedIndex 2. When no id matches,
                            ' the sentinel stays selected.
                            If CType(dr("TemplatePolicyId"), Integer) = argPolicyId Then Me.AvPolicyComboBox.SelectedIndex = i + 1
                        Next
                    End If
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading AV Templates")
        End Try
    End Sub

    Private Sub SaveAVTemplate()
        Try
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReadWrite) Then
                Dim iUseId As Integer = CType(Me.AvPolicyComboBox.SelectedItem, clsGenericDataHolder).Id
                ' A selected Id of 0 is written as NULL and any other Id is written as a number,
                ' so the sentinel stores -1. This write goes through objdbMain, while the other
                ' queries here use objDB.
                Dim strUpdate As String = String.Format("UPDATE `templates` SET `AvTemplatePolicyId`={0} WHERE `TemplateId`={1}", If(iUseId = 0, "NULL", iUseId & ""), Me.m_TemplateID)
                objdbMain.Execute(strUpdate)
            Else
                MessageBox.Show("Permission Denied for Updating Antivirus Template Policy", "Permissions Denied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show("Error saving AV Template")
        End Try
    End Sub

    Private Sub NewAvPolicyButton_Click(sender As Object, e As System.EventArgs) Handles NewAvPolicyButton.Click
        ' The new-policy dialog is opened with -1. On OK, its Tag must hold the created
        ' clsGenericDataHolder, which is appended to the combo and selected. Save is enabled even
        ' when the dialog is cancelled.
        Dim newWindow As New frmAvPolicy(-1)
        If newWindow.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim created As clsGenericDataHolder = CType(newWindow.Tag, clsGenericDataHolder)
            Me.AvPolicyComboBox.Items.Add(created)
            Me.AvPolicyComboBox.SelectedIndex = Me.AvPolicyComboBox.Items.Count - 1
        End If
        Me.btnSave.Enabled = True
    End Sub

    Private Sub EditAvPolicyButton_Click(sender As Object, e As System.EventArgs) Handles EditAvPolicyButton.Click
        Dim selected As clsGenericDataHolder = CType(Me.AvPolicyComboBox.SelectedItem, clsGenericDataHolder)
        ' The sentinel has Id -1 and cannot be edited. Real policies open in a non-modal window,
        ' and the combo is not refreshed when that window closes.
        If selected.Id <> -1 Then
            Dim editwindow As New frmAvPolicy(selected.Id)
            editwindow.Show()
        Else
            MessageBox.Show("You cannot edit a template that doesn't exist")
        End If
        Me.btnSave.Enabled = True
    End Sub

    Private Sub DeleteAvPolicyButton_Click(sender As Object, e As System.EventArgs) Handles DeleteAvPolicyButton.Click
        Try
            ' Index 0 is the sentinel, so there is nothing to delete.
            If Me.AvPolicyComboBox.SelectedIndex = 0 Then Exit Sub
            If MessageBox.Show("Are you sure you want to delete the selected antivirus template?", "Delete AV Template", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Dim selected As clsGenericDataHolder = CType(Me.AvPolicyComboBox.SelectedItem, clsGenericDataHolder)
            ' The item is removed from the combo and the sentinel selected before the database
            ' work. Templates that point at the policy are set back to -1 before the policy row
            ' and its data rows are deleted.
            Me.AvPolicyComboBox.Items.Remove(selected)
            Me.AvPolicyComboBox.SelectedIndex = 0
            If selected.Id <> -1 Then
                objDB.Execute("UPDATE templates SET `AvTemplatePolicyId`=-1 WHERE `AvTemplatePolicyId`= " & selected.Id)
                objDB.Execute("DELETE FROM `AntiVirusTemplatePolicy` WHERE `TemplatePolicyId`=" & selected.Id)
                objDB.Execute("DELETE FROM `AntiVirusTemplatePolicyData` WHERE `TemplatePolicyId`=" & selected.Id)
            End If
        Catch ex As Exception
            LogEvent("Error deleting AV policy template: " & ex.Message)
            MessageBox.Show("Error deleting AV policy template")
        End Try
        Me.btnSave.Enabled = True
    End Sub

    Private Sub AvTemplateChanged(sender As Object, e As System.EventArgs) Handles AvPolicyComboBox.SelectedIndexChanged
        ' Unlike OnFormChange, this handler enables Save without checking permissions.
        Me.btnSave.Enabled = True
    End Sub

    Private Sub DefaultEvvaLinLanguagePackCombo_SelectedValueChanged(sender As Object, e As EventArgs)

    End Sub


    Private Sub NotifyPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me,
            New PropertyChangedEventArgs(propertyName))
    End Sub


    Private Sub HeartbeatTurnOnCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles HeartbeatTurnOnCheckBox.CheckedChanged

    End Sub

    Private Sub HeartbeatIntervalTextBox_Leave(sender As Object, e As EventArgs) Handles HeartbeatIntervalTextBox.Leave
        ' Leading zeros are stripped before parsing, so "007" becomes "7". "0" becomes empty,
        ' fails TryParse and falls back to "5", not to the minimum of 2.
        Me.HeartbeatIntervalTextBox.Text = Me.HeartbeatIntervalTextBox.Text.TrimStart("0"c)
        Dim checkAmount As Integer
        If Integer.TryParse(HeartbeatIntervalTextBox.Text, checkAmount) Then
            ' Parsed values are clamped to 2 through 30: "45" becomes "30", "1" becomes "2", and
            ' "12" stays "12".
            If checkAmount > 30 Then HeartbeatIntervalTextBox.Text = "30" Else If checkAmount < 2 Then HeartbeatIntervalTextBox.Text = "2" Else HeartbeatIntervalTextBox.Text = checkAmount.ToString
        Else
            HeartbeatIntervalTextBox.Text = "5"
        End If
    End Sub

    Private Sub HeartbeatIntervalTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles HeartbeatIntervalTextBox.TextChanged
        ' An empty box is refilled with "5" only when it does not have focus, for example when
        ' cleared in code. While the user is typing it may stay empty until Leave validates it.
        If HeartbeatIntervalTextBox.Text = "" AndAlso Not HeartbeatIntervalTextBox.Focused Then
            HeartbeatIntervalTextBox.Text = "5"
        End If
    End Sub

    Private Sub HeartbeatIntervalTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles HeartbeatIntervalTextBox.KeyPress
        ' Characters that IsNumeric accepts, and control keys such as Backspace, go through. Every
        ' other key is discarded by setting Handled. Pasted text does not pass through KeyPress,
        ' so Leave's TryParse check covers it.
        If Not IsNumeric(e.KeyChar) Then
            If Char.IsControl(e.KeyChar) Then
                Return 'do nothing
            Else
                e.Handled = True
            End If
        End If
    End Sub
End Class
