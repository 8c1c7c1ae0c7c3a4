' Manages breakpoints and command overrides for script debugging, and sends control commands to a
' running script. GetDebugInformation reads the stored debugging XML into the two step
' dictionaries, keyed by zero-based row index. DisplayDebugSettings marks the matching rows in
' lstThen and lstElse from those dictionaries. LoadDebugInformation pushes the same entries back
' into _di with section 2 for the Then list and 3 for the Else list. The context menu, kill/finish
' buttons, sub-script loader and variable editors act on the selected row or variable and on the
' same shared state (m_ScriptID, scriptStarted, _editsMade).
Imports EvvaLin.Controls
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports EvvaLin.Library

Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared across every instance of the form. It is copied into each DebuggingInformation built
    ''' by GetDebugInformation as its MasterScriptID.
    ''' </summary>
    Public Shared _theMasterScriptId As Integer
    ''' <summary>
    ''' Shared flag. While it is True, the debug context menu refuses to open and empties its items,
    ''' so no breakpoints or overrides can be set against a script whose rows may no longer match
    ''' the stored step numbers.
    ''' </summary>
    Public Shared _editsMade As Boolean

#Region "Script Debugging"

    ''' <summary>
    ''' Rebuilds DebuggingInfoListThen and DebuggingInfoListElse from the stored debugging XML for
    ''' the master script and user. Only Step nodes whose preceding ScriptId equals scriptID are
    ''' read. Repeated steps with the same section and number are merged into one entry rather than
    ''' duplicated.
    ''' </summary>
    Private Sub GetDebugInformation(ByVal scriptID As Integer, ByVal userID As Integer)
        Dim commandOverride As Integer
        Dim commandOutput As String

        Dim xmlDoc As New Xml.XmlDocument

        Dim stepSection As Integer = 0

        Dim scriptIdValue As Integer = 0
        Dim stepNumber As Integer = 0
        Dim breakPointValue As Boolean

        ' The query is keyed on the master script, not on scriptID. The XML returned can therefore
        ' hold steps for several scripts, and the ScriptId nodes inside it are used to pick out
        ' the wanted one.
        Dim strSQL As String = String.Format("SELECT DebuggingInformation From LT_ScriptDebugging WHERE ScriptId={0} and UserId={1}", TheMasterScriptId, userID)

        Dim rootNode As String = "Scripts"
        Dim scriptIdNode As String = "ScriptId"
        Dim stepNode As String = "Step"
        Dim stepSectionNode As String = "Section"
        Dim stepSectionNumberNode As String = "Number"
        Dim breakPointNode As String = "BreakPoint"
        Dim commandOverrideData As String = "CommandOverride"
        Dim commandOutputData As String = "CommandOutput"

        ' Both dictionaries are cleared before the early return. With a zero master script id, the
        ' display therefore shows no breakpoints or overrides.
        DebuggingInfoListThen.Clear()
        DebuggingInfoListElse.Clear()

        If TheMasterScriptId = 0 Then Return

        Try
            ' If the query returns nothing parseable, the failure is only logged. The empty
            ' document then has no DocumentElement, so the walk below throws and is caught at the
            ' second handler, leaving both dictionaries empty.
            xmlDoc.LoadXml(objDB.GetSQL(strSQL, "-9999"))
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error loading XML information, likely none to get which means no real error: " & ex.Message)
        End Try

        Dim vNode As Xml.XmlNode
        Dim mainNode As Xml.XmlElement

        Try
            mainNode = xmlDoc.DocumentElement

            ' Expected shape: the document element holds Scripts nodes. Each Scripts child holds a
            ' ScriptId node followed by Step nodes, and each Step holds Section, Number,
            ' BreakPoint, CommandOverride and CommandOutput.
            vNode = mainNode.FirstChild
            Do While Not (vNode Is Nothing)
                Select Case vNode.Name
                    Case rootNode
                        Dim sectionNode As Xml.XmlNode
                        Dim scriptDebuggingInformation As Xml.XmlNode
                        sectionNode = vNode.FirstChild
                        Do While Not (sectionNode Is Nothing)
                            scriptDebuggingInformation = sectionNode.FirstChild
                            Do While Not (scriptDebuggingInformation Is Nothing)
                                Dim stepInfoNode As Xml.XmlNode
                                Select Case scriptDebuggingInformation.Name
                                    Case scriptIdNode
                                        ' Remembered across the following sibling nodes, so every
                                        ' later Step in the same group is attributed to this
                                        ' script id until another ScriptId node appears.
                                        scriptIdValue = CInt(scriptDebuggingInformation.InnerText)
                                    Case stepNode
                                        ' Section and number are reset at each Step. A Step
                                        ' without a Section node leaves stepSection at 0, which
                                        ' matches neither case below, so nothing is stored for it.
                                        stepSection = 0
                                        stepNumber = 0
                                        stepInfoNode = scriptDebuggingInformation.FirstChild
                                        If scriptIdValue = scriptID Then ' This check is done here so that the entire ScriptDebugging Node is not skipped because of .net's ability to detect the next available node regardless of depth
                                            Do While Not (stepInfoNode Is Nothing)
                                                Select Case stepInfoNode.Name
                                                    Case stepSectionNode
                                                        stepSection = CInt(stepInfoNode.InnerText)
                                                    Case stepSectionNumberNode
                                                        stepNumber = CInt(stepInfoNode.InnerText)
                                                    Case breakPointNode
                                                        breakPointValue = CBool(stepInfoNode.InnerText)
                                                    Case commandOverrideData
                                                        commandOverride = CInt(stepInfoNode.InnerText)
                                                    Case commandOutputData
                                                        commandOutput = stepInfoNode.InnerText
                                                End Select
                                                stepInfoNode = stepInfoNode.NextSibling
                                            Loop
                                        End If
                                End Select

                                ' Section 2 goes to the Then dictionary and section 3 to the Else
                                ' dictionary. For example, a Step with Section 2, Number 4 and
                                ' BreakPoint true produces DebuggingInfoListThen(4) with
                                ' BreakPointTrue set, which DisplayDebugSettings shows on row 5 of
                                ' lstThen.
                                Select Case stepSection
                                    Case 2
                                        If scriptIdValue = scriptID Then

                                            ' An existing entry for the same step is reused, so a
                                            ' breakpoint and an override stored as separate Step
                                            ' nodes combine into one entry.
                                            If DebuggingInfoListThen.ContainsKey(stepNumber) Then
                                                tempDebuggingInformation = DebuggingInfoListThen(stepNumber)
                                            Else
                                                tempDebuggingInformation = New DebuggingInformation
                                            End If
                                            ' The flag is only ever raised here, never lowered, so
                                            ' a later node with BreakPoint false does not clear a
                                            ' breakpoint already merged in.
                                            If breakPointValue = True Then
                                                tempDebuggingInformation.BreakPointTrue = True
                                            End If
                                            ' Only override kinds 1 and 2 are recorded. Any other
                                            ' value leaves OverrideSet as it was, which is 0 for a
                                            ' new entry.
                                            If commandOverride = 1 Then
                                                tempDebuggingInformation.OverrideSet = 1
                                                tempDebuggingInformation.OverrideResult = commandOutput
                                            ElseIf commandOverride = 2 Then
                                                tempDebuggingInformation.OverrideSet = 2
                                                tempDebuggingInformation.OverrideResult = commandOutput
                                            End If
                                            tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                                            tempDebuggingInformation.CurrentScriptID = scriptIdValue

                                            ' The dictionary key is the step number, which the
                                            ' rest of the form treats as the zero-based row index
                                            ' in lstThen.
                                            DebuggingInfoListThen(stepNumber) = tempDebuggingInformation
                                        End If
                                    Case 3
                                        ' The Else entries are filtered against m_ScriptID, the
                                        ' script currently loaded in the form.
                                        If scriptIdValue = m_ScriptID Then

                                            If DebuggingInfoListElse.ContainsKey(stepNumber) Then
                                                tempDebuggingInformation = DebuggingInfoListElse(stepNumber)
                                            Else
                                                tempDebuggingInformation = New DebuggingInformation
                                            End If
                                            If breakPointValue = True Then
                                                tempDebuggingInformation.BreakPointTrue = True
                                            End If
                                            If breakPointValue = True Then
                                                tempDebuggingInformation.BreakPointTrue = True
                                            End If
                                            If commandOverride = 1 Then
                                                tempDebuggingInformation.OverrideSet = 1
                                                tempDebuggingInformation.OverrideResult = commandOutput
                                            ElseIf commandOverride = 2 Then
                                                tempDebuggingInformation.OverrideSet = 2
                                                tempDebuggingInformation.OverrideResult = commandOutput
                                            End If
                                            tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                                            tempDebuggingInformation.CurrentScriptID = scriptIdValue

                                            DebuggingInfoListElse(stepNumber) = tempDebuggingInformation

                                        End If
                                End Select
                                scriptDebuggingInformation = scriptDebuggingInformation.NextSibling
                            Loop
                            sectionNode = sectionNode.NextSibling
                        Loop

                End Select
                vNode = vNode.NextSibling
            Loop
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error reading XML information from GetDebugInformation() possibly no debug information to get therefore no error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the first column of each step row to show its debug state. It touches only rows that
    ''' have an entry whose CurrentScriptID is the loaded script. Every other row gets just its
    ''' one-based number, which also removes an old OC marker.
    ''' </summary>
    Private Sub DisplayDebugSettings()

        Dim currentListViewItem As ListViewItem
        Dim currentListViewItemElse As ListViewItem

        Try
            For lstIndex = 0 To (lstThen.Items.Count - 1)
                If DebuggingInfoListThen.ContainsKey(lstIndex) AndAlso DebuggingInfoListThen(lstIndex).CurrentScriptID = m_ScriptID Then
                    currentListViewItem = lstThen.Items(lstIndex)
                    ' Turning off item styling lets each sub-item keep its own back and fore
                    ' colours, so the red marker below applies to the first column only.
                    currentListViewItem.UseItemStyleForSubItems = False

                    ' All four visible columns get the same alternating row colour so the row
                    ' keeps its banding once per-sub-item styling is on.
                    currentListViewItem.SubItems(0).BackColor = GetRowColor(currentListViewItem.Index)
                    currentListViewItem.SubItems(1).BackColor = GetRowColor(currentListViewItem.Index)
                    currentListViewItem.SubItems(2).BackColor = GetRowColor(currentListViewItem.Index)
                    currentListViewItem.SubItems(3).BackColor = GetRowColor(currentListViewItem.Index)

                    ' Row text is the one-based position, plus "    OC" when any override is set.
                    ' For example, index 2 with a breakpoint and OverrideSet 1 becomes "3    OC"
                    ' in red with image 0. A breakpoint alone shows "3" with image 0 and no red.
                    If DebuggingInfoListThen(lstIndex).BreakPointTrue = True AndAlso DebuggingInfoListThen(lstIndex).OverrideSet > 0 Then
                        lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", CStr(lstIndex + 1))
                        lstThen.Items(lstIndex).ImageIndex = 0
                        currentListViewItem.SubItems(0).ForeColor = Color.Red
                    ElseIf DebuggingInfoListThen(lstIndex).BreakPointTrue = False AndAlso DebuggingInfoListThen(lstIndex).OverrideSet > 0 Then
                        lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", CStr(lstIndex + 1))
                        currentListViewItem.SubItems(0).ForeColor = Color.Red
                    ElseIf DebuggingInfoListThen(lstIndex).BreakPointTrue = True AndAlso DebuggingInfoListThen(lstIndex).OverrideSet = 0 Then
                        lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                        lstThen.Items(lstIndex).ImageIndex = 0
                    Else
                        lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                        ' With neither a breakpoint nor an override, the whole row's back colour
                        ' is reset to its banding colour.
                        currentListViewItem.BackColor = GetRowColor(lstIndex)
                    End If
                Else
                    lstThen.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                End If
            Next

            For lstIndex = 0 To (lstElse.Items.Count - 1)
                If DebuggingInfoListElse.ContainsKey(lstIndex) AndAlso DebuggingInfoListElse(lstIndex).CurrentScriptID = m_ScriptID Then
                    currentListViewItemElse = lstElse.Items(lstIndex)
                    currentListViewItemElse.UseItemStyleForSubItems = False

                    currentListViewItemElse.SubItems(0).BackColor = GetRowColor(currentListViewItemElse.Index)
                    currentListViewItemElse.SubItems(1).BackColor = GetRowColor(currentListViewItemElse.Index)
                    currentListViewItemElse.SubItems(2).BackColor = GetRowColor(currentListViewItemElse.Index)
                    currentListViewItemElse.SubItems(3).BackColor = GetRowColor(currentListViewItemElse.Index)

                    If DebuggingInfoListElse(lstIndex).BreakPointTrue = True AndAlso DebuggingInfoListElse(lstIndex).OverrideSet > 0 Then
                        lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", CStr(lstIndex + 1))
                        lstElse.Items(lstIndex).ImageIndex = 0
                        currentListViewItemElse.SubItems(0).ForeColor = Color.Red
                    ElseIf DebuggingInfoListElse(lstIndex).BreakPointTrue = False AndAlso DebuggingInfoListElse(lstIndex).OverrideSet > 0 Then
                        lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}    OC", CStr(lstIndex + 1))
                        currentListViewItemElse.SubItems(0).ForeColor = Color.Red
                    ElseIf DebuggingInfoListElse(lstIndex).BreakPointTrue = True AndAlso DebuggingInfoListElse(lstIndex).OverrideSet = 0 Then
                        lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                        lstElse.Items(lstIndex).ImageIndex = 0
                    Else
                        lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                    End If
                Else
                    lstElse.Items(lstIndex).SubItems(0).Text = String.Format("{0}", CStr(lstIndex + 1))
                End If
            Next

            ' The first column is resized after the loops because the OC suffix changes how wide
            ' its text is.
            lstThen.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
            lstElse.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error setting display of debug information: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies each entry of both dictionaries into _di, passing script id, section (2 for Then, 3
    ''' for Else), step key, breakpoint flag, override kind and override text. Entries with no
    ''' breakpoint and an OverrideSet of 0 are not sent at all.
    ''' </summary>
    Private Sub LoadDebugInformation()
        Try
            For Each DebuggingInfo As KeyValuePair(Of Integer, DebuggingInformation) In DebuggingInfoListThen
                Select Case DebuggingInfoListThen(DebuggingInfo.Key).BreakPointTrue
                    Case False
                        If DebuggingInfoListThen(DebuggingInfo.Key).OverrideSet = 1 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListThen(DebuggingInfo.Key).CurrentScriptID, 2, DebuggingInfo.Key, False, 1, DebuggingInfoListThen(DebuggingInfo.Key).OverrideResult)
                        ElseIf DebuggingInfoListThen(DebuggingInfo.Key).OverrideSet = 2 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListThen(DebuggingInfo.Key).CurrentScriptID, 2, DebuggingInfo.Key, False, 2, DebuggingInfoListThen(DebuggingInfo.Key).OverrideResult)
                        End If

                    Case True
                        If DebuggingInfoListThen(DebuggingInfo.Key).OverrideSet = 1 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListThen(DebuggingInfo.Key).CurrentScriptID, 2, DebuggingInfo.Key, True, 1, DebuggingInfoListThen(DebuggingInfo.Key).OverrideResult)
                        ElseIf DebuggingInfoListThen(DebuggingInfo.Key).OverrideSet = 2 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListThen(DebuggingInfo.Key).CurrentScriptID, 2, DebuggingInfo.Key, True, 2, DebuggingInfoListThen(DebuggingInfo.Key).OverrideResult)
                        Else
                            ' A breakpoint without an override is sent with override kind 0 and
                            ' empty override text.
                            _di.SetStepDebuggingInformation(DebuggingInfoListThen(DebuggingInfo.Key).CurrentScriptID, 2, DebuggingInfo.Key, True, 0, "")
                        End If

                End Select
            Next
            For Each DebuggingInfo As KeyValuePair(Of Integer, DebuggingInformation) In DebuggingInfoListElse
                Select Case DebuggingInfoListElse(DebuggingInfo.Key).BreakPointTrue
                    Case False
                        If DebuggingInfoListElse(DebuggingInfo.Key).OverrideSet = 1 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListElse(DebuggingInfo.Key).CurrentScriptID, 3, DebuggingInfo.Key, False, 1, DebuggingInfoListElse(DebuggingInfo.Key).OverrideResult)
                        ElseIf DebuggingInfoListElse(DebuggingInfo.Key).OverrideSet = 2 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListElse(DebuggingInfo.Key).CurrentScriptID, 3, DebuggingInfo.Key, False, 2, DebuggingInfoListElse(DebuggingInfo.Key).OverrideResult)
                        End If

                    Case True
                        If DebuggingInfoListElse(DebuggingInfo.Key).OverrideSet = 1 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListElse(DebuggingInfo.Key).CurrentScriptID, 3, DebuggingInfo.Key, True, 1, DebuggingInfoListElse(DebuggingInfo.Key).OverrideResult)
                        ElseIf DebuggingInfoListElse(DebuggingInfo.Key).OverrideSet = 2 Then
                            _di.SetStepDebuggingInformation(DebuggingInfoListElse(DebuggingInfo.Key).CurrentScriptID, 3, DebuggingInfo.Key, True, 2, DebuggingInfoListElse(DebuggingInfo.Key).OverrideResult)
                        Else
                            _di.SetStepDebuggingInformation(DebuggingInfoListElse(DebuggingInfo.Key).CurrentScriptID, 3, DebuggingInfo.Key, True, 0, "")
                        End If
                End Select
            Next
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error reloading debug information into clsScriptDebuggingInformation: " & ex.Message)
        End Try

        Try
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error sending re-write command: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking one step list clears the selection in the other, so the context menu and sub-script
    ''' loader, which check lstThen first, act on the list last clicked. Both variable edit buttons
    ''' are disabled because no variable list is in focus.
    ''' </summary>
    Private Sub ClearSelectedElse(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstElse.Click
        lstThen.SelectedItems.Clear()
        EditInternalVarBtn.Enabled = False
        EditUserVarBtn.Enabled = False
    End Sub

    Private Sub ClearSelectedThen(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstThen.Click
        lstElse.SelectedItems.Clear()
        EditInternalVarBtn.Enabled = False
        EditUserVarBtn.Enabled = False
    End Sub

    ''' <summary>
    ''' The two variable lists are likewise kept mutually exclusive, and only the edit button for
    ''' the clicked list is enabled.
    ''' </summary>
    Private Sub ClearSelectedScriptVar(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewScriptVariables.Click
        ListViewInternalVariables.SelectedItems.Clear()
        EditUserVarBtn.Enabled = True
        EditInternalVarBtn.Enabled = False
    End Sub

    Private Sub ClearSelectedInternalVar(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewInternalVariables.Click
        ListViewScriptVariables.SelectedItems.Clear()
        EditInternalVarBtn.Enabled = True
        EditUserVarBtn.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables or disables each debug menu item from the selected row's stored state just before
    ''' the menu opens.
    ''' </summary>
    Private Sub DebugContextMenu_RightClick(ByVal sender As Object, ByVal e As EventArgs) Handles debugContextMenu.Popup
        Try
            If _editsMade Then
                MsgBox("Changes were made to the script. Debugging information cannot be added until the script is reloaded.", MsgBoxStyle.Information)
                debugContextMenu.MenuItems.Clear()
                Exit Sub
            End If

            'Set the ContextMenu.
            If lstThen.SelectedItems.Count > 0 Then
                ' Column 9 must hold a numeric function id; text that cannot be converted throws
                ' and is logged, leaving the menu items as they were.
                functionId = CInt(lstThen.SelectedItems.Item(0).SubItems(9).Text)
                If canOverride.Contains(functionId) Then
                    OverrideMenu.Enabled = True
                Else
                    OverrideMenu.Enabled = False
                End If
            ElseIf lstElse.SelectedItems.Count > 0 Then
                functionId = CInt(lstElse.SelectedItems.Item(0).SubItems(9).Text)
                If canOverride.Contains(functionId) Then
                    OverrideMenu.Enabled = True
                Else
                    OverrideMenu.Enabled = False
                End If
            Else
                ' With no row selected in either list, every row-specific action is disabled. Only
                ' deleteDebugInfo is set afterwards, from scriptStarted.
                addBreakMenu.Enabled = False
                remBreakMenu.Enabled = False
                OverrideMenu.Enabled = False
                remOverAll.Enabled = False
                editOverride.Enabled = False
                debugSubScript.Enabled = False
            End If

            If lstThen.SelectedItems.Count > 0 Then
                Dim lstThenSelectedItem As ListViewItem = lstThen.SelectedItems(0)
                ' Entries belonging to another script are treated as absent, so a row in a loaded
                ' sub-script is not confused with the same index in the master script.
                If DebuggingInfoListThen.ContainsKey(lstThenSelectedItem.Index) AndAlso DebuggingInfoListThen(lstThenSelectedItem.Index).CurrentScriptID = m_ScriptID Then

                    If DebuggingInfoListThen(lstThenSelectedItem.Index).BreakPointTrue = True Then
                        addBreakMenu.Enabled = False
                        remBreakMenu.Enabled = True
                    Else
                        addBreakMenu.Enabled = True
                        remBreakMenu.Enabled = False
                    End If

                    ' This runs after the function-id check, so a row that already has an override
                    ' disables OverrideMenu even when its function supports overriding. Removal
                    ' and editing take its place.
                    If DebuggingInfoListThen(lstThenSelectedItem.Index).OverrideSet > 0 Then
                        OverrideMenu.Enabled = False
                        remOverAll.Enabled = True
                        editOverride.Enabled = True
                    Else
                        remOverAll.Enabled = False
                        editOverride.Enabled = False
                    End If
                Else
                    addBreakMenu.Enabled = True
                    remOverAll.Enabled = False
                    remBreakMenu.Enabled = False
                    editOverride.Enabled = False
                End If

                ' Stepping into a sub-script is offered only for rows whose second column contains
                ' RUN SCRIPT, and only before the script has started.
                If lstThen.SelectedItems(0).SubItems(1).Text.Contains("RUN SCRIPT") AndAlso scriptStarted = False Then
                    debugSubScript.Enabled = True
                Else
                    debugSubScript.Enabled = False
                End If

            ElseIf lstElse.SelectedItems.Count > 0 Then
                Dim lstElseSelectedItem As ListViewItem = lstElse.SelectedItems(0)
                If DebuggingInfoListElse.ContainsKey(lstElseSelectedItem.Index) AndAlso DebuggingInfoListElse(lstElseSelectedItem.Index).CurrentScriptID = m_ScriptID Then

                    If DebuggingInfoListElse(lstElseSelectedItem.Index).BreakPointTrue = True Then
                        addBreakMenu.Enabled = False
                        remBreakMenu.Enabled = True
                    Else
                        addBreakMenu.Enabled = True
                        remBreakMenu.Enabled = False
                    End If

                    If DebuggingInfoListElse(lstElseSelectedItem.Index).OverrideSet > 0 Then
                        OverrideMenu.Enabled = False
                        remOverAll.Enabled = True
                        editOverride.Enabled = True
                    Else
                        remOverAll.Enabled = False
                        editOverride.Enabled = False
                    End If

                Else
                    addBreakMenu.Enabled = True
                    remOverAll.Enabled = False
                    remBreakMenu.Enabled = False
                    editOverride.Enabled = False
                End If
                If lstElse.SelectedItems(0).SubItems(1).Text.Contains("RUN SCRIPT") AndAlso scriptStarted = False Then
                    debugSubScript.Enabled = True
                Else
                    debugSubScript.Enabled = False
                End If
            End If

            ' Deleting debug information is blocked while the script is running.
            If scriptStarted Then
                deleteDebugInfo.Enabled = False
            Else
                deleteDebugInfo.Enabled = True
            End If
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error setting context menu: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the running script's thread to stop by inserting a control row into the
    ''' dbaseagentcontrol table. The kill button is disabled so the request cannot be issued twice.
    ''' </summary>
    Private Sub KillButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KillButton.Click


        ProgressBarStartup.Value = 1
        LabelProgressText.Text = "Initializing..."
        controlGroupLabel.Text = "Controls disabled while database functions complete."

        DisableBtns()
        KillButton.Enabled = False

        ' Progress tracking starts before the insert, so the progress display is already set up
        ' when mainLoopCtrlTimer begins polling.
        StartTrackingProgress2(ProgressTracking.DoKillScript, ProgressTrackingState.KilledScript)

        Try

            Dim sqlCommand As New SqlHelper("dbaseagentcontrol")
            ' Parameters take the form "threadId|6". The finish button sends the same command 21
            ' with 5 in place of 6.
            Dim parameters As String = String.Format("{0}|{1}", _di.ThreadId, 6)
            sqlCommand.AddQuickSetData("Command", 21, SqlHelper.ColumnTypes.SqlInteger)

            sqlCommand.AddQuickSetData("Parameters", parameters, SqlHelper.ColumnTypes.SqlText)

            objDB.Execute(sqlCommand.BuildQuickInsertSqlStatment(False))
            ' The timer is started only after the insert succeeds. If the insert throws, the
            ' buttons stay disabled and only the message box reports the failure.
            mainLoopCtrlTimer.Enabled = True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Error killing script:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same control-row sequence as KillButton_Click, but with 5 as the second parameter. The
    ''' finish button itself is not disabled here.
    ''' </summary>
    Private Sub FinishButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FinishButton.Click

        ProgressBarStartup.Value = 1
        LabelProgressText.Text = "Initializing..."
        controlGroupLabel.Text = "Controls disabled while database functions complete."

        DisableBtns()

        StartTrackingProgress2(ProgressTracking.DoFinishScript, ProgressTrackingState.FinishedScript)

        Try

            Dim sqlCommand As New SqlHelper("dbaseagentcontrol")
            Dim parameters As String = String.Format("{0}|{1}", _di.ThreadId, 5)
            sqlCommand.AddQuickSetData("Command", 21, SqlHelper.ColumnTypes.SqlInteger)

            sqlCommand.AddQuickSetData("Parameters", parameters, SqlHelper.ColumnTypes.SqlText)

            objDB.Execute(sqlCommand.BuildQuickInsertSqlStatment(False))
            mainLoopCtrlTimer.Enabled = True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Error finishing script:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the sub-script named in the selected row so breakpoints can be placed in it. The id is
    ''' the text after the first colon in column 4; for example, "Child:42" gives 42.
    ''' </summary>
    Private Sub debugSubScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles debugSubScript.Click

        Try
            If lstThen.SelectedItems.Count > 0 Then
                Dim subScriptInformation As String = lstThen.SelectedItems(0).SubItems(4).Text
                ' When the text has no colon, IndexOf returns -1, so the substring starts at 0 and
                ' the whole text must be numeric. Otherwise the conversion throws and the failure
                ' is logged.
                subScriptId = CInt(subScriptInformation.Substring(subScriptInformation.IndexOf(":"c) + 1))
                ' m_ScriptID is changed before LoadScript. The display and menu filters compare
                ' entries against it, so they now only show debug data for the sub-script.
                m_ScriptID = subScriptId
                LoadScript(subScriptId)
                subScriptOpened = True
                DebugModePreLoad()
            ElseIf lstElse.SelectedItems.Count > 0 Then
                Dim subScriptInformation As String = lstElse.SelectedItems(0).SubItems(4).Text
                subScriptId = CInt(subScriptInformation.Substring(subScriptInformation.IndexOf(":"c) + 1))
                m_ScriptID = subScriptId
                LoadScript(subScriptId)
                subScriptOpened = True
                DebugModePreLoad()
            End If
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error loading subscript to set debug points: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user change a script variable's value in the dialog. The name is wrapped in @
    ''' delimiters before the change is issued to the running script.
    ''' </summary>
    Private Sub EditUserVarBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditUserVarBtn.Click
        Try
            ' Exactly one selection is required, so the Count > 0 test below always passes once
            ' this check is past.
            If ListViewScriptVariables.SelectedItems.Count <> 1 Then
                MessageBox.Show("Please select variable to change.")
                Exit Sub
            End If

            If ListViewScriptVariables.SelectedItems.Count > 0 Then
                Dim selectedItem As ListViewItem = ListViewScriptVariables.SelectedItems.Item(0)

                Dim formVariableChange As New frmScriptsVariableChange
                formVariableChange.Text = "Edit Script Variable"
                formVariableChange.VariableName = selectedItem.Text
                formVariableChange.VariableValue = selectedItem.SubItems(1).Text
                formVariableChange.ShowDialog()

                If formVariableChange.DialogResult = Windows.Forms.DialogResult.OK Then

                    ' Percent delimiters are turned into @ and missing @ signs are added. For
                    ' example, "%count%" and "count" both become "@count@". TrimStart/TrimEnd
                    ' remove every leading or trailing %, so "%%x" also becomes "@x@".
                    If formVariableChange.VariableName.StartsWith("%") Then
                        formVariableChange.VariableName = formVariableChange.VariableName.TrimStart("%"c)
                        formVariableChange.VariableName = String.Format("@{0}", formVariableChange.VariableName)
                    End If

                    If formVariableChange.VariableName.EndsWith("%") Then
                        formVariableChange.VariableName = formVariableChange.VariableName.TrimEnd("%"c)
                        formVariableChange.VariableName = String.Format("{0}@", formVariableChange.VariableName)
                    End If

                    If Not formVariableChange.VariableName.StartsWith("@") Then
                        formVariableChange.VariableName = String.Format("@{0}", formVariableChange.VariableName)
                    End If

                    If Not formVariableChange.VariableName.EndsWith("@") Then
                        formVariableChange.VariableName = String.Format("{0}@", formVariableChange.VariableName)
                    End If

                    ' The change command is sent first. CheckForNewVar then runs with the same
                    ' normalised name and value, and the label shows that an update is pending.
                    IssueVariableChangeCommand(formVariableChange.VariableName, formVariableChange.VariableValue)

                    UserVarLabel.Text = "User variables updating."
                    CheckForNewVar(formVariableChange.VariableName, formVariableChange.VariableValue)

                End If
            End If
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error in EditUserVarBtn_Click: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as EditUserVarBtn_Click, but the dialog is flagged as internal and the name is
    ''' sent exactly as the dialog returns it, with no @ wrapping.
    ''' </summary>
    Private Sub EditInternalVarBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditInternalVarBtn.Click
        Try
            If ListViewInternalVariables.SelectedItems.Count <> 1 Then
                MessageBox.Show("Please select variable to change.")
                Exit Sub
            End If

            If ListViewInternalVariables.SelectedItems.Count > 0 Then
                Dim selectedItem As ListViewItem = ListViewInternalVariables.SelectedItems.Item(0)

                ' A value of "<N/A>" marks an internal variable that cannot be changed, so no
                ' dialog is opened for it.
                If selectedItem.SubItems.Item(1).Text = "<N/A>" Then
                    MsgBox("This internal variable cannot be modified.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                Dim formVariableChange As New frmScriptsVariableChange
                formVariableChange.Text = "Edit Internal Variable"
                formVariableChange.isInternalVar = True

                formVariableChange.VariableName = selectedItem.Text
                formVariableChange.VariableValue = selectedItem.SubItems(1).Text
                formVariableChange.ShowDialog()

                If formVariableChange.DialogResult = Windows.Forms.DialogResult.OK Then
                    IssueVariableChangeCommand(formVariableChange.VariableName, formVariableChange.VariableValue)

                    InternalVarLabel.Text = "Internal variables updating."
                    CheckForNewVar(formVariableChange.VariableName, formVariableChange.VariableValue)
                End If

            End If
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error in EditInternalVarBtn_Click: " & ex.Message)
        End Try
    End Sub

    Private Sub AddVarButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddVarButton.Click
        Try
            Dim formVariableChange As New frmScriptsVariableChange
            formVariableChange.Label1.Text = "Name     (Enter User variable name without the @)"
            formVariableChange.Text = "Add Variable"
            formVariableChange.ShowDialog()
            Dim preChangeVarName As String = formVariableChange.VariableName

            If formVariableChange.DialogResult = Windows.Forms.DialogResult.OK Then

                If Not formVariableChange.VariableName.StartsWith("@") Then
                    formVariableChange.VariableName = String.Format("@{0}", formVariableChange.VariableName)
                End If

                If Not formVariableChange.VariableName.EndsWith("@") Then
                    formVariableChange.VariableName = String.Format("{0}@", formVariableChange.VariableName)
                End If

                ' The value is read straight from the dialog's text box rather than from
                ' VariableValue, and it overwrites VariableValue before it is sent.
                formVariableChange.VariableValue = formVariableChange.TextBoxValue.Text
                IssueVariableChangeCommand(formVariableChange.VariableName, formVariableChange.VariableValue)

                ' This sets the text of the user variable group box, not the label used by the
                ' edit path.
                userVarGroupBox.Text = "Adding user variable."
                CheckForNewVar(formVariableChange.VariableName, formVariableChange.VariableValue)
            End If
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error in AddVarButton_Click: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
