Imports EvvaLin.Interfaces

''' <summary>
''' The script editor's opening and loading of a script (the constructor, Load and LoadScript),
''' the checks of the ids its step texts name, and the handlers of the parameter
''' inputs that BuildFunctionPanel creates. A script is one LT_Scripts row (steps packed in
''' ScriptData) when g_UsingPackedScripts, else a Scripts row with its ScriptSteps rows. Steps of
''' Action 1 are the IF, 2 the THEN list and 3 the ELSE list. A step row of lstThen / lstElse
''' holds: 0 line, 1 statement, 2 failure handling, 3 OS limit, 4-8 Param1-5, 9 FunctionID,
''' 10 continue flag, 11 OSLimit, 12 indentation, 13 step id, 14 breakpoint and 15 override
''' (the debugger's columns).
''' </summary>
Partial Public Class frmScripts

    Public Sub New(ByVal scriptId As Integer, ByVal folderId As Integer)
        MyBase.New()
        InitializeComponent()
        m_ScriptID = scriptId
        m_FolderID = folderId
        TheMasterScriptId = scriptId
        objDB = objdbfrm
        tTip = New ToolTip
        IfParam = New ArrayList
        DebuggingInfoListThen = New Dictionary(Of Integer, DebuggingInformation)
        DebuggingInfoListElse = New Dictionary(Of Integer, DebuggingInformation)
        _di = New clsScriptDebuggingInformation
        canOverride = New List(Of Integer)
        m_SavedItems = New List(Of ListViewItem)
        VarInternalCompare = New Hashtable
        VarUserCompare = New Hashtable
        UserId = If(g_Permissions IsNot Nothing AndAlso g_Permissions.User IsNot Nothing, g_Permissions.User.UserID, 0)
    End Sub

    Private Sub frmScripts_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ModCombos(Me)
            refreshToolTips()
            LoadScript(m_ScriptID)
        Catch ex As Exception
            LogEvent("Error loading script " & m_ScriptID & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the editor with script scriptId (0: a new, empty script of m_FolderID).
    ''' </summary>
    Private Sub LoadScript(ByVal scriptId As Integer)
        mloading = True
        Try
            mPackedScript = ReadScript(scriptId)
            With mPackedScript
                isComputerScript = .ComputerScript <> 0 OrElse scriptId = 0
                isMobileScript = (.Flags And clsPackedScript.ScriptFlags.MobileScript) <> 0
                isNetworkDeviceScript = (.Flags And clsPackedScript.ScriptFlags.NetworkDeviceScript) <> 0
                isContactBasedScript = (.Flags And clsPackedScript.ScriptFlags.ContactBasedScript) <> 0
                mSystemScript = .IsSystemScript
                If scriptId > 0 AndAlso .FolderId > 0 Then m_FolderID = .FolderId

                txtName.Text = .ScriptName
                txtNotes.Text = .ScriptNotes
                TextBoxScriptGuid.Text = .ScriptGuid
                chkOffline.Checked = (.Flags And clsPackedScript.ScriptFlags.Offline) <> 0
                chkPublic.Checked = (.Flags And clsPackedScript.ScriptFlags.PublicShareable) <> 0
                chkSystem.Checked = Not isComputerScript
                chkFunction.Checked = .FunctionScript <> 0
                chkMaintenance.Checked = .MaintenanceScript <> 0
                chkLocation.Checked = .LocationScript <> 0
                If TargetSelectionComboBox.Items.Count >= 5 Then
                    TargetSelectionComboBox.SelectedIndex = If(isMobileScript, 2, If(isNetworkDeviceScript, 3, If(isContactBasedScript, 4, If(isComputerScript, 0, 1))))
                End If

                FillClassList(lstGroups, .Permission)
                FillClassList(lstEGroups, .EditPermission)
                lstParams.Items.Clear()
                For Each name As String In .Parameters.Split({"|"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    If Not IsNumeric(name) Then lstParams.Items.Add(name.Trim())
                Next
            End With

            ' The functions offered depend on the kind of script.
            DoesFunctionAppplyToScript()

            lstThen.Items.Clear()
            lstElse.Items.Clear()
            IfParam = New ArrayList
            Dim ifFunction As Integer = 1
            Dim steps As DataRow() = mPackedScript.GetScriptStepTable().Select("", "Action ASC, Sort ASC")
            For Each stepRow As DataRow In steps
                Select Case CInt(stepRow("Action"))
                    Case 1
                        ifFunction = CInt(stepRow("FunctionId"))
                        For Each p As String In {"Param1", "Param2", "Param3", "Param4", "Param5"}
                            IfParam.Add(stepRow(p).ToString())
                        Next
                    Case 3
                        lstElse.Items.Add(BuildStepItem(stepRow, lstElse.Items.Count))
                    Case Else
                        lstThen.Items.Add(BuildStepItem(stepRow, lstThen.Items.Count))
                End Select
            Next
            cbxIF.SelectedIndex = FindStringIDInCombo(cbxIF, ifFunction.ToString(), If(cbxIF.Items.Count > 0, 0, -1))
            BuildFunctionPanel(pnlIF, GetIDFromCombo(cbxIF), lblIF, IfParam, True)

            m_NeedSave = False
            btnSave.Enabled = False
        Catch ex As Exception
            LogEvent("Error loading script " & scriptId & " into the editor: " & ex.Message)
        Finally
            mloading = False
        End Try
    End Sub

    ''' <summary>
    ''' The stored script (header and steps), or an empty one for id 0 or a script not found.
    ''' </summary>
    Private Function ReadScript(ByVal scriptId As Integer) As clsPackedScript
        Dim script As New clsPackedScript With {.FolderId = m_FolderID, .ComputerScript = 1}
        If scriptId <= 0 Then Return script
        If g_UsingPackedScripts Then
            Dim packed As New ParameterizedQuery With {.Query = "SELECT * FROM lt_scripts WHERE ScriptID=@id"}
            packed.Parameters.Add(New QueryParameter("@id", scriptId.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(packed)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then script.LoadFromDataRow(ds.Tables(0).Rows(0))
            Return script
        End If
        Dim headerQuery As New ParameterizedQuery With {.Query = "SELECT * FROM scripts WHERE ScriptID=@id"}
        headerQuery.Parameters.Add(New QueryParameter("@id", scriptId.ToString()))
        Dim header As DataSet = objDB.ParameterizedQuery(headerQuery)
        If header Is Nothing OrElse header.Tables.Count = 0 OrElse header.Tables(0).Rows.Count = 0 Then Return script
        Dim row As DataRow = header.Tables(0).Rows(0)
        script.ScriptId = scriptId
        script.FolderId = CInt(Val(row("FolderID").ToString()))
        script.ScriptName = row("Name").ToString()
        script.ScriptNotes = If(IsDBNull(row("Notes")), "", row("Notes").ToString())
        script.Permission = row("Permission").ToString()
        script.EditPermission = row("EditPermission").ToString()
        script.ComputerScript = CInt(Val(row("ComputerScript").ToString()))
        script.ScriptGuid = row("GUID").ToString()
        script.Parameters = row("Parameters").ToString()
        Dim stepsQuery As New ParameterizedQuery With {.Query = "SELECT * FROM scriptsteps WHERE ScriptID=@id ORDER BY Action, Sort"}
        stepsQuery.Parameters.Add(New QueryParameter("@id", scriptId.ToString()))
        Dim steps As DataSet = objDB.ParameterizedQuery(stepsQuery)
        If steps IsNot Nothing AndAlso steps.Tables.Count > 0 Then
            Dim table As DataTable = script.GetScriptStepTable()
            For Each stepRow As DataRow In steps.Tables(0).Rows
                Dim r As DataRow = table.NewRow()
                For Each column As DataColumn In table.Columns
                    If stepRow.Table.Columns.Contains(column.ColumnName) AndAlso Not IsDBNull(stepRow(column.ColumnName)) Then r(column.ColumnName) = stepRow(column.ColumnName)
                Next
                table.Rows.Add(r)
            Next
        End If
        Return script
    End Function

    ''' <summary>
    ''' The list row of a step (see the layout above); index is its line in its list.
    ''' </summary>
    Private Function BuildStepItem(ByVal stepRow As DataRow, ByVal index As Integer) As ListViewItem
        Dim functionId As Integer = CInt(stepRow("FunctionId"))
        Dim params As String() = {stepRow("Param1").ToString(), stepRow("Param2").ToString(), stepRow("Param3").ToString(), stepRow("Param4").ToString(), stepRow("Param5").ToString()}
        Dim osLimit As Integer = CInt(Val(stepRow("OSLimit").ToString()))
        Dim continueFlag As String = If(stepRow("Continue").ToString() = "1", "1", "0")
        Dim name As String = ""
        If objCache.Functions.ContainsKey(functionId) Then name = CStr(CType(objCache.Functions(functionId), Hashtable)("Name"))
        Dim item As New ListViewItem((index + 1).ToString())
        item.SubItems.Add(GetFunctionDescription(functionId, name, params(0), params(1), params(2), params(3), params(4), index))
        item.SubItems.Add(If(continueFlag = "1", ContinueOnErrorMessage, ExitOnErrorMessage))
        Dim osText As String = ""
        If CheckDisabledBit(osLimit) Then
            osText = cbxOS.Items(cbxOS.Items.Count - 1).ToString()
        ElseIf osLimit > 0 AndAlso osLimit < cbxOS.Items.Count Then
            osText = cbxOS.Items(osLimit).ToString()
        End If
        item.SubItems.Add(osText)
        For Each p As String In params
            item.SubItems.Add(p)
        Next
        item.SubItems.Add(functionId.ToString())
        item.SubItems.Add(continueFlag)
        item.SubItems.Add(osLimit.ToString())
        item.SubItems.Add("0")
        item.SubItems.Add(If(stepRow.Table.Columns.Contains("StepID"), stepRow("StepID").ToString(), ""))
        item.SubItems.Add("")
        item.SubItems.Add("")
        item.BackColor = GetRowColor(index)
        Return item
    End Function

    ''' <summary>
    ''' Lists the user classes of a "3,7," class list ("0," or "" is every class) as
    ''' "name" &amp; Chr(0) &amp; "id" items.
    ''' </summary>
    Private Sub FillClassList(ByVal list As ListBox, ByVal classes As String)
        list.Items.Clear()
        Dim ids As New List(Of String)
        For Each id As String In classes.Split(","c)
            If IsNumeric(id) AndAlso CInt(id) > 0 Then ids.Add(CInt(id).ToString())
        Next
        If ids.Count = 0 Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "SELECT DISTINCT CONVERT(CONCAT(Name,CHAR(0),ClassID) USING utf8) FROM UserClasses WHERE ClassID IN (" &
            String.Join(",", ids.Select(Function(id, i) "@c" & i)) & ") ORDER BY Name"}
        For i As Integer = 0 To ids.Count - 1
            query.Parameters.Add(New QueryParameter("@c" & i, ids(i)))
        Next
        Using ds As DataSet = objDB.ParameterizedQuery(query)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
            For Each dr As DataRow In ds.Tables(0).Rows
                list.Items.Add(If(IsDBNull(dr(0)), "", dr(0).ToString()))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A script id of a step as the cache knows it; one not cached yet is read from the database
    ''' into the cache. A variable (%name%, @name@) is returned as written.
    ''' </summary>
    Private Function GetValidScriptId(ByVal scriptId As String) As String
        scriptId = If(scriptId, "").Trim()
        If Not IsNumeric(scriptId) Then Return scriptId
        scriptId = CInt(scriptId).ToString()
        If objCache.Scripts.ContainsKey(scriptId) Then Return scriptId
        Dim query As New ParameterizedQuery With {.Query = If(g_UsingPackedScripts, "SELECT ScriptName FROM lt_scripts WHERE ScriptID=@id", "SELECT Name FROM scripts WHERE ScriptID=@id")}
        query.Parameters.Add(New QueryParameter("@id", scriptId))
        Dim name As String = objDB.ParameterizedScalar(query, "-9999")
        If name <> "-9999" Then objCache.Scripts(scriptId) = name
        Return scriptId
    End Function

    ''' <summary>
    ''' The id of the extra field a step names (by id, or by its name); "0" for none.
    ''' </summary>
    Private Function GetValidExtraFieldId(ByVal field As String) As String
        field = If(field, "").Trim()
        If IsNumeric(field) Then Return CInt(field).ToString()
        If objCache.RSEDF IsNot Nothing AndAlso objCache.RSEDF.Tables.Count > 0 Then
            For Each row As DataRow In objCache.RSEDF.Tables(0).Rows
                If String.Equals(row("Name").ToString(), field, StringComparison.OrdinalIgnoreCase) Then Return row("ID").ToString()
            Next
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Marks the script changed: Save is offered (not while debugging) and the window list shows
    ''' the window needs attention.
    ''' </summary>
    Private Sub IndicateSaveNeeded()
        m_NeedSave = True
        btnSave.Enabled = Not DebugPanel.Visible
    End Sub

    ''' <summary>
    ''' A field of the script (header, lists or IF inputs) changed.
    ''' </summary>
    Private Sub ScriptFieldChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mloading Then Exit Sub
        IndicateSaveNeeded()
    End Sub

    ''' <summary>
    ''' An input of the step being edited changed: its Save is offered.
    ''' </summary>
    Private Sub ScriptStepFieldChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mloading Then Exit Sub
        btnSaveFloat.Enabled = True
    End Sub

    ''' <summary>
    ''' Ctrl+A selects the whole text of a step input; F2 puts the variable chosen in the
    ''' variable list in at the caret (or, with none chosen, goes to the list).
    ''' </summary>
    Private Sub ScriptStepFieldCtrlA(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not TypeOf sender Is TextBox Then Exit Sub
        If e.Control AndAlso e.KeyCode = Keys.A Then
            DirectCast(sender, TextBox).SelectAll()
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.F2 Then
            e.SuppressKeyPress = True
            If lstReplacements.SelectedItems.Count > 0 Then
                DirectCast(sender, TextBox).SelectedText = lstReplacements.SelectedItems(0).Text
            Else
                lstReplacements.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The multi-line parameter inputs: Ctrl+A selects all, Ctrl+Enter saves the step.
    ''' </summary>
    Private Sub TxtParamKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If Not TypeOf sender Is TextBox Then Exit Sub
        If e.Control AndAlso e.KeyCode = Keys.A Then
            DirectCast(sender, TextBox).SelectAll()
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso e.KeyCode = Keys.Enter AndAlso btnSaveFloat.Enabled Then
            e.SuppressKeyPress = True
            btnSaveFloat.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' An input of the IF changed: its row (Tag = parameter index) takes the new value into the
    ''' IF parameters (the id of an id list, else the text).
    ''' </summary>
    Private Sub ParamChanged(ByVal sender As Object, ByVal e As EventArgs)
        If mloading Then Exit Sub
        Dim input As Control = TryCast(sender, Control)
        If input Is Nothing OrElse input.Parent Is Nothing OrElse input.Parent.Tag Is Nothing Then Exit Sub
        Dim index As Integer = CInt(input.Parent.Tag)
        Dim value As String = input.Text
        If TypeOf input Is ComboBox Then
            Dim cbx As ComboBox = DirectCast(input, ComboBox)
            If cbx.SelectedIndex >= 0 Then
                ' Fixed choices keep their index, lists of ids the id of the choice.
                value = If(CStr(cbx.Tag) = "0", cbx.SelectedIndex.ToString(), GetStringIDFromCombo(cbx))
            End If
        End If
        Do While IfParam.Count <= index
            IfParam.Add("")
        Loop
        IfParam(index) = value
    End Sub

    ''' <summary>
    ''' The plug-in function of a Run Plugin Function input was chosen: its inputs are rebuilt
    ''' with the names and help of that plug-in's parameters.
    ''' </summary>
    Private Sub ServerFunctionFieldChange(ByVal sender As Object, ByVal e As EventArgs)
        If mloading Then Exit Sub
        Dim cbx As ComboBox = TryCast(sender, ComboBox)
        If cbx Is Nothing OrElse cbx.Parent Is Nothing Then Exit Sub
        Dim pnl As Panel = TryCast(cbx.Parent.Parent, Panel)
        If pnl Is Nothing Then Exit Sub
        Dim values As New ArrayList From {GetStringIDFromCombo(cbx)}
        If pnl Is pnlIF Then
            IfParam = values
            BuildFunctionPanel(pnlIF, 223, lblIF, IfParam, True)
            IndicateSaveNeeded()
        Else
            BuildFunctionPanel(pnl, 223, lblDesc, values)
            btnSaveFloat.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A right click on a parameter list asks for a text and selects the first item holding it.
    ''' </summary>
    Private Sub SearchCombo(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim cbx As ComboBox = TryCast(sender, ComboBox)
        If cbx Is Nothing OrElse cbx.Items.Count = 0 Then Exit Sub
        Dim text As String = InputBox("Find the entry holding:", "Search", "")
        If text = "" Then Exit Sub
        For i As Integer = 0 To cbx.Items.Count - 1
            Dim itemText As String = cbx.Items(i).ToString()
            If itemText.IndexOf(ChrW(0)) >= 0 Then itemText = itemText.Substring(0, itemText.IndexOf(ChrW(0)))
            If itemText.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0 Then
                cbx.SelectedIndex = i
                Exit Sub
            End If
        Next
        MessageBox.Show("No entry holds """ & text & """.", "Search", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Text (a variable dragged from the variable lists) can be dropped on a parameter input.
    ''' </summary>
    Private Sub ParamDragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        e.Effect = If(e.Data.GetDataPresent(DataFormats.Text), DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    Private Sub ParamDragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        e.Effect = If(e.Data.GetDataPresent(DataFormats.Text), DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    ''' <summary>
    ''' The dropped text goes in at the caret of the input.
    ''' </summary>
    Private Sub ParamDragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Dim box As TextBox = TryCast(sender, TextBox)
        If box Is Nothing OrElse Not e.Data.GetDataPresent(DataFormats.Text) Then Exit Sub
        box.SelectedText = CStr(e.Data.GetData(DataFormats.Text))
        box.Focus()
    End Sub

    ''' <summary>
    ''' The tool tips of the editor's own controls.
    ''' </summary>
    Private Sub refreshToolTips()
        If tTip Is Nothing Then tTip = New ToolTip
        tTip.RemoveAll()
        tTip.SetToolTip(txtName, "The name of the script.")
        tTip.SetToolTip(txtNotes, "Notes on what the script does.")
        tTip.SetToolTip(cbxIF, "The condition tested first: the THEN steps run when it is true, the ELSE steps when it is false.")
        tTip.SetToolTip(lstThen, "The steps run when the IF condition is true.")
        tTip.SetToolTip(lstElse, "The steps run when the IF condition is false.")
        tTip.SetToolTip(lstGroups, "The user classes that may run this script.")
        tTip.SetToolTip(lstEGroups, "The user classes that may edit this script.")
        tTip.SetToolTip(chkOffline, "The script may run on a computer that is offline, when it comes back.")
        tTip.SetToolTip(chkPublic, "The script may be shared publicly.")
        tTip.SetToolTip(btnSave, "Saves the script.")
        tTip.SetToolTip(btnClose, "Closes the script editor.")
        If DebugPanel.Visible Then
            tTip.SetToolTip(StartDebugBtn, "Starts the script on the target.")
            tTip.SetToolTip(NextStepButton, "Runs the next step.")
            tTip.SetToolTip(NextBreakButton, "Runs up to the next breakpoint.")
            tTip.SetToolTip(FinishButton, "Lets the script run to its end.")
            tTip.SetToolTip(KillButton, "Stops the script at once.")
            tTip.SetToolTip(ReloadButton, "Reloads the script and its debugging settings.")
        End If
    End Sub

End Class
