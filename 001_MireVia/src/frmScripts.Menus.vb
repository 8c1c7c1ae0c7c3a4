Imports EvvaLin.Interfaces

''' <summary>
''' The script editor's menus and tools (their handlers): the user class menus of
''' the permission lists, disabling and enabling steps and limiting them to an operating system,
''' searching the steps, the script log, the export, and the Find Script tab (the scripts whose
''' steps use a function or hold a text).
''' </summary>
Partial Public Class frmScripts

#Region "Permission lists"

    Private Sub frmScripts_LoadMenus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            BuildClassMenu(cmUserGroups, lstGroups)
            BuildClassMenu(cmUserEGroups, lstEGroups)
            cbxFunctionSearch.Items.Clear()
            If objCache.RSFunctions IsNot Nothing AndAlso objCache.RSFunctions.Tables.Count > 0 Then
                cbxFunctionSearch.Items.Add("Any Function" & ChrW(0) & "0")
                cbxFunctionSearch.Items.AddRange(objCache.GetList(objCache.RSFunctions.Tables(0).Select("", "Name"), "Name", "FunctionID", "", vbNullChar))
                cbxFunctionSearch.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogEvent("Error building the script editor menus: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The menu of a class list: Add (one item per user class), Remove and Remove All.
    ''' </summary>
    Private Sub BuildClassMenu(ByVal menu As ContextMenu, ByVal list As ListBox)
        menu.MenuItems.Clear()
        Dim add As New MenuItem("Add")
        For Each item As Object In objDB.GetValues("SELECT CONVERT(CONCAT(Name,CHAR(0),ClassID) USING utf8) FROM UserClasses ORDER BY Name")
            Dim text As String = item.ToString()
            add.MenuItems.Add(New MenuItem(text.Substring(0, Math.Max(0, text.IndexOf(ChrW(0)))),
                Sub(s, a)
                    If Not list.Items.Contains(text) Then
                        list.Items.Add(text)
                        IndicateSaveNeeded()
                    End If
                End Sub))
        Next
        menu.MenuItems.Add(add)
        menu.MenuItems.Add(New MenuItem("Remove",
            Sub(s, a)
                For Each selected As Object In list.SelectedItems.Cast(Of Object)().ToList()
                    list.Items.Remove(selected)
                Next
                IndicateSaveNeeded()
            End Sub))
        menu.MenuItems.Add(New MenuItem("Remove All",
            Sub(s, a)
                list.Items.Clear()
                IndicateSaveNeeded()
            End Sub))
    End Sub

#End Region

#Region "Step menus"

    ''' <summary>
    ''' A disabled step keeps its settings but is skipped (the sign bit of its OS limit).
    ''' </summary>
    Private Sub mnsDisableFunction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnsDisableFunction.Click, mnuEnableFunction.Click
        Dim list As ListView = MenuList(sender)
        For Each item As ListViewItem In list.SelectedItems
            Dim osLimit As Integer = CInt(Val(item.SubItems(11).Text))
            SetStepOSLimit(item, If(sender Is mnsDisableFunction, DisableFunction(osLimit), EnableFunction(osLimit)))
        Next
        IndicateSaveNeeded()
    End Sub

    ''' <summary>
    ''' Limits the selected steps to an operating system (as the step editor's OS list names them).
    ''' </summary>
    Private Sub mnuSelectOS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectOS.Click
        Dim list As ListView = MenuList(sender)
        If list.SelectedItems.Count = 0 Then Exit Sub
        Using dlg As New Form With {.Text = "Select Operating System", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent,
                                    .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False, .ClientSize = New Size(300, 70)}
            Dim choice As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
            For Each os As Object In cbxOS.Items
                choice.Items.Add(os)
            Next
            choice.SelectedIndex = Math.Max(0, Math.Min(CInt(Val(list.SelectedItems(0).SubItems(11).Text)), choice.Items.Count - 1))
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            dlg.Controls.Add(ok)
            dlg.Controls.Add(choice)
            dlg.AcceptButton = ok
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            For Each item As ListViewItem In list.SelectedItems
                SetStepOSLimit(item, choice.SelectedIndex)
            Next
        End Using
        IndicateSaveNeeded()
    End Sub

    Private Sub SetStepOSLimit(ByVal item As ListViewItem, ByVal osLimit As Integer)
        item.SubItems(11).Text = osLimit.ToString()
        If CheckDisabledBit(osLimit) Then
            item.SubItems(3).Text = cbxOS.Items(cbxOS.Items.Count - 1).ToString()
        ElseIf osLimit > 0 AndAlso osLimit < cbxOS.Items.Count Then
            item.SubItems(3).Text = cbxOS.Items(osLimit).ToString()
        Else
            item.SubItems(3).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Search Script: marks the steps whose statement or parameters hold a text.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem1.Click
        Dim text As String = InputBox("Find the steps holding:", "Search Script", "")
        If text = "" Then Exit Sub
        Dim found As Integer = 0
        For Each list As ListView In {lstThen, lstElse}
            For Each item As ListViewItem In list.Items
                Dim hit As Boolean = False
                For i As Integer = 1 To 8
                    If i <> 2 AndAlso i <> 3 AndAlso item.SubItems(i).Text.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0 Then hit = True
                Next
                item.BackColor = If(hit, Color.Yellow, GetRowColor(item.Index))
                If hit Then found += 1
            Next
        Next
        If found = 0 Then MessageBox.Show("No step holds """ & text & """.", "Search Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Clear Search Highlight.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem5.Click
        RenumberSteps(lstThen)
        RenumberSteps(lstElse)
    End Sub

#End Region

#Region "Log, export, find"

    Private Sub btnShowLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowLog.Click
        If m_ScriptID > 0 Then objFrmMain.OpenWindow_ScriptLog(m_ScriptID, txtName.Text)
    End Sub

    ''' <summary>
    ''' Exports the stored script (with its folders, extra fields and tools) as an expansion file.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        If m_ScriptID <= 0 OrElse m_NeedSave Then
            MessageBox.Show("Please save the script before exporting it.", "Export Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Using dlg As New SaveFileDialog With {.Filter = "Expansion (*.xml)|*.xml", .FileName = txtName.Text.Trim() & ".xml"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            If objDB.MakeExpansion(If(g_UsingPackedScripts, "lt_scripts", "scripts"), "ScriptID", m_ScriptID.ToString(), True, dlg.FileName, "") Then
                MessageBox.Show("The script was exported.", "Export Script", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The script could not be exported.", "Export Script", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Find Script: lists the scripts with a step of the chosen function (any for the first
    ''' choice) whose parameters hold the search text (any when empty).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim functionId As Integer = If(cbxFunctionSearch.SelectedIndex >= 0, GetIDFromCombo(cbxFunctionSearch), 0)
        Dim text As String = txtSearchString.Text.Trim()
        Cursor = Cursors.WaitCursor
        lstFindScript.BeginUpdate()
        Try
            lstFindScript.Items.Clear()
            Dim scripts As DataSet = objDB.ExecuteDataSet(If(g_UsingPackedScripts, "SELECT * FROM lt_scripts ORDER BY ScriptName", "SELECT ScriptID, Name AS ScriptName, ComputerScript FROM scripts ORDER BY Name"))
            If scripts Is Nothing OrElse scripts.Tables.Count = 0 Then Exit Sub
            Dim legacySteps As DataSet = Nothing
            If Not g_UsingPackedScripts Then legacySteps = objDB.ExecuteDataSet("SELECT * FROM scriptsteps")
            For Each row As DataRow In scripts.Tables(0).Rows
                Dim steps As DataRow()
                If g_UsingPackedScripts Then
                    Dim packed As New clsPackedScript
                    packed.LoadFromDataRow(row)
                    steps = packed.GetScriptStepTable().Select()
                ElseIf legacySteps IsNot Nothing AndAlso legacySteps.Tables.Count > 0 Then
                    steps = legacySteps.Tables(0).Select("ScriptID=" & CInt(row("ScriptID")))
                Else
                    steps = New DataRow() {}
                End If
                Dim hit As Boolean = steps.Any(Function(s)
                                                   If functionId > 0 AndAlso CInt(Val(s("FunctionID").ToString())) <> functionId Then Return False
                                                   If text = "" Then Return True
                                                   For i As Integer = 1 To 5
                                                       If s.Table.Columns.Contains("Param" & i) AndAlso s("Param" & i).ToString().IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
                                                   Next
                                                   Return False
                                               End Function)
                If hit Then
                    Dim item As ListViewItem = lstFindScript.Items.Add(row("ScriptID").ToString())
                    item.SubItems.Add(row("ScriptName").ToString())
                    item.SubItems.Add(If(CInt(Val(row("ComputerScript").ToString())) <> 0, "Computer", "System"))
                    item.Tag = CInt(row("ScriptID"))
                End If
            Next
        Catch ex As Exception
            LogEvent("Error searching the scripts: " & ex.Message)
        Finally
            lstFindScript.EndUpdate()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A found script opens in its own editor.
    ''' </summary>
    Private Sub lstFindScript_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstFindScript.DoubleClick
        If lstFindScript.SelectedItems.Count = 0 Then Exit Sub
        Dim found As Integer = CInt(lstFindScript.SelectedItems(0).Tag)
        If found = m_ScriptID Then
            TabControl1.SelectedTab = TabPage1
        Else
            objFrmMain.OpenWindow_Script(Nothing, Nothing, found)
        End If
    End Sub

#End Region

End Class
