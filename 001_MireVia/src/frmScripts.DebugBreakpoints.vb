' Puts the script editor form into debug mode and handles per-step breakpoints and overrides.
' DebugModePreLoad makes the editor read-only and resolves the script's target into the name and
' ID boxes and the pipe-delimited loadScriptParam string. It then loads saved debug data, with
' each load step guarded on its own. The per-step handlers keep three things in step for the
' selected lstThen or lstElse row: its DebuggingInformation entry, keyed by row index, in
' DebuggingInfoListThen or DebuggingInfoListElse; the row's text, colour and image; and the _di
' object through SetStepDebuggingInformation. After _di is updated they persist it with
' writeDebugXML and call NotifyAboutDebuggingChange, so _di has to change before the write.
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports MireVia.Classes.Drivers
Imports System.Linq.Dynamic
Imports System.Xml
Imports EvvaLin.Network.HTTPClient
Imports DevExpress.XtraGrid.Views.Grid
Imports EvvaLin.Controls

Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form
    Implements IEvvaLinWindowInformation

    ''' <summary>
    ''' Runs before debugging starts. It reshapes the layout, locks editing, fills the target
    ''' fields, appends pairs to loadScriptParam and then pulls in saved debug data. loadScriptParam
    ''' is only appended to here, never reset, so it keeps whatever it held before plus the pairs
    ''' added below.
    ''' </summary>
    Private Sub DebugModePreLoad()

        ' -------------------------------------------------
        'The displays otherwise turn on/off/etc...
        ' -------------------------------------------------

        Dim newImageAlloc As New ImageList
        ' The breakpoint bitmap is the only image added, so ImageIndex 0 on a row of either list
        ' shows it; both lists share this one ImageList.
        newImageAlloc.Images.Add(My.Resources.breakpoint)
        ' The ImageList holds its images at this 13x13 size, so the breakpoint bitmap is drawn at
        ' that size in both lists.
        Dim newSize As New Size
        newSize.Height = 13
        newSize.Width = 13
        newImageAlloc.ImageSize = newSize
        lstThen.SmallImageList = newImageAlloc
        lstElse.SmallImageList = newImageAlloc


        'Set the Window Icon, not sure why its not cached as parent window but it isn't....
        Me.Icon = My.Resources.scriptdebugger

        ' Cleared here because UpdateProgressBarValue below supplies the starting prompt.
        LabelProgressText.Text = ""

        'Audit debug action
        modUtil.LogEvent(String.Format("ScriptDebugger: Starting script: {0} in Debug Mode by User: {1}", m_ScriptID, UserId))


        'Adjust left and right windows to fit debugging panel
        Panel7.Dock = DockStyle.Left
        ' Panel7 takes the form width left over after the debug panel and a 30-pixel margin; a
        ' 1200-wide form with a 300-wide DebugPanel leaves Panel7 870 wide.
        Panel7.Width = Me.Width - DebugPanel.Width - 30
        ListViewInternalVariables.Height = Panel7.Height - controlGroupBox.Height - userVarGroupBox.Height - 30
        DebugPanel.Visible = True

        'Set heights to show list views more horizontally in window.
        DebugPanel.Height = Me.Height
        ' Each variable list is sized to its group box less 50 pixels; a 400-high group box gives
        ' a 350-high list.
        ListViewInternalVariables.Height = internalGroupBox.Height - 50
        ListViewScriptVariables.Height = userVarGroupBox.Height - 50

        ' The bar starts at 0 with a prompt, and the run waits for the start button.
        UpdateProgressBarValue(0, "Press start when ready to begin.")

        ' The audit record uses the permissions user ID, while the log line above uses UserId; the
        ' script ID goes into both the message and a separate argument.
        g_Audit.AuditAction(String.Format("User {0} Starting Debugger on {1}", g_Permissions.User.UserID, m_ScriptID), LTServiceCommon.AuditTypes.ScriptDebugger, m_ScriptID, Nothing, "")

        ' Save and indent controls are hidden and the target fields shown, since a debug session
        ' runs against one chosen target.
        KillButton.Enabled = False
        targetLabel.Visible = True
        targetNameBox.Visible = True
        targetIdLabel.Visible = True
        targetIDBox.Visible = True
        btnSave.Visible = False
        buttonUnindent.Visible = False
        ButtonIndent.Visible = False


        'Prevent Editing of Master Script from Debugging Enviroment
        removeEditorItems()


        'Rename debug button, disable all save/debug btns
        If subScriptOpened = False Then
            ' Master script: the button reads Close and the title shows the master script's name
            ' and ID.
            CloseButton.Text = "Close"
            Me.DisableBtns()
            Me.Text = String.Format("Debugging Master Script - {0}    (ScriptId:{1})", _theMasterScriptName, CStr(_theMasterScriptId))
        Else
            ' Subscript: the button reads Back, start stays disabled and reload is enabled, and
            ' the title shows the packed subscript's name with subScriptId.
            CloseButton.Text = "Back"
            Me.DisableBtns()
            StartDebugBtn.Enabled = False
            ReloadButton.Enabled = True
            Me.Text = String.Format("Debugging SubScript - {0}    (ScriptId:{1})", mPackedScript.ScriptName, subScriptId)
        End If

        refreshToolTips()


        'from scriptOnLoad
        computerId = _scriptComputerId
        ' computerId and clientId start from the script's stored target; the Network Device and
        ' Contact cases below replace computerId.
        clientId = _scriptClient

        'Get Target ID and update 
        Select Case _scriptTarget
            ' _scriptTarget picks the table that names the target. Each case fills the name box,
            ' the ID box and one key=value| pair. For a Computer target with ID 42 the string
            ' gains computerid=42|. A target value outside these five cases leaves both boxes and
            ' the string untouched.
            Case "Computer"
                ' The ID is formatted straight into the SQL text, and "-9999" is passed as
                ' GetValue's second argument, as in every lookup below.
                targetNameBox.Text = objDB.GetValue(String.Format("SELECT Name from computers where computerid={0}", computerId), "-9999")
                targetIDBox.Text = computerId.ToString
                loadScriptParam = loadScriptParam & String.Format("computerid={0}|", computerId)
            Case "Client"
                targetNameBox.Text = objDB.GetValue(String.Format("SELECT Name from clients where clientid={0}", _scriptClient), "-9999")
                targetIDBox.Text = _scriptClient.ToString
                loadScriptParam = loadScriptParam & String.Format("clientid={0}|", _scriptClient)
            Case "Mobile Device"
                targetNameBox.Text = objDB.GetValue(String.Format("SELECT deviceName from mobiledeviceinfo where mobileid={0}", _scriptMobile), "-9999")
                targetIDBox.Text = _scriptMobile.ToString
                loadScriptParam = loadScriptParam & String.Format("mobileid={0}|", _scriptMobile)
            Case "Network Device"
                targetNameBox.Text = objDB.GetValue(String.Format("SELECT Name from networkdevices where DeviceID={0}", _scriptDevice), "-9999")
                targetIDBox.Text = _scriptDevice.ToString
                loadScriptParam = loadScriptParam & String.Format("networkdeviceid={0}|", _scriptDevice)
                ' A network device also needs a computer. The first choice is the computer joined
                ' to the device whose LastContact is under 35 seconds old.
                computerId = CInt(objdbCMD.GetValue("Select Computers.ComputerID From networkdevices join Computers Using (ComputerID) Where TIMESTAMPDIFF(Second,Computers.LastContact,NOW())<35 and networkdevices.DeviceID=" & _scriptDevice, "-9999"))
                ' A result below 1, such as the -9999 second argument, means no recently seen
                ' computer. The fallback takes a computer at the device's location without the
                ' contact-time test: device 7 with no recent agent but computer 15 at its location
                ' adds networkdeviceid=7|computerid=15|.
                If computerId < 1 Then
                    computerId = CInt(objdbCMD.GetValue("SELECT Computers.ComputerID FROM (networkdevices JOIN Locations USING (locationID)) JOIN Computers ON locations.LocationID=Computers.LocationID WHERE  networkdevices.DeviceID=" & _scriptDevice, "-9999"))
                End If
                ' computerid is appended whatever the queries returned, including a value below 1.
                loadScriptParam = loadScriptParam & String.Format("computerid={0}|", computerId)
            Case "Contact"
                targetNameBox.Text = objDB.GetValue(String.Format("SELECT CONCAT(Firstname, ' ', Lastname) AS CompleteName FROM contacts WHERE ContactId={0}", _scriptContact), "-9999")
                targetIDBox.Text = _scriptContact.ToString
                loadScriptParam = loadScriptParam & String.Format("ContactId={0}|", _scriptContact)
                ' A contact target also resolves the computer whose contactid matches and appends
                ' that computerid the same way.
                computerId = CInt(objdbCMD.GetValue("SELECT Computers.computerid from computers where computers.contactid=" & _scriptContact, "-9999"))
                loadScriptParam = loadScriptParam & String.Format("computerid={0}|", computerId)
        End Select
        ' Group and location pairs follow the target pair, each added only when its field is not
        ' Nothing.
        If _scriptGroup <> Nothing Then
            loadScriptParam = loadScriptParam + String.Format("groupid={0}|", _scriptGroup)
        End If
        If _scriptLocation <> Nothing Then
            loadScriptParam = loadScriptParam + String.Format("locationid={0}|", _scriptLocation)
        End If


        'Then load existing Debug Info
        Try
            ' Each of the three loading steps sits in its own Try, so a failure is logged and the
            ' next step still runs; the form opens even with no stored debug data.
            GetDebugInformation(m_ScriptID, UserId)
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: No xml Debug information in database to load, likely not a real error: " & ex.Message)
        End Try


        'Display debug settings
        Try
            DisplayDebugSettings()
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error setting debug display information: " & ex.Message)
        End Try


        Try
            LoadDebugInformation()
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error sending debug information to clsScriptDebugger: " & ex.Message)
        End Try

        ' Reset after all the control changes above, so the form starts with no recorded edits.
        EditsMade = False

        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Makes the editor read-only for debugging. The step lists get the debug context menu,
    ''' script-level flags, names, notes and the IF combo are disabled, and five tab pages are
    ''' removed. MultiSelect is turned off because the step handlers act on SelectedItems(0) of a
    ''' single list.
    ''' </summary>
    Private Sub removeEditorItems()
        lstThen.ContextMenu = debugContextMenu
        lstElse.ContextMenu = debugContextMenu
        TargetSelectionComboBox.Enabled = False
        chkOffline.Enabled = False
        chkMaintenance.Enabled = False
        chkFunction.Enabled = False
        chkLocation.Enabled = False
        chkSystem.Enabled = False
        chkPublic.Enabled = False
        EditInternalVarBtn.Enabled = False
        EditUserVarBtn.Enabled = False
        txtName.Enabled = False
        txtNotes.Enabled = False
        cbxIF.Enabled = False
        btnShowLog.Visible = False
        btnExport.Visible = False
        btnClose.Visible = False
        TabControl1.TabPages.Remove(TabPage2)
        TabControl1.TabPages.Remove(TabPage3)
        TabControl1.TabPages.Remove(TabPage4)
        TabControl1.TabPages.Remove(TabPageLicensing)
        TabControl1.TabPages.Remove(TabPageTime)
        lstThen.MultiSelect = False
        lstElse.MultiSelect = False
        LaunchDebugBtn.Visible = False
    End Sub

    ''' <summary>
    ''' Opens frmScriptsDebugSettings for the selected step and stores the chosen override through
    ''' OverrideSettingsSave. The row sets lstNameIsThen, lstIndex and functionId, which are form
    ''' fields the save call then receives. A previous override result is prefilled only when the
    ''' row already has an entry with OverrideSet above 0.
    ''' </summary>
    Private Sub editOverride_click(sender As Object, e As EventArgs) Handles editOverride.Click

        Dim tempOverrideResult As String = ""
        Dim OverrideText As String
        Dim CommandOverrideType As Integer

        Dim commandDescription As String
        Dim commandName As String

        'Error checking
        If lstThen.SelectedItems.Count <> 1 AndAlso lstElse.SelectedItems.Count <> 1 Then
            ' Reached when neither list has exactly one selected row, for example when nothing is
            ' selected at all.
            MessageBox.Show("Please select script step to apply debugging information to.")
            Exit Sub
        End If

        Try

            'Error checking
            If lstThen.SelectedItems.Count <> 1 AndAlso lstElse.SelectedItems.Count <> 1 Then
                MessageBox.Show("Please select script step to apply debugging information to.")
                Exit Sub
            End If

            ' If both lists have a selection, the Then list wins because it is tested first.
            If lstThen.SelectedItems.Count > 0 Then
                lstNameIsThen = True
                Dim selectedItem = lstThen.SelectedItems(0)
                lstIndex = selectedItem.Index
                ' Sub-item columns 9, 4 and 5 supply the function ID, description and command name
                ' for the dialog, so the row must have at least ten sub-items.
                functionId = lstThen.SelectedItems.Item(0).SubItems(9).Text
                commandDescription = lstThen.SelectedItems.Item(0).SubItems(4).Text
                commandName = lstThen.SelectedItems.Item(0).SubItems(5).Text

                ' tempOverrideResult stays empty for a row with no entry or with OverrideSet 0, so
                ' the dialog opens without a previous result.
                If DebuggingInfoListThen.ContainsKey(lstIndex) Then
                    If DebuggingInfoListThen.Item(lstIndex).OverrideSet > 0 Then
                        tempOverrideResult = DebuggingInfoListThen.Item(lstIndex).OverrideResult
                    End If
                End If

            ElseIf lstElse.SelectedItems.Count > 0 Then
                lstNameIsThen = False
                Dim selectedItem = lstElse.SelectedItems(0)
                lstIndex = selectedItem.Index
                functionId = lstElse.SelectedItems.Item(0).SubItems(9).Text
                commandDescription = lstElse.SelectedItems.Item(0).SubItems(4).Text
                commandName = lstElse.SelectedItems.Item(0).SubItems(5).Text

                If DebuggingInfoListElse.ContainsKey(lstIndex) Then
                    If DebuggingInfoListElse.Item(lstIndex).OverrideSet > 0 Then
                        tempOverrideResult = DebuggingInfoListElse.Item(lstIndex).OverrideResult
                    End If
                End If
            End If

            'Launch settings form, only proceed if ok button click (don't want to make 'fake' storage of settings if person selects no override)
            Dim debugSettings As New frmScriptsDebugSettings(functionId, commandDescription, commandName, tempOverrideResult)
            ' ShowDialog blocks until the settings form closes, and only an OK result leads to a
            ' save.
            debugSettings.ShowDialog()
            If (debugSettings.DialogResult = Windows.Forms.DialogResult.OK) Then
                'Get Override Text from Controls 
                If Not debugSettings.OverrideMsgCombo.Text = "" Then
                    OverrideText = debugSettings.OverrideMsgCombo.Text
                Else
                    OverrideText = debugSettings.OverrideMsgTextBox.Text
                End If
                ' The combo's SelectedIndex becomes the override type, so the combo's item order
                ' defines the type numbers; with nothing selected it is -1.
                CommandOverrideType = debugSettings.OverrideTypeCombo.SelectedIndex
                'Save override setting
                OverrideSettingsSave(lstNameIsThen, lstIndex, CommandOverrideType, OverrideText)
            End If

        Catch ex As Exception
            'Error handling
            LogEvent("ScriptDebugger: Error launching debug target form: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets a breakpoint on the selected step and keeps any override already recorded, creating the
    ''' row's DebuggingInformation entry when it has none. The marking depends on OverrideSet: 0
    ''' shows the plain step number, while 1 and 2 add an OC suffix in red. All three cases show
    ''' image 0 and send the same state to _di before it is saved.
    ''' </summary>
    Private Sub addBreakMenu_Click(sender As Object, e As EventArgs) Handles addBreakMenu.Click

        'Error checking
        If lstThen.SelectedItems.Count <> 1 AndAlso lstElse.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select script step to apply debugging information to.")
            Exit Sub
        End If

        Try


            'Change color of lable, if overrideset is >0 reset to red text so breakpoint shows up still
            If lstThen.SelectedItems.Count > 0 Then

                'Make selected course row stand out, all other rows go back to normal
                Dim selectedItem = lstThen.SelectedItems(0)
                ' lstIndex is a form field shared with the other handlers. It is the row's
                ' position, so debug entries are keyed by position in their list.
                lstIndex = selectedItem.Index
                ' Per-cell colours only take effect once UseItemStyleForSubItems is false.
                ' GetRowColor, called with the row index, repaints the first four cells with that
                ' row's normal background.
                selectedItem.UseItemStyleForSubItems = False
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)

                'Retrieve information stored in strucutre for this scriptID if any
                If DebuggingInfoListThen.ContainsKey(lstIndex) Then
                    tempDebuggingInformation = DebuggingInfoListThen.Item(lstIndex)
                Else
                    tempDebuggingInformation = New DebuggingInformation
                End If
                ' Master and current script IDs are refreshed on each edit, so an entry made while
                ' a subscript is open carries that subscript's m_ScriptID.
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                tempDebuggingInformation.BreakPointTrue = True

                ' Storing back under lstIndex adds the entry for a row that had none and keeps the
                ' collection matching the edited copy.
                DebuggingInfoListThen.Item(lstIndex) = tempDebuggingInformation

                'Add image of red dot in top left corner (just number in front of script step for now) if no override info
                If DebuggingInfoListThen.Item(lstIndex).OverrideSet = 0 Then
                    ' Row index 4 shows as 5, and the OC cases show 5    OC. The second argument
                    ' to SetStepDebuggingInformation is 2 for every Then-list call and 3 for every
                    ' Else-list call.
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}", (lstIndex + 1).ToString)
                    lstThen.Items(lstIndex).ImageIndex = 0
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 0, "")
                    'Adjust red dot  if override is for a return message
                ElseIf DebuggingInfoListThen.Item(lstIndex).OverrideSet = 1 Then
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    lstThen.Items(lstIndex).ImageIndex = 0
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    ' The stored OverrideResult is resent with the breakpoint flag, so _di keeps
                    ' both.
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 1, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                    'Adjust red dot  if override is for a branch message
                ElseIf DebuggingInfoListThen.Item(lstIndex).OverrideSet = 2 Then
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    lstThen.Items(lstIndex).ImageIndex = 0
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 2, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                End If

                'Adjust size of 0 column to fit number
                lstThen.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

                'Adjust else list
            ElseIf lstElse.SelectedItems.Count > 0 Then

                'Make selected course row stand out, all other rows go back to normal
                Dim selectedItem = lstElse.SelectedItems(0)
                lstIndex = selectedItem.Index
                selectedItem.UseItemStyleForSubItems = False
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)


                'Retrieve information stored in strucutre for this scriptID if any
                If DebuggingInfoListElse.ContainsKey(lstIndex) Then
                    tempDebuggingInformation = DebuggingInfoListElse.Item(lstIndex)
                Else
                    tempDebuggingInformation = New DebuggingInformation
                End If
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                tempDebuggingInformation.BreakPointTrue = True

                DebuggingInfoListElse.Item(lstIndex) = tempDebuggingInformation

                'Add image of red dot in top left corner (just number in front of script for now) if no override info
                If DebuggingInfoListElse.Item(lstIndex).OverrideSet = 0 Then
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}", (lstIndex + 1).ToString)
                    lstElse.Items(lstIndex).ImageIndex = 0
                    ' Mirrors the Then branch, passing 3 instead of 2 to mark the Else list.
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 0, "")
                ElseIf DebuggingInfoListElse.Item(lstIndex).OverrideSet = 1 Then
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    lstElse.Items(lstIndex).ImageIndex = 0
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 1, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                ElseIf DebuggingInfoListElse.Item(lstIndex).OverrideSet = 2 Then
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    lstElse.Items(lstIndex).ImageIndex = 0
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 2, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                End If

                'Adjust size of 0 column to fit number
                lstElse.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

            End If

            'Save to database
            writeDebugXML(_theMasterScriptId, 0, UserId, "", 1, computerId, _di)

            'Send change alert, refresh debug list
            NotifyAboutDebuggingChange(2)


        Catch ex As Exception
            'Error handling
            modUtil.LogEvent("ScriptDebugger: Error adding break points to internal variables: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Clears the breakpoint flag on the selected step and redraws it. It reads the entry without a
    ''' ContainsKey check, so it expects the row to already have one. An override on the row stays
    ''' in place and keeps its red OC marking.
    ''' </summary>
    Private Sub remBreakMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles remBreakMenu.Click

        'Error checking
        If lstThen.SelectedItems.Count <> 1 AndAlso lstElse.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select script step to apply debugging information to.")
            Exit Sub
        End If
        Try


            'Change color of lable, if overrideset is >0 reset to red text so breakpoint shows up still
            If lstThen.SelectedItems.Count > 0 Then

                'Make selected course row stand out, all other rows go back to normal
                Dim selectedItem = lstThen.SelectedItems(0)
                lstIndex = selectedItem.Index
                selectedItem.UseItemStyleForSubItems = False
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)

                'Retrieve information stored in strucutre for this scriptID if any
                tempDebuggingInformation = DebuggingInfoListThen.Item(lstIndex)
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                tempDebuggingInformation.BreakPointTrue = False

                DebuggingInfoListThen.Item(lstIndex) = tempDebuggingInformation

                'Add image of red dot in top left corner (just number in front of script for now roughly) if no override info
                If DebuggingInfoListThen.Item(lstIndex).OverrideSet = 0 Then
                    ' With no override the text returns to the bare number in black, and
                    ' ImageIndex 1 replaces the breakpoint image 0.
                    lstThen.Items(lstIndex).SubItems(0).Text = (lstIndex + 1).ToString
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    lstThen.Items(lstIndex).ImageIndex = 1
                    ' _di gets the breakpoint flag False with override kind 0 and an empty result.
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 0, "")
                ElseIf DebuggingInfoListThen.Item(lstIndex).OverrideSet = 1 Then
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    lstThen.Items(lstIndex).ImageIndex = 1
                    ' The override kind and result are resent unchanged, so only the breakpoint
                    ' flag changes in _di.
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 1, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                ElseIf DebuggingInfoListThen.Item(lstIndex).OverrideSet = 2 Then
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    lstThen.Items(lstIndex).ImageIndex = 1
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 2, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                End If

                'Adjust size of 0 column to fit number
                lstThen.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                'Else branch
            ElseIf lstElse.SelectedItems.Count > 0 Then

                'Make selected course row stand out, all other rows go back to normal
                Dim selectedItem = lstElse.SelectedItems(0)
                lstIndex = selectedItem.Index
                selectedItem.UseItemStyleForSubItems = False
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)


                'Retrieve information stored in strucutre for this scriptID if any
                tempDebuggingInformation = DebuggingInfoListElse.Item(lstIndex)
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                tempDebuggingInformation.BreakPointTrue = False

                DebuggingInfoListElse.Item(lstIndex) = tempDebuggingInformation

                'Add image of red dot in top left corner (just number in front of script for now roughly) if no override info
                If DebuggingInfoListElse.Item(lstIndex).OverrideSet = 0 Then
                    ' Same reset as the Then list, with 3 passed to _di.
                    lstElse.Items(lstIndex).SubItems(0).Text = (lstIndex + 1).ToString
                    lstElse.Items(lstIndex).ImageIndex = 1
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 0, "")
                ElseIf DebuggingInfoListElse.Item(lstIndex).OverrideSet = 1 Then
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    lstElse.Items(lstIndex).ImageIndex = 1
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 1, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                ElseIf DebuggingInfoListElse.Item(lstIndex).OverrideSet = 2 Then
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Red
                    lstElse.Items(lstIndex).ImageIndex = 1
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 2, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                End If

                'Adjust size of 0 column to fit number
                lstElse.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

            End If

            'Save to database
            writeDebugXML(_theMasterScriptId, 0, UserId, "", 1, computerId, _di)

            'Send change alert, refresh debug list
            NotifyAboutDebuggingChange(2)


        Catch ex As Exception
            'Error handling
            modUtil.LogEvent("ScriptDebugger: Error removing break points: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' After a Yes answer it wipes all debug data held in _di, saves the emptied state with the
    ''' same writeDebugXML call as the step handlers, and then clicks Reload. Answering No changes
    ''' nothing.
    ''' </summary>
    Private Sub deleteDebugInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles deleteDebugInfo.Click

        Dim result As DialogResult = MessageBox.Show("Are you sure you wish to delete all debug information associatated with this script?", "Delete Debug Information?", MessageBoxButtons.YesNo)

        If result = Windows.Forms.DialogResult.Yes Then

            Try

                'Reset data (overrides, error, breakpoints
                _di.ClearDebugInfo()
                'Save to database
                writeDebugXML(_theMasterScriptId, 0, UserId, "", 1, computerId, _di)
                ' PerformClick raises the Reload button's Click event, so the lists are rebuilt
                ' through that handler.
                ReloadButton.PerformClick()

            Catch ex As Exception
                'Error handling
                modUtil.LogEvent("ScriptDebugger: Error deleting debug information from script: " & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Removes the override from the selected step while keeping its breakpoint state: OverrideSet
    ''' goes to 0 and OverrideResult to empty. The row is then redrawn from BreakPointTrue. With a
    ''' breakpoint it shows image 0 and its plain number; without one only the number and colour are
    ''' reset, and the image is left as it was.
    ''' </summary>
    Private Sub remOverAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles remOverAll.Click

        'Error checking
        If lstThen.SelectedItems.Count <> 1 AndAlso lstElse.SelectedItems.Count <> 1 Then
            MessageBox.Show("Please select script step to apply debugging information to.")
            Exit Sub
        End If

        Try

            'Change color of lable, if overrideset is >0 reset to red text so breakpoint shows up still
            If lstThen.SelectedItems.Count > 0 Then

                'Make selected course row stand out, all other rows go back to normal
                Dim selectedItem = lstThen.SelectedItems(0)
                selectedItem.UseItemStyleForSubItems = False
                lstIndex = selectedItem.Index
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)


                'Retrieve information stored in strucutre for this scriptID if any
                tempDebuggingInformation = DebuggingInfoListThen.Item(lstIndex)
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                ' With OverrideSet at 0, later add or remove breakpoint actions on this row take
                ' their plain-number branch.
                tempDebuggingInformation.OverrideSet = 0
                tempDebuggingInformation.OverrideResult = ""
                DebuggingInfoListThen.Item(lstIndex) = tempDebuggingInformation


                'Add image of red dot in top left corner (just number in front of script for now roughly) if no breakpoint info
                If DebuggingInfoListThen.Item(lstIndex).BreakPointTrue Then
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    lstThen.Items(lstIndex).ImageIndex = 0
                    ' _di gets override kind 0 and an empty result, with the breakpoint flag
                    ' matching the row.
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 0, "")
                Else
                    lstThen.Items(lstIndex).SubItems(0).Text = (lstIndex + 1).ToString
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 0, "")
                End If
                ' Sub-item 1 is set back to black here, and columns 0 and 1 are resized because
                ' the OC suffix is gone.
                selectedItem.SubItems(1).ForeColor = Color.Black
                lstThen.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                lstThen.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)
            ElseIf lstElse.SelectedItems.Count > 0 Then
                Dim selectedItem = lstElse.SelectedItems(0)
                selectedItem.UseItemStyleForSubItems = False
                lstIndex = selectedItem.Index
                selectedItem.SubItems(0).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(1).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(2).BackColor = GetRowColor(selectedItem.Index)
                selectedItem.SubItems(3).BackColor = GetRowColor(selectedItem.Index)


                'Retrieve information stored in strucutre for this scriptID if any
                tempDebuggingInformation = DebuggingInfoListElse.Item(lstIndex)
                tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                tempDebuggingInformation.CurrentScriptID = m_ScriptID
                tempDebuggingInformation.OverrideSet = 0
                tempDebuggingInformation.OverrideResult = ""
                DebuggingInfoListElse.Item(lstIndex) = tempDebuggingInformation


                'Add image of red dot in top left corner (just number in front of script for now roughly) if no breakpoint info
                If DebuggingInfoListElse.Item(lstIndex).BreakPointTrue Then
                    ' Same reset for the Else list, with 3 passed to _di.
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}", (lstIndex + 1).ToString)
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    lstElse.Items(lstIndex).ImageIndex = 0
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 0, "")
                Else
                    lstElse.Items(lstIndex).SubItems(0).Text = (lstIndex + 1).ToString
                    selectedItem.SubItems(0).ForeColor = Color.Black
                    _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 0, "")
                End If
                lstElse.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
                lstElse.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)

            End If

            'Save to database
            writeDebugXML(_theMasterScriptId, 0, UserId, "", 1, computerId, _di)

            'Send change alert, refresh debug list
            NotifyAboutDebuggingChange(2)


        Catch ex As Exception
            'Error handling
            modUtil.LogEvent("ScriptDebugger: Error removing Overrides: " & ex.Message)
        End Try

    End Sub

End Class
