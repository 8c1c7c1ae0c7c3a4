Imports EvvaLin.Interfaces

''' <summary>
''' The script editor's editing and saving (its handlers): a step of the THEN or
''' ELSE list is added or edited in the floating panel (function, its parameters built by
''' BuildFunctionPanel, failure handling and OS limit), steps are removed, moved, copied and
''' pasted, the parameters, globals and extra fields of the script are listed, and Save stores
''' the script as LoadScript reads it (an LT_Scripts row when g_UsingPackedScripts, else the
''' Scripts row and its ScriptSteps rows).
''' </summary>
Partial Public Class frmScripts

    ''' <summary>
    ''' The list and row the floating panel edits (row Nothing: a new step).
    ''' </summary>
    Private m_EditList As ListView
    Private m_EditItem As ListViewItem

#Region "Step editing"

    Private Function MenuList(ByVal sender As Object) As ListView
        Dim list As ListView = TryCast(cmSteps.SourceControl, ListView)
        If list Is Nothing Then list = If(m_lastSelectedListView, lstThen)
        Return list
    End Function

    Private Sub StepList_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles lstThen.Enter, lstElse.Enter
        m_lastSelectedListView = DirectCast(sender, ListView)
    End Sub

    Private Sub mniAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniAdd.Click
        OpenStepEditor(MenuList(sender), Nothing)
    End Sub

    Private Sub mniEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniEdit.Click
        Dim list As ListView = MenuList(sender)
        If list.SelectedItems.Count > 0 Then OpenStepEditor(list, list.SelectedItems(0))
    End Sub

    Private Sub StepList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstThen.DoubleClick, lstElse.DoubleClick
        If DebugPanel.Visible Then Exit Sub
        Dim list As ListView = DirectCast(sender, ListView)
        If list.SelectedItems.Count > 0 Then OpenStepEditor(list, list.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Shows the floating panel for a step of list (item Nothing: a new one at the end).
    ''' </summary>
    Private Sub OpenStepEditor(ByVal list As ListView, ByVal item As ListViewItem)
        m_EditList = list
        m_EditItem = item
        mloading = True
        Dim values As New ArrayList
        Dim functionId As Integer = 0
        If item IsNot Nothing Then
            functionId = CInt(Val(item.SubItems(9).Text))
            For i As Integer = 4 To 8
                values.Add(item.SubItems(i).Text)
            Next
            chkContinue.Checked = item.SubItems(10).Text = "1"
            Dim osLimit As Integer = CInt(Val(item.SubItems(11).Text))
            cbxOS.SelectedIndex = If(CheckDisabledBit(osLimit), cbxOS.Items.Count - 1, Math.Max(0, Math.Min(osLimit, cbxOS.Items.Count - 1)))
        Else
            chkContinue.Checked = False
            cbxOS.SelectedIndex = 0
        End If
        cbxFunction.SelectedIndex = FindStringIDInCombo(cbxFunction, functionId.ToString(), If(cbxFunction.Items.Count > 0, 0, -1))
        mloading = False
        BuildFunctionPanel(pnlThen, GetIDFromCombo(cbxFunction), lblDesc, values)
        btnSaveFloat.Enabled = item Is Nothing
        FillReplacements()
        pnlFloat.Visible = True
        pnlFloat.BringToFront()
        cbxFunction.Focus()
    End Sub

    ''' <summary>
    ''' The variables a parameter may hold, for dragging onto the inputs: the script's parameters
    ''' and globals (@name@), then the variables the functions fill (%name%).
    ''' </summary>
    Private Sub FillReplacements()
        lstReplacements.Items.Clear()
        For Each parameter As Object In lstParams.Items
            lstReplacements.Items.Add("@" & parameter.ToString() & "@")
        Next
        For Each globalItem As ListViewItem In lstGlobals.Items
            lstReplacements.Items.Add("@" & globalItem.Text & "@")
        Next
        For Each variable As String In {"%computerid%", "%clientid%", "%locationid%", "%name%", "%windir%", "%consolenumber%", "%shellresult%", "%executeresult%",
                                        "%powershellresult%", "%sqlresult%", "%sqldataset%", "%stringresult%", "%mathresult%", "%regexresult%", "%userresult%",
                                        "%pingresult%", "%portresult%", "%dnsresult%", "%ipconfigresult%", "%snmpresult%", "%tftpresult%", "%uploadedfile%",
                                        "%zipsize%", "%backupsize%", "%randompassword%", "%telnetsessionid%", "%sshsessionid%", "%powershellsessionid%",
                                        "%obtainedlicense%", "%obtainedlicenseid%", "%ticketreadingview%"}
            lstReplacements.Items.Add(variable)
        Next
    End Sub

    Private Sub lstReplacements_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles lstReplacements.ItemDrag
        lstReplacements.DoDragDrop(DirectCast(e.Item, ListViewItem).Text, DragDropEffects.Copy)
    End Sub

    ''' <summary>
    ''' Another function for the step: its parameter inputs are built.
    ''' </summary>
    Private Sub cbxFunction_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxFunction.SelectedIndexChanged
        If mloading OrElse Not pnlFloat.Visible Then Exit Sub
        BuildFunctionPanel(pnlThen, GetIDFromCombo(cbxFunction), lblDesc, New ArrayList)
        btnSaveFloat.Enabled = True
    End Sub

    Private Sub StepOption_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkContinue.CheckedChanged, cbxOS.SelectedIndexChanged
        If mloading OrElse Not pnlFloat.Visible Then Exit Sub
        btnSaveFloat.Enabled = True
    End Sub

    ''' <summary>
    ''' Next / Previous: the step after or before the edited one is edited (the changes of the
    ''' edited step are kept first).
    ''' </summary>
    Private Sub btnNextPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click, btnPrev.Click
        If m_EditList Is Nothing OrElse m_EditItem Is Nothing OrElse m_EditItem.ListView IsNot m_EditList Then Exit Sub
        Dim list As ListView = m_EditList
        Dim target As Integer = If(sender Is btnNext, m_EditItem.Index + 1, m_EditItem.Index - 1)
        If btnSaveFloat.Enabled Then btnSaveFloat.PerformClick()
        If target < 0 OrElse target >= list.Items.Count Then Exit Sub
        list.SelectedItems.Clear()
        list.Items(target).Selected = True
        list.Items(target).EnsureVisible()
        OpenStepEditor(list, list.Items(target))
    End Sub

    Private Sub btnCloseFloat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCloseFloat.Click
        pnlFloat.Visible = False
        m_EditItem = Nothing
    End Sub

    ''' <summary>
    ''' Writes the step of the floating panel into its list.
    ''' </summary>
    Private Sub btnSaveFloat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveFloat.Click
        If m_EditList Is Nothing Then Exit Sub
        Dim functionId As Integer = GetIDFromCombo(cbxFunction)
        If functionId <= 0 Then
            MessageBox.Show("Please select a function for this step.", "Script Step", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim table As DataTable = mPackedScript.GetScriptStepTable().Clone()
        Dim stepRow As DataRow = table.NewRow()
        stepRow("FunctionId") = functionId
        Dim values As String() = ReadPanelValues(pnlThen, "Param")
        For i As Integer = 0 To 4
            stepRow("Param" & (i + 1)) = values(i)
        Next
        stepRow("Continue") = If(chkContinue.Checked, "1", "0")
        ' The last OS choice, "Function Disabled", keeps the step but skips it.
        stepRow("OSLimit") = Math.Max(cbxOS.SelectedIndex, 0)
        If m_EditItem IsNot Nothing AndAlso m_EditItem.ListView Is m_EditList Then
            Dim index As Integer = m_EditItem.Index
            m_EditList.Items(index) = BuildStepItem(stepRow, index)
        Else
            m_EditList.Items.Add(BuildStepItem(stepRow, m_EditList.Items.Count))
        End If
        pnlFloat.Visible = False
        m_EditItem = Nothing
        IndicateSaveNeeded()
    End Sub

    ''' <summary>
    ''' The five parameter values of a panel built by BuildFunctionPanel (inputs named prefix &amp;
    ''' index): an id list gives the chosen id, a fixed choice list its index, the rest the text.
    ''' </summary>
    Private Function ReadPanelValues(ByVal pnl As Panel, ByVal prefix As String) As String()
        Dim values As String() = {"", "", "", "", ""}
        For Each row As Control In pnl.Controls
            For Each input As Control In row.Controls
                Dim index As Integer = -1
                If input.Name.StartsWith(prefix) AndAlso IsNumeric(input.Name.Substring(prefix.Length)) Then index = CInt(input.Name.Substring(prefix.Length))
                If TypeOf input Is ucTextBoxButton AndAlso TypeOf row.Tag Is Integer Then index = CInt(row.Tag)
                If index < 0 OrElse index > 4 Then Continue For
                If TypeOf input Is ucTextBoxButton Then
                    values(index) = DirectCast(input, ucTextBoxButton).TextBoxText.Text
                ElseIf TypeOf input Is ComboBox Then
                    ' Tag "0": fixed choices (kept as their index); "2": free text; else a list of ids.
                    Dim cbx As ComboBox = DirectCast(input, ComboBox)
                    Dim kind As String = If(cbx.Tag Is Nothing, "", cbx.Tag.ToString())
                    If kind = "0" AndAlso cbx.SelectedIndex >= 0 Then
                        values(index) = cbx.SelectedIndex.ToString()
                    ElseIf kind <> "2" AndAlso cbx.SelectedIndex >= 0 Then
                        values(index) = GetStringIDFromCombo(cbx)
                    Else
                        values(index) = cbx.Text
                    End If
                Else
                    values(index) = input.Text
                End If
            Next
        Next
        Return values
    End Function

    Private Sub mniRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniRemove.Click
        Dim list As ListView = MenuList(sender)
        If list.SelectedItems.Count = 0 Then Exit Sub
        For Each item As ListViewItem In list.SelectedItems.Cast(Of ListViewItem)().ToList()
            list.Items.Remove(item)
        Next
        RenumberSteps(list)
        IndicateSaveNeeded()
    End Sub

    ''' <summary>
    ''' Move Up / Move Down of the selected step.
    ''' </summary>
    Private Sub MoveStep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem7.Click, MenuItem8.Click
        Dim list As ListView = MenuList(sender)
        If list.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = list.SelectedItems(0)
        Dim target As Integer = If(sender Is MenuItem7, item.Index - 1, item.Index + 1)
        If target < 0 OrElse target >= list.Items.Count Then Exit Sub
        list.Items.Remove(item)
        list.Items.Insert(target, item)
        item.Selected = True
        RenumberSteps(list)
        IndicateSaveNeeded()
    End Sub

    ''' <summary>
    ''' Moves the selected steps to the end of the THEN or ELSE list.
    ''' </summary>
    Private Sub MoveToList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniMoveThen.Click, mniMoveElse.Click
        Dim source As ListView = MenuList(sender)
        Dim target As ListView = If(sender Is mniMoveThen, lstThen, lstElse)
        If source Is target OrElse source.SelectedItems.Count = 0 Then Exit Sub
        For Each item As ListViewItem In source.SelectedItems.Cast(Of ListViewItem)().ToList()
            source.Items.Remove(item)
            target.Items.Add(item)
        Next
        RenumberSteps(source)
        RenumberSteps(target)
        IndicateSaveNeeded()
    End Sub

    Private Sub mniCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniCopy.Click
        Dim list As ListView = MenuList(sender)
        m_SavedItems.Clear()
        For Each item As ListViewItem In list.SelectedItems
            m_SavedItems.Add(DirectCast(item.Clone(), ListViewItem))
        Next
    End Sub

    ''' <summary>
    ''' Pastes copies of the copied steps after the selected step (or at the end).
    ''' </summary>
    Private Sub mniPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniPaste.Click
        If m_SavedItems.Count = 0 Then Exit Sub
        Dim list As ListView = MenuList(sender)
        Dim index As Integer = If(list.SelectedItems.Count > 0, list.SelectedItems(list.SelectedItems.Count - 1).Index + 1, list.Items.Count)
        For Each item As ListViewItem In m_SavedItems
            list.Items.Insert(index, DirectCast(item.Clone(), ListViewItem))
            index += 1
        Next
        RenumberSteps(list)
        IndicateSaveNeeded()
    End Sub

    Private Sub RenumberSteps(ByVal list As ListView)
        For Each item As ListViewItem In list.Items
            item.Text = (item.Index + 1).ToString()
            item.BackColor = GetRowColor(item.Index)
        Next
    End Sub

#End Region

#Region "Script fields"

    Private Sub HeaderField_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtName.TextChanged, txtNotes.TextChanged, chkOffline.CheckedChanged, chkPublic.CheckedChanged,
            chkSystem.CheckedChanged, chkFunction.CheckedChanged, chkMaintenance.CheckedChanged, chkLocation.CheckedChanged, TargetSelectionComboBox.SelectedIndexChanged
        ScriptFieldChanged(sender, e)
    End Sub

    Private Sub btnPAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPAdd.Click
        Dim name As String = txtPName.Text.Trim().Replace("|", "").Replace(",", "")
        If name = "" OrElse lstParams.Items.Contains(name) Then Exit Sub
        If lstParams.Items.Count >= MaxScriptParams Then
            MessageBox.Show("A script takes at most " & MaxScriptParams & " parameters.", "Parameters", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        lstParams.Items.Add(name)
        txtPName.Text = ""
        IndicateSaveNeeded()
    End Sub

    Private Sub btnGAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGAdd.Click
        Dim name As String = txtGName.Text.Trim()
        If name = "" Then Exit Sub
        Dim existing As ListViewItem = lstGlobals.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = name)
        If existing IsNot Nothing Then
            existing.SubItems(1).Text = txtGValue.Text
        Else
            lstGlobals.Items.Add(name).SubItems.Add(txtGValue.Text)
        End If
        btnGClear.PerformClick()
        IndicateSaveNeeded()
    End Sub

    Private Sub btnGClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGClear.Click
        txtGName.Text = ""
        txtGValue.Text = ""
    End Sub

    Private Sub btnFAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFAdd.Click
        If cbxField.SelectedItem Is Nothing OrElse lstFields.Items.Contains(cbxField.SelectedItem) Then Exit Sub
        lstFields.Items.Add(cbxField.SelectedItem)
        IndicateSaveNeeded()
    End Sub

#End Region

#Region "Save and close"

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        SaveScript()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Unsaved changes are offered for saving before the editor closes.
    ''' </summary>
    Private Sub frmScripts_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not m_NeedSave OrElse DebugPanel.Visible Then Exit Sub
        Select Case MessageBox.Show("Save the changes of this script?", Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                If Not SaveScript() Then e.Cancel = True
            Case DialogResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Stores the script; False (with a message) when it cannot be.
    ''' </summary>
    Private Function SaveScript() As Boolean
        If txtName.Text.Trim() = "" Then
            MessageBox.Show("Please enter a name for this script.", "Save Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If mPackedScript.IsEncrypted Then
            MessageBox.Show("This script is encrypted and cannot be changed.", "Save Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Try
            With mPackedScript
                .ScriptName = txtName.Text.Trim()
                .ScriptNotes = txtNotes.Text
                .FolderId = m_FolderID
                .Permission = ClassList(lstGroups)
                .EditPermission = ClassList(lstEGroups)
                .ComputerScript = If(chkSystem.Checked, 0, 1)
                .FunctionScript = If(chkFunction.Checked, 1, 0)
                .MaintenanceScript = If(chkMaintenance.Checked, 1, 0)
                .LocationScript = If(chkLocation.Checked, 1, 0)
                Dim flags As clsPackedScript.ScriptFlags = .Flags And Not (clsPackedScript.ScriptFlags.Offline Or clsPackedScript.ScriptFlags.PublicShareable Or
                    clsPackedScript.ScriptFlags.MobileScript Or clsPackedScript.ScriptFlags.NetworkDeviceScript Or clsPackedScript.ScriptFlags.ContactBasedScript)
                If chkOffline.Checked Then flags = flags Or clsPackedScript.ScriptFlags.Offline
                If chkPublic.Checked Then flags = flags Or clsPackedScript.ScriptFlags.PublicShareable
                Select Case TargetSelectionComboBox.SelectedIndex
                    Case 2 : flags = flags Or clsPackedScript.ScriptFlags.MobileScript
                    Case 3 : flags = flags Or clsPackedScript.ScriptFlags.NetworkDeviceScript
                    Case 4 : flags = flags Or clsPackedScript.ScriptFlags.ContactBasedScript
                End Select
                .Flags = flags
                .Parameters = String.Join("|", lstParams.Items.Cast(Of Object)().Select(Function(p) p.ToString()))
                If .ScriptGuid = "" Then .ModifyScriptGuid(objDB.GetValue("SELECT UUID()", Guid.NewGuid.ToString, False))
            End With
            FillStepTable()

            Dim savedId As Integer
            If g_UsingPackedScripts Then
                savedId = SavePackedScript()
            Else
                savedId = SaveScriptRows()
            End If
            If savedId <= 0 Then
                MessageBox.Show("The script could not be saved.", "Save Script", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            g_Audit.AuditAction("Script " & txtName.Text.Trim(), If(m_ScriptID > 0, PermissionsManager.AuditEnums.Edit, PermissionsManager.AuditEnums.Add), savedId, objDB, "")
            m_ScriptID = savedId
            mPackedScript.ScriptId = savedId
            objCache.Scripts(savedId.ToString()) = txtName.Text.Trim()
            objCache.ReloadScripts = True
            FullTreeRefresh()
            m_NeedSave = False
            btnSave.Enabled = False
            Return True
        Catch ex As Exception
            LogEvent("Error saving script " & m_ScriptID & ": " & ex.Message)
            MessageBox.Show("The script could not be saved: " & ex.Message, "Save Script", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' "3,7," for the classes of a list ("0," for none: every class).
    ''' </summary>
    Private Shared Function ClassList(ByVal list As ListBox) As String
        Dim ids As New Text.StringBuilder
        For Each item As Object In list.Items
            Dim text As String = item.ToString()
            If text.IndexOf(ChrW(0)) >= 0 Then ids.Append(CInt(Val(text.Substring(text.IndexOf(ChrW(0)) + 1)))).Append(","c)
        Next
        Return If(ids.Length = 0, "0,", ids.ToString())
    End Function

    ''' <summary>
    ''' The IF (Action 1), THEN (2) and ELSE (3) steps of the editor into the script's step table.
    ''' </summary>
    Private Sub FillStepTable()
        Dim table As DataTable = mPackedScript.GetScriptStepTable()
        table.Rows.Clear()
        Dim ifRow As DataRow = table.NewRow()
        ifRow("Action") = 1
        ifRow("FunctionId") = GetIDFromCombo(cbxIF)
        Dim ifValues As String() = ReadPanelValues(pnlIF, "IFParam")
        For i As Integer = 0 To 4
            ifRow("Param" & (i + 1)) = ifValues(i)
        Next
        ifRow("Sort") = 0
        table.Rows.Add(ifRow)
        For Each pair As Tuple(Of Integer, ListView) In {Tuple.Create(2, lstThen), Tuple.Create(3, lstElse)}
            For Each item As ListViewItem In pair.Item2.Items
                Dim r As DataRow = table.NewRow()
                r("Action") = pair.Item1
                r("FunctionId") = CInt(Val(item.SubItems(9).Text))
                For i As Integer = 0 To 4
                    r("Param" & (i + 1)) = item.SubItems(4 + i).Text
                Next
                r("Sort") = item.Index
                r("Continue") = item.SubItems(10).Text
                r("OSLimit") = CInt(Val(item.SubItems(11).Text))
                table.Rows.Add(r)
            Next
        Next
    End Sub

    Private Function SavePackedScript() As Integer
        If m_ScriptID <= 0 Then Return objDB.ExecuteSQLL(mPackedScript.BuildLtScriptsInsertStatement())
        Dim query As New ParameterizedQuery With {.Query = "UPDATE lt_scripts SET FolderID=@folder, ScriptName=@name, ScriptNotes=@notes, Permission=@perm, EditPermission=@eperm, " &
            "ComputerScript=@computer, LocationScript=@location, MaintenanceScript=@maintenance, FunctionScript=@function, ScriptFlags=@flags, Parameters=@params, " &
            "ScriptGuid=@guid, ScriptData=@data, Last_Date=NOW() WHERE ScriptID=@id"}
        With mPackedScript
            For Each p As Tuple(Of String, String) In {Tuple.Create("@folder", .FolderId.ToString()), Tuple.Create("@name", .ScriptName), Tuple.Create("@notes", .ScriptNotes),
                    Tuple.Create("@perm", .Permission), Tuple.Create("@eperm", .EditPermission), Tuple.Create("@computer", .ComputerScript.ToString()),
                    Tuple.Create("@location", .LocationScript.ToString()), Tuple.Create("@maintenance", .MaintenanceScript.ToString()),
                    Tuple.Create("@function", .FunctionScript.ToString()), Tuple.Create("@flags", CInt(.Flags).ToString()), Tuple.Create("@params", .Parameters),
                    Tuple.Create("@guid", .ScriptGuid), Tuple.Create("@data", .BuildLtScriptsStepsColumn()), Tuple.Create("@id", m_ScriptID.ToString())}
                query.Parameters.Add(New QueryParameter(p.Item1, p.Item2))
            Next
        End With
        Return If(objDB.ParameterizedNonQuery(query), m_ScriptID, 0)
    End Function

    Private Function SaveScriptRows() As Integer
        Dim query As New ParameterizedQuery
        If m_ScriptID <= 0 Then
            query.Query = "INSERT INTO scripts (FolderID, Name, Notes, Permission, EditPermission, ComputerScript, Parameters, GUID) VALUES (@folder, @name, @notes, @perm, @eperm, @computer, @params, @guid); SELECT LAST_INSERT_ID();"
        Else
            query.Query = "UPDATE scripts SET FolderID=@folder, Name=@name, Notes=@notes, Permission=@perm, EditPermission=@eperm, ComputerScript=@computer, Parameters=@params, GUID=@guid WHERE ScriptID=@id; SELECT @id;"
            query.Parameters.Add(New QueryParameter("@id", m_ScriptID.ToString()))
        End If
        With mPackedScript
            query.Parameters.Add(New QueryParameter("@folder", .FolderId.ToString()))
            query.Parameters.Add(New QueryParameter("@name", .ScriptName))
            query.Parameters.Add(New QueryParameter("@notes", .ScriptNotes))
            query.Parameters.Add(New QueryParameter("@perm", .Permission))
            query.Parameters.Add(New QueryParameter("@eperm", .EditPermission))
            query.Parameters.Add(New QueryParameter("@computer", .ComputerScript.ToString()))
            query.Parameters.Add(New QueryParameter("@params", .Parameters))
            query.Parameters.Add(New QueryParameter("@guid", .ScriptGuid))
        End With
        Dim scriptId As Integer = CInt(Val(objDB.ParameterizedScalar(query, "0")))
        If scriptId <= 0 Then Return 0
        Dim remove As New ParameterizedQuery With {.Query = "DELETE FROM scriptsteps WHERE ScriptID=@script"}
        remove.Parameters.Add(New QueryParameter("@script", scriptId.ToString()))
        objDB.ParameterizedNonQuery(remove)
        For Each r As DataRow In mPackedScript.GetScriptStepTable().Rows
            Dim insert As New ParameterizedQuery With {.Query = "INSERT INTO scriptsteps (ScriptID, Action, FunctionID, Param1, Param2, Param3, Param4, Param5, `Sort`, `Continue`, OSLimit) " &
                "VALUES (@script, @action, @function, @p1, @p2, @p3, @p4, @p5, @sort, @continue, @os)"}
            insert.Parameters.Add(New QueryParameter("@script", scriptId.ToString()))
            insert.Parameters.Add(New QueryParameter("@action", r("Action").ToString()))
            insert.Parameters.Add(New QueryParameter("@function", r("FunctionId").ToString()))
            For i As Integer = 1 To 5
                insert.Parameters.Add(New QueryParameter("@p" & i, r("Param" & i).ToString()))
            Next
            insert.Parameters.Add(New QueryParameter("@sort", r("Sort").ToString()))
            insert.Parameters.Add(New QueryParameter("@continue", r("Continue").ToString()))
            insert.Parameters.Add(New QueryParameter("@os", r("OSLimit").ToString()))
            objDB.ParameterizedNonQuery(insert)
        Next
        Return scriptId
    End Function

#End Region

End Class
