' Backs the script debugger form with shared script-context settings, the Then/Else breakpoint and
' override editing, and the helpers that fill and flag the function lists. Breakpoints and
' overrides are kept in two dictionaries, DebuggingInfoListThen and DebuggingInfoListElse, keyed
' by row index in lstThen and lstElse. OverrideSettingsSave updates an entry and _di, writes the
' XML and raises a change notice. AppendDebugInfoToColumns paints the entries into subitems 14 and
' 15 of each row, and ConserveDebugXML rebuilds _di from those same subitems, so the two columns
' carry the settings both ways. Work that needs the database is handed to a progress tracker
' driven by mainLoopCtrlTimer after the buttons are disabled.
Imports EvvaLin.Controls
Imports System.Threading

Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form
    Implements EvvaLin.Interfaces.IEvvaLinWindowInformation

#Region "Variables"
    ''' <summary>
    ''' Same shape as EventHandler; ScriptDebuggingInfo below derives from EventArgs, so it can be
    ''' passed as the args of a handler of this type.
    ''' </summary>
    Public Delegate Sub OnDebuggingChangeEventHandler(sender As Object, args As EventArgs)



    ''' <summary>
    ''' Names the operation the progress tracker is running; CheckForNewVar starts it with
    ''' DoVariables paired with the VariablesStarted state.
    ''' </summary>
    Private Enum ProgressTracking
        NoTracking
        ScriptStart
        DoNextStep
        DoNextBreak
        DoFinishScript
        DoKillScript
        DoVariables
    End Enum

    ''' <summary>
    ''' States are grouped per ProgressTracking operation, mostly as Started, Loaded or Running,
    ''' then Done triples, so a tracking value and a state are set together.
    ''' </summary>
    Private Enum ProgressTrackingState
        Startup
        WaitForControlRetrieval
        WaitForScriptToStart
        ScriptStarted

        NextStepStarted
        NextStepLoaded
        NextStepDone

        NextBreakStarted
        NextBreakLoaded
        NextBreakDone

        FinishingScriptStarted
        FinishingScriptRunning
        FinishedScript

        KillingScriptStarted
        KillingScriptRunning
        KilledScript

        VariablesStarted
        VariablesRunning
        VariablesChanged
    End Enum

    ''' <summary>
    ''' ToString returns Name, so when an instance is added to a combo or list control the user sees
    ''' the name while Id travels with the item.
    ''' </summary>
    Private Class NameIdPair

        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(value As Integer)
                _Id = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' Shared across every form instance and 0 until assigned; EnableFunction turns
    ''' DisabledFunctionID back into DefaultFunctionID.
    ''' </summary>
    Private Shared DefaultFunctionID As Integer
    Private Shared DisabledFunctionID As Integer

    ''' <summary>
    ''' Event args whose InfoType is one of the two constants below; OverrideSettingsSave sends
    ''' TYPE_DEBUGGING_INFO_CHANGE after saving an override.
    ''' </summary>
    Public Class ScriptDebuggingInfo
        Inherits System.EventArgs

        Public Const TYPE_LINE_CHANGE As Integer = 1
        Public Const TYPE_DEBUGGING_INFO_CHANGE As Integer = 2

        Private _InfoType As Integer
        Public Property InfoType() As Integer
            Get
                Return _InfoType
            End Get
            Set(value As Integer)
                _InfoType = value
            End Set
        End Property

        Public Sub New(argType As Integer)
            Me.InfoType = argType
        End Sub

    End Class

    ''' <summary>
    ''' Settings for one step row. CurrentScriptID records which script the row belongs to, and
    ''' AppendDebugInfoToColumns only paints entries whose CurrentScriptID equals m_ScriptID, so
    ''' entries for other scripts remain in the dictionary without showing.
    ''' </summary>
    Public Class DebuggingInformation
        Public MasterScriptID As Integer
        Public CurrentScriptID As Integer

        Public BreakPointTrue As Boolean

        ''' <summary>
        ''' 0 means no override; OverrideSettingsSave writes 1 for success and 2 for failure, and
        ''' every check here only tests for a value above 0.
        ''' </summary>
        Public OverrideSet As Integer

        ''' <summary>
        ''' Built as "Override: Success: msg" or "Override: Failure: msg"; ConserveDebugXML later
        ''' classifies the text by searching for "Success" or "Failure", so the wording must keep
        ''' those words.
        ''' </summary>
        Public OverrideResult As String
    End Class

#End Region

#Region "Properties"
    ''' <summary>
    ''' These backing fields are Shared and Public, so every open debugger form reads and writes the
    ''' same values, and code can set them directly without going through the properties below.
    ''' </summary>
    Public Shared _scriptLocation As Integer

    Public Shared _scriptDevice As Integer

    Public Shared _scriptContact As Integer


    Public Shared _scriptTarget As String


    Public Shared _scriptComputerId As Integer

    Public Shared _scriptClient As Integer


    Public Shared _scriptGroup As Integer


    Public Shared _scriptMobile As Integer



    Public Shared _theMasterScriptName As String



    ''' <summary>
    ''' Passed with the script id to GetDebugInformation and to writeDebugXML, so debug settings are
    ''' loaded and saved per user.
    ''' </summary>
    Public Property UserId As Integer


    Public Property scriptTarget As String
        Get
            Return _scriptTarget
        End Get
        Set(value As String)
            _scriptTarget = value
        End Set
    End Property

    Public Property scriptComputerId As Integer
        Get
            Return _scriptComputerId
        End Get
        Set(value As Integer)
            _scriptComputerId = value
        End Set
    End Property

    Public Property scriptMobile As Integer
        Get
            Return _scriptMobile
        End Get
        Set(value As Integer)
            _scriptMobile = value
        End Set
    End Property

    Public Property scriptClient As Integer
        Get
            Return _scriptClient
        End Get
        Set(value As Integer)
            _scriptClient = value
        End Set
    End Property

    Public Property scriptGroup As Integer
        Get
            Return _scriptGroup
        End Get
        Set(value As Integer)
            _scriptGroup = value
        End Set
    End Property

    Public Property scriptContact As Integer
        Get
            Return _scriptContact
        End Get
        Set(value As Integer)
            _scriptContact = value
        End Set
    End Property

    Public Property scriptDevice As Integer
        Get
            Return _scriptDevice
        End Get
        Set(value As Integer)
            _scriptDevice = value
        End Set
    End Property

    ''' <summary>
    ''' The master script is the one that Reload reloads and that Close returns to when a sub-script
    ''' is open, while m_ScriptID tracks the script currently shown.
    ''' </summary>
    Public Property TheMasterScriptId As Integer
        Get
            Return _theMasterScriptId
        End Get
        Set(value As Integer)
            _theMasterScriptId = value
        End Set
    End Property

    Public Property TheMasterScriptName As String
        Get
            Return _theMasterScriptName
        End Get
        Set(value As String)
            _theMasterScriptName = value
        End Set
    End Property

    ''' <summary>
    ''' ReloadButton_Click resets this to False after reloading.
    ''' </summary>
    Public Property EditsMade As Boolean
        Get
            Return _editsMade
        End Get
        Set(value As Boolean)
            _editsMade = value
        End Set
    End Property

    Public Property ScriptLocation As Integer
        Get
            Return _scriptLocation
        End Get
        Set(value As Integer)
            _scriptLocation = value
        End Set
    End Property

#End Region

#Region "General GUI changes"

    ''' <summary>
    ''' Reload runs the full load sequence again for the master script: script body, caption, debug
    ''' settings for this user, the cleared and reloaded _di, variable comparisons, and disabled
    ''' buttons. Any exception is logged and the form stays as far as the sequence got.
    ''' </summary>
    Private Sub ReloadButton_Click(sender As Object, e As EventArgs) Handles ReloadButton.Click
        Try


            LoadScript(TheMasterScriptId)

            'Runs load for debugging script information , debugging information will be stored on a XML on the db

            ''update form so users know its a debbuging script
            Me.Text = String.Format("Debugging Master Script - {0}    (ScriptId:{1})", _theMasterScriptName, CStr(_theMasterScriptId))
            ' Fetches the saved debug settings for the master script and the current user before
            ' they are displayed.
            GetDebugInformation(TheMasterScriptId, UserId)

            ''display information
            DisplayDebugSettings()
            ' _di is emptied before LoadDebugInformation runs, so nothing from the previous
            ' session is in it at that point.
            _di.ClearDebugInfo()
            LoadDebugInformation()

            InitializeVarCompares()
            DisableBtns()
            debugContextMenu.MenuItems.Clear()
            ' Rebuilds the context menu from this fixed set and order, so items added or removed
            ' during a session are reset on reload.
            debugContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {addBreakMenu, remBreakMenu, menuDivder1, OverrideMenu, remOverAll, editOverride, menuDivder2, debugSubScript, menuDivder3, menuDivder4, deleteDebugInfo})

            Me.EditsMade = False
            UpdateProgressBarValue(0, "Script reloaded, press start when ready to begin.")
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Exception in ReloadButton_Click: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has three paths. With a sub-script open, the button returns to the master script and the
    ''' form stays open. With a script running, the user picks Yes to finish, No to kill or Cancel
    ''' to keep the form open. Otherwise the form closes at once.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        If subScriptOpened Then
            subScriptOpened = False
            ' Reloads the master script and points m_ScriptID back at it before DebugModePreLoad,
            ' so the debug state is rebuilt for the master and not the sub-script.
            LoadScript(_theMasterScriptId)
            m_ScriptID = _theMasterScriptId
            StartDebugBtn.Enabled = True
            ReloadButton.Enabled = True
            DebugModePreLoad()
            Return
        ElseIf scriptRunning Then
            ' MessageBox.Show returns a DialogResult whose Yes, No and Cancel values equal vbYes,
            ' vbNo and vbCancel (6, 7 and 2), so the Integer comparisons below match.
            Dim dResult As Integer = MessageBox.Show("Would you like to allow this script to finish before closing? Choosing 'No' will terminate the script immediately.", "Closing Debugger?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If dResult = vbYes Then
                ' PerformClick raises the button's Click event synchronously, so the finish or
                ' kill handler has run before Me.Close below.
                FinishButton.PerformClick()
            ElseIf dResult = vbNo Then
                KillButton.PerformClick()
            ElseIf dResult = vbCancel Then
                Return
            End If
        End If
        Me.Close()
    End Sub

#End Region

#Region "Option Removal"
    ''' <summary>
    ''' Removes only the first selected entry, marks the script as changed and needing a save, then
    ''' runs the clear button's handler.
    ''' </summary>
    Private Sub btnGRemove_Click(sender As Object, e As EventArgs) Handles btnGRemove.Click
        If lstGlobals.SelectedIndices.Count() > 0 Then
            lstGlobals.Items.RemoveAt(lstGlobals.SelectedIndices(0))
            ScriptFieldChanged(sender, e)
            Call IndicateSaveNeeded()
            btnGClear.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' SelectedIndex gives the first selected row, so only one field is removed per click.
    ''' </summary>
    Private Sub btnFRemove_Click(sender As Object, e As EventArgs) Handles btnFRemove.Click
        If lstFields.SelectedItems.Count > 0 Then
            lstFields.Items.RemoveAt(lstFields.SelectedIndex)
            ScriptFieldChanged(sender, e)
            IndicateSaveNeeded()
        End If
    End Sub

    Private Sub btnPRemovee_Click(sender As Object, e As EventArgs) Handles btnPRemove.Click
        If lstParams.SelectedIndices.Count > 0 Then
            lstParams.Items.RemoveAt(lstParams.SelectedIndex)
            ScriptFieldChanged(sender, e)
            IndicateSaveNeeded()
        End If
    End Sub
#End Region

#Region "Override Settings"

    ''' <summary>
    ''' Stores the variable name and value in form fields before enabling the timer, so they are in
    ''' place when a tick runs. It also sets the progress bar and labels, disables the buttons and
    ''' starts tracking DoVariables from VariablesStarted.
    ''' </summary>
    Private Sub CheckForNewVar(varName As String, varValue As String)
       Try
            changedVarName = varName
            changedVarValue = varValue
            ProgressBarStartup.Value = 1
            LabelProgressText.Text = "Initializing..."
            controlGroupLabel.Text = "Controls disabled while database functions complete."
            DisableBtns()
            StartTrackingProgress2(ProgressTracking.DoVariables, ProgressTrackingState.VariablesStarted)
            mainLoopCtrlTimer.Enabled = True
       Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error looping to check for updated variables: " & ex.Message)
       End Try
    End Sub

    ''' <summary>
    ''' Queues a command row in the dbaseagentcontrol table rather than calling the agent directly.
    ''' The parameters take the form "threadId|4|name|value", with name and value passed through
    ''' EvvaLinStringEncode. For example, thread 17 gives "17|" &amp; "4|" followed by the two
    ''' encoded strings.
    ''' </summary>
    Public Sub IssueVariableChangeCommand(varName As String, varValue As String)
        Dim commandString As String = "{0}|{1}|{2}|{3}"
        Dim paramsString As String = String.Format(commandString, _di.ThreadId, 4, StringUtilities.EvvaLinStringEncode([varName]), StringUtilities.EvvaLinStringEncode([varValue]))
       Dim sH As New SqlHelper("dbaseagentcontrol")
        ' The command number 21 and the 4 in the parameters are fixed values; the agent that reads
        ' this table decides their meaning.
        sH.AddQuickSetData("Command", 21, SqlHelper.ColumnTypes.SqlInteger)
        sH.AddQuickSetData("Parameters", paramsString, SqlHelper.ColumnTypes.SqlText)
        objDB.Execute(sH.BuildQuickInsertSqlStatment(False))
    End Sub

    ''' <summary>
    ''' Looks up the existing entry for the row so that its BreakPointTrue flag survives, or starts
    ''' a new one. It then sets the override from OverrideTypeCombo: 1 means success and 2 means
    ''' failure. For any other value the dictionary and _di are left alone, but the XML is still
    ''' written and the notice still sent.
    ''' </summary>
    Private Sub OverrideSettingsSave(lstThen As Boolean, lstIndex As Integer, OverrideTypeCombo As Integer, OverrideMsgCombo As String)
        If lstThen Then
            If DebuggingInfoListThen.ContainsKey(lstIndex) Then
                tempDebuggingInformation = DebuggingInfoListThen.Item(lstIndex)
            Else
                tempDebuggingInformation = New DebuggingInformation
            End If
        Else
            If DebuggingInfoListElse.ContainsKey(lstIndex) Then
                tempDebuggingInformation = DebuggingInfoListElse.Item(lstIndex)
            Else
                tempDebuggingInformation = New DebuggingInformation
            End If
        End If

        Try
            ' The Then list is sent to SetStepDebuggingInformation as 2 and the Else list as 3;
            ' the breakpoint flag is passed through unchanged. For example, lstThen row 4, type 2
            ' and message "x" give OverrideSet 2, OverrideResult "Override: Failure: x", and a
            ' call with (m_ScriptID, 2, 4, existing flag, 2, that text).
            If (lstThen) Then
                If (OverrideTypeCombo = 1) Then
                    tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                    ' CurrentScriptID takes m_ScriptID, which may be a sub-script, while
                    ' MasterScriptID always takes the master.
                    tempDebuggingInformation.CurrentScriptID = m_ScriptID
                    tempDebuggingInformation.OverrideSet = 1
                    tempDebuggingInformation.OverrideResult = String.Format("Override: Success: {0}", OverrideMsgCombo)
                    DebuggingInfoListThen.Item(lstIndex) = tempDebuggingInformation
                    If DebuggingInfoListThen.Item(lstIndex).BreakPointTrue = True Then
                        _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 1, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                    Else
                        _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 1, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                    End If
                ElseIf (OverrideTypeCombo = 2) Then
                    tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                    tempDebuggingInformation.CurrentScriptID = m_ScriptID
                    tempDebuggingInformation.OverrideSet = 2
                    tempDebuggingInformation.OverrideResult = String.Format("Override: Failure: {0}", OverrideMsgCombo)
                    DebuggingInfoListThen.Item(lstIndex) = tempDebuggingInformation
                    If DebuggingInfoListThen.Item(lstIndex).BreakPointTrue = True Then
                        _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, True, 2, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                    Else
                        _di.SetStepDebuggingInformation(DebuggingInfoListThen.Item(lstIndex).CurrentScriptID, 2, lstIndex, False, 2, DebuggingInfoListThen.Item(lstIndex).OverrideResult)
                    End If
                End If
            Else
                If (OverrideTypeCombo = 1) Then
                    tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                    tempDebuggingInformation.CurrentScriptID = m_ScriptID
                    tempDebuggingInformation.OverrideSet = 1
                    tempDebuggingInformation.OverrideResult = String.Format("Override: Success: {0}", OverrideMsgCombo)
                    DebuggingInfoListElse.Item(lstIndex) = tempDebuggingInformation
                    If DebuggingInfoListElse.Item(lstIndex).BreakPointTrue = True Then
                        _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 1, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                    Else
                        _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 1, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                    End If
                ElseIf (OverrideTypeCombo = 2) Then
                    tempDebuggingInformation.MasterScriptID = _theMasterScriptId
                    tempDebuggingInformation.CurrentScriptID = m_ScriptID
                    tempDebuggingInformation.OverrideSet = 2
                    tempDebuggingInformation.OverrideResult = String.Format("Override: Failure: {0}", OverrideMsgCombo)
                    DebuggingInfoListElse.Item(lstIndex) = tempDebuggingInformation
                    If DebuggingInfoListElse.Item(lstIndex).BreakPointTrue = True Then
                        _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, True, 2, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                    Else
                        _di.SetStepDebuggingInformation(DebuggingInfoListElse.Item(lstIndex).CurrentScriptID, 3, lstIndex, False, 2, DebuggingInfoListElse.Item(lstIndex).OverrideResult)
                    End If
                End If
            End If

            ' Saves under the master script id, so overrides set inside a sub-script go into the
            ' master's record. Listeners are notified next, and then the settings display is
            ' refreshed.
            writeDebugXML(_theMasterScriptId, 0, UserId, "", 1, computerId, _di)
            NotifyAboutDebuggingChange(ScriptDebuggingInfo.TYPE_DEBUGGING_INFO_CHANGE)

            DisplayDebugSettings()
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error in ScriptsDebugSettingsSave: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Each step has its own Try so that a failed load still lets the columns be cleared and
    ''' repainted. The order matters: load, then clear, then append, so the columns show only what
    ''' was just loaded for m_ScriptID.
    ''' </summary>
    Private Sub EnsureScriptStepNumbers()

        Try
            GetDebugInformation(m_ScriptID, UserId) 'load xml debug information
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: No xml Debug information in database to load, likely not a real error: " & ex.Message)
        End Try


        Try
            ClearColumns()
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error clearing invivisble column information : " & ex.Message)
        End Try


        Try
            AppendDebugInfoToColumns()

        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Failure appending debug information to invisible columns: " & ex.Message)
        End Try




    End Sub

    ''' <summary>
    ''' Blanks the break and override subitems on every row of both lists. AppendDebugInfoToColumns
    ''' writes only rows that have entries, so without this step old marks would remain on other
    ''' rows. A row with fewer than 16 subitems throws; the exception is logged and the remaining
    ''' rows are skipped.
    ''' </summary>
    Private Sub ClearColumns()
        Try
            For lstIndex = 0 To lstThen.Items.Count - 1
                lstThen.Items.Item(lstIndex).SubItems(14).Text = ""
                lstThen.Items.Item(lstIndex).SubItems(15).Text = ""
            Next

            For lstIndex = 0 To lstElse.Items.Count - 1
                lstElse.Items.Item(lstIndex).SubItems(14).Text = ""
                lstElse.Items.Item(lstIndex).SubItems(15).Text = ""
            Next
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error clearing invivisble column information : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' For each row that has a dictionary entry whose CurrentScriptID equals m_ScriptID, writes
    ''' "Break" into subitem 14 when BreakPointTrue is set, and the override text into subitem 15
    ''' when OverrideSet is above 0. For example, an entry with BreakPointTrue False and OverrideSet
    ''' 1 leaves column 14 blank and shows "Override: Success: ..." in column 15.
    ''' </summary>
    Private Sub AppendDebugInfoToColumns()
        Dim tempItem As ListViewItem
        Dim tempItem2 As ListViewItem

        ' Always True; it serves as the Select Case label for the breakpoint-set branch, and Case
        ' False does nothing.
        Dim isBreakPointTrue As Boolean = True

        Try


            For lstIndex = 0 To lstThen.Items.Count - 1 'Write the step information into the added XML column for "LstThen" 
                If DebuggingInfoListThen.ContainsKey(lstIndex) Then
                    If DebuggingInfoListThen.Item(lstIndex).CurrentScriptID = m_ScriptID Then
                        tempItem = lstThen.Items.Item(lstIndex)
                        Select Case DebuggingInfoListThen.Item(lstIndex).BreakPointTrue
                            Case False

                            Case isBreakPointTrue
                                If DebuggingInfoListThen.Item(lstIndex).OverrideSet > 0 Then
                                    lstThen.Items.Item(lstIndex).SubItems(14).Text = "Break"
                                    lstThen.Items.Item(lstIndex).SubItems(15).Text = DebuggingInfoListThen.Item(lstIndex).OverrideResult
                                Else
                                    lstThen.Items.Item(lstIndex).SubItems(14).Text = "Break"
                                End If
                        End Select
                        If DebuggingInfoListThen.Item(lstIndex).OverrideSet > 0 Then
                            lstThen.Items.Item(lstIndex).SubItems(15).Text = DebuggingInfoListThen.Item(lstIndex).OverrideResult
                        End If
                    End If
                End If
            Next
            For lstIndex = 0 To lstElse.Items.Count - 1 ' Write the step information into the added XML column for "LstElse"
                If DebuggingInfoListElse.ContainsKey(lstIndex) Then
                    If DebuggingInfoListElse.Item(lstIndex).CurrentScriptID = m_ScriptID Then
                        tempItem2 = lstElse.Items.Item(lstIndex)
                        Select Case DebuggingInfoListElse.Item(lstIndex).BreakPointTrue
                            Case False

                            Case isBreakPointTrue
                                If DebuggingInfoListElse.Item(lstIndex).OverrideSet > 0 Then
                                    lstElse.Items.Item(lstIndex).SubItems(14).Text = "Break"

                                    lstElse.Items.Item(lstIndex).SubItems(15).Text = DebuggingInfoListElse.Item(lstIndex).OverrideResult
                                Else
                                    lstElse.Items.Item(lstIndex).SubItems(14).Text = "Break"
                                End If
                        End Select
                        If DebuggingInfoListElse.Item(lstIndex).OverrideSet > 0 Then
                            lstElse.Items.Item(lstIndex).SubItems(15).Text = DebuggingInfoListElse.Item(lstIndex).OverrideResult

                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error running AppendDebugInfoToColumns: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds _di entirely from the two hidden columns, using m_ScriptID for every row. An exact
    ''' "Break" in column 14 sets the break flag. Column 15 containing "Success" is checked first,
    ''' then "Failure". A row with a break and no override is saved as TYPE_NO_OVERRIDE with empty
    ''' text. Rows with neither are not recorded.
    ''' </summary>
    Private Sub ConserveDebugXML()
        Try
            _di.ClearDebugInfo()
            For lstIndex = 0 To lstThen.Items.Count - 1 'Write the step information into the added XML column for "LstThen" 

                Dim isSubItemBreak As Boolean = False
                Dim isOverrideTrue As Boolean = False
                ' columnBreakPoints and columnOverrides are form-level fields, so after the loops
                ' they hold the last row's text.
                columnBreakPoints = lstThen.Items.Item(lstIndex).SubItems(14).Text
                columnOverrides = lstThen.Items.Item(lstIndex).SubItems(15).Text
                If lstThen.Items.Item(lstIndex).SubItems(14).Text = "Break" Then
                    isSubItemBreak = True
                End If


                'If overide has a value I want make sure it is saved correctly as either TYPE_SUCCESS or TYPE_FAILURE
                If lstThen.Items.Item(lstIndex).SubItems(15).Text.Contains("Success") Then
                    isOverrideTrue = True
                    _di.SetStepDebuggingInformation(m_ScriptID, 2, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_OVERRIDE_SUCCESS, columnOverrides)
                ElseIf lstThen.Items.Item(lstIndex).SubItems(15).Text.Contains("Failure") Then
                    isOverrideTrue = True
                    _di.SetStepDebuggingInformation(m_ScriptID, 2, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_OVERRIDE_FAILURE, columnOverrides)
                End If
                If isSubItemBreak = True AndAlso isOverrideTrue = False Then
                    _di.SetStepDebuggingInformation(m_ScriptID, 2, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_NO_OVERRIDE, "")
                End If


            Next


            For lstIndex = 0 To lstElse.Items.Count - 1 'Write the step information into the added XML column for "LstElse"

                Dim isSubItemBreak As Boolean = False
                Dim isOverrideTrue As Boolean = False
                columnBreakPoints = lstElse.Items.Item(lstIndex).SubItems(14).Text
                columnOverrides = lstElse.Items.Item(lstIndex).SubItems(15).Text
                If lstElse.Items.Item(lstIndex).SubItems(14).Text = "Break" Then
                    isSubItemBreak = True

                End If
                'If overide has a value I want make sure it is saved correctly as either TYPE_SUCCESS or TYPE_FAILURE

                If lstElse.Items.Item(lstIndex).SubItems(15).Text.Contains("Success") Then
                    isOverrideTrue = True
                    _di.SetStepDebuggingInformation(m_ScriptID, 3, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_OVERRIDE_SUCCESS, columnOverrides)

                ElseIf lstElse.Items.Item(lstIndex).SubItems(15).Text.Contains("Failure") Then
                    isOverrideTrue = True
                    _di.SetStepDebuggingInformation(m_ScriptID, 3, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_OVERRIDE_FAILURE, columnOverrides)
                End If


                If isSubItemBreak = True AndAlso isOverrideTrue = False Then
                    _di.SetStepDebuggingInformation(m_ScriptID, 3, lstIndex, isSubItemBreak, ENUM_DEBUG_SETTING.TYPE_NO_OVERRIDE, "")
                End If
            Next
        Catch ex As Exception
            modUtil.LogEvent("ScriptDebugger: Error in ConserveDebugXML: " & ex.Message)
        End Try

    End Sub

#End Region

#Region "Other Changes"

    ''' <summary>
    ''' Refills the function and IF combos with the global lists plus one category chosen by
    ''' precedence: network, then mobile, then contact, then computer. Computer functions are also
    ''' used when no flag is set. On any exception, both combos are rebuilt from the full
    ''' RSFunctions table instead, without filtering by script type.
    ''' </summary>
    Private Sub DoesFunctionAppplyToScript()
        Try
            Call cbxFunction.Items.Clear()
            Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsGlobal.ToArray)
            Call cbxIF.Items.Clear()
            Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFGlobal.ToArray)

            If isNetworkDeviceScript Then
                Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsNetwork.ToArray)
                Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFNetwork.ToArray)
            ElseIf isMobileScript Then
                Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsMobile.ToArray)
                Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFMobile.ToArray)
            ElseIf isContactBasedScript Then
                Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsContact.ToArray)
                Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFContact.ToArray)
            ElseIf isComputerScript Then
                Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsComputer.ToArray)
                Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFComputer.ToArray)
            Else
                Call cbxFunction.Items.AddRange(modMain.objCache.RSFunctionsComputer.ToArray)
                Call cbxIF.Items.AddRange(modMain.objCache.RSFunctionsIFComputer.ToArray)
            End If

            ' Setting Sorted sorts the items already added, so the global and category entries end
            ' up merged in alphabetical order.
            cbxFunction.Sorted = True
            cbxIF.Sorted = True


            ' A new script, with m_ScriptID 0, starts with the IF entry whose id is 1 selected.
            If m_ScriptID = 0 Then
                cbxIF.SelectedIndex = modUtil.GetIndexFromId(cbxIF, 1)
            End If
        Catch ex As Exception
            modUtil.LogEvent("Error in DoesFunctionAppplyToScript which applies script functions to editor: " & ex.Message)

            Call cbxIF.Items.Clear()
            ' The fallback splits the functions by FunctionType: rows with 1 go into cbxIF and
            ' rows with 2 go into cbxFunction.
            Call cbxIF.Items.AddRange(modMain.objCache.GetList(modMain.objCache.RSFunctions.Tables(0).Select("FunctionType=1"), "Name", "FunctionID", "", vbNullChar))

            Call cbxFunction.Items.Clear()
            Call cbxFunction.Items.AddRange(modMain.objCache.GetList(modMain.objCache.RSFunctions.Tables(0).Select("FunctionType=2"), "Name", "FunctionID", "", vbNullChar))

        End Try
    End Sub


    ''' <summary>
    ''' Acts on the list the context menu was opened over, found through SourceControl. Every
    ''' selected row gets "1" in subitem 10 and the continue-on-error message in subitem 2.
    ''' </summary>
    Private Sub MenuItem12_Click(sender As Object, e As EventArgs) Handles MenuItem12.Click
        Try
            Dim parent As MenuItem = CType(sender, MenuItem)
            Dim currentList As ListView = CType(parent.GetContextMenu().SourceControl, ListView)
            For Each i As ListViewItem In currentList.SelectedItems
                i.SubItems(10).Text = "1"
                i.SubItems(2).Text = ContinueOnErrorMessage
            Next
            IndicateSaveNeeded()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of MenuItem12_Click: writes "0" in subitem 10 and the exit-on-error message in
    ''' subitem 2 for every selected row.
    ''' </summary>
    Private Sub MenuItem13_Click(sender As Object, e As EventArgs) Handles MenuItem13.Click
        Try
            Dim parent As MenuItem = CType(sender, MenuItem)
            Dim currentList As ListView = CType(parent.GetContextMenu().SourceControl, ListView)
            For Each i As ListViewItem In currentList.SelectedItems
                i.SubItems(10).Text = "0"
                i.SubItems(2).Text = ExitOnErrorMessage
            Next
            IndicateSaveNeeded()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Handles KeyDown so that Ctrl+A selects all of the notes text.
    ''' </summary>
    Private Sub txtNotes_KeyPress(sender As Object, e As KeyEventArgs) Handles txtNotes.KeyDown
        If e.KeyCode = Keys.A And e.Control = True Then
            txtNotes.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Tests bit 31, the sign bit of an Int32, so a flagged id is negative; for example, 5 Or
    ''' &amp;H80000000 gives True.
    ''' </summary>
    Private Function CheckDisabledBit(arg As Integer) As Boolean
        Return ((arg And &H80000000) <> 0)
    End Function
    ''' <summary>
    ''' DisabledFunctionID is checked first and maps to DefaultFunctionID. Otherwise bit 31 is
    ''' cleared, so -2147483643, which is 5 with the flag set, returns 5. Unflagged ids come back
    ''' unchanged.
    ''' </summary>
    Private Function EnableFunction(arg As Integer) As Integer
        If arg = DisabledFunctionID Then
            Return DefaultFunctionID
        End If
        If CheckDisabledBit(arg) Then
            Return arg And &H7FFFFFFF
        End If
        Return arg
    End Function
    ''' <summary>
    ''' Returns 24 and already-flagged ids unchanged, so applying it twice is harmless. Otherwise it
    ''' sets bit 31: 5 becomes -2147483643, and EnableFunction turns that back into 5 unless 5
    ''' equals DisabledFunctionID.
    ''' </summary>
    Private Function DisableFunction(arg As Integer) As Integer
        If arg = 24 OrElse CheckDisabledBit(arg) Then
            Return arg
        End If
        Return arg Or &H80000000
    End Function
    ''' <summary>
    ''' Reports m_NeedSave through the window-information interface.
    ''' </summary>
    Public ReadOnly Property AttentionRequired() As Boolean Implements EvvaLin.Interfaces.IEvvaLinWindowInformation.AttentionRequired
        Get
            Return m_NeedSave
        End Get
    End Property
    ''' <summary>
    ''' Returns the form caption, which ReloadButton_Click sets to include the master script name
    ''' and id.
    ''' </summary>
    Public Overloads ReadOnly Property WindowName() As String Implements EvvaLin.Interfaces.IEvvaLinWindowInformation.WindowName
        Get
            Return Me.Text
        End Get
    End Property
#End Region
End Class
