''' <summary>
''' The Patches tab of the group window: the patches of the group's computers (filtered by
''' operating system, category, severity and approval) and, for the selected patch, its install
''' jobs on those computers.
''' </summary>
Partial Public Class frmGroup

    ''' <summary>
    ''' Approval filter (cbxApproved order: All, Removed, Not-Set, Approved, Ignored, Denied) as
    ''' a condition on hotfix.Approved (0 approved, 1 denied, 2 ignored, 3 removed).
    ''' </summary>
    Private Shared ReadOnly ApprovalConditions As String() = {"", "hotfix.Approved=3", "hotfix.Approved NOT IN (0,1,2,3)", "hotfix.Approved=0", "hotfix.Approved=2", "hotfix.Approved=1"}

    Private Function GroupComputersCondition() As String
        Return "hotfix.ComputerID IN (SELECT ComputerID FROM subgroupwchildren WHERE GroupID=" & m_GroupID & ")"
    End Function

    ''' <summary>
    ''' The same condition with the group id as the parameter @group (for the statements this
    ''' file runs itself; the patch list's SQLWhere is text).
    ''' </summary>
    Private Const GroupComputersParameterCondition As String = "hotfix.ComputerID IN (SELECT ComputerID FROM subgroupwchildren WHERE GroupID=@group)"

    ''' <summary>
    ''' Fills the filter lists from the patches of the group's computers and lists the patches.
    ''' </summary>
    Private Sub LoadPatchesTab()
        Dim wasLoading As Boolean = m_Loading
        m_Loading = True
        Dim from As String = " FROM hotfix JOIN hotfixdata ON hotfixdata.HotFixID=hotfix.HotFixID AND hotfixdata.OS=hotfix.os WHERE " & GroupComputersParameterCondition
        FillFilter(cbxHFOS, "SELECT DISTINCT hotfix.os" & from & " ORDER BY 1")
        FillFilter(cbxHFCat, "SELECT DISTINCT hotfixdata.CategoryName" & from & " ORDER BY 1")
        FillFilter(cbxHFSev, "SELECT DISTINCT hotfixdata.Severity" & from & " ORDER BY 1")
        If cbxApproved.SelectedIndex < 0 Then cbxApproved.SelectedIndex = 0
        With lstHotFixes
            If .m_objdb Is Nothing Then
                .m_objdb = objDB
                .SettingsName = "Group Patches"
                .FieldList = New ArrayList({"hotfix.HotFixID", "hotfixdata.Title as `Patch`", "hotfixdata.kbID as `KB`", "hotfixdata.CategoryName as `Category`", "hotfixdata.Severity as `Severity`", "hotfix.os as `OS`", "SUM(hotfix.Installed=1) as `Installed`", "SUM(hotfix.Installed<>1) as `Missing`"})
                .ColumnList = New ArrayList({"Patch", "KB", "Category", "Severity", "OS", "Installed", "Missing"})
                .HiddenList = New ArrayList
                .SQLBody = "from hotfix join hotfixdata on hotfixdata.HotFixID=hotfix.HotFixID and hotfixdata.OS=hotfix.os"
                .IDColumn = "hotfix.HotFixID"
                .GroupField = ""
                .SortField = "Patch"
            End If
        End With
        m_Loading = wasLoading
        RefreshPatches()
    End Sub

    Private Sub FillFilter(ByVal combo As ComboBox, ByVal sql As String)
        combo.Items.Clear()
        combo.Items.Add("All")
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@group", m_GroupID.ToString()))
        Using ds As DataSet = objDB.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim value As String = If(IsDBNull(row(0)), "", If(TypeOf row(0) Is Byte(), System.Text.Encoding.UTF8.GetString(DirectCast(row(0), Byte())), row(0).ToString()))
                    If value.Length > 0 Then combo.Items.Add(value)
                Next
            End If
        End Using
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The patches of the group's computers that pass the filters, one row per patch.
    ''' </summary>
    Private Sub RefreshPatches()
        If m_Loading OrElse lstHotFixes.m_objdb Is Nothing Then Exit Sub
        Dim conditions As New List(Of String) From {GroupComputersCondition()}
        If cbxHFOS.SelectedIndex > 0 Then conditions.Add("hotfix.os='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(cbxHFOS.Text) & "'")
        If cbxHFCat.SelectedIndex > 0 Then conditions.Add("hotfixdata.CategoryName='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(cbxHFCat.Text) & "'")
        If cbxHFSev.SelectedIndex > 0 Then conditions.Add("hotfixdata.Severity='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(cbxHFSev.Text) & "'")
        If cbxApproved.SelectedIndex > 0 AndAlso cbxApproved.SelectedIndex < ApprovalConditions.Length Then conditions.Add(ApprovalConditions(cbxApproved.SelectedIndex))
        lstHotFixes.SQLWhere = String.Join(" AND ", conditions) & " GROUP BY hotfix.HotFixID"
        lstHotFixes.RefreshList()
        lstHActions.Items.Clear()
    End Sub

    Private Sub PatchFilter_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cbxHFOS.SelectedIndexChanged, cbxHFCat.SelectedIndexChanged, cbxHFSev.SelectedIndexChanged, cbxApproved.SelectedIndexChanged
        RefreshPatches()
    End Sub

    ''' <summary>
    ''' The install jobs of the selected patch on the group's computers.
    ''' </summary>
    Private Sub lstHotFixes_SelectItemChanged(ByVal labList As EvvaLin.Interfaces.ILabListView) Handles lstHotFixes.SelectItemChanged
        lstHActions.BeginUpdate()
        lstHActions.Items.Clear()
        Dim hotfixID As String = lstHotFixes.SelectedID
        If hotfixID.Length > 0 Then
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT hotfix.QueuedDate, computers.Name, IF(hotfix.Installed=1, 'Installed', IF(hotfix.Failed>0, 'Failed', IF(hotfix.Pushed>0, 'Pushed', 'Missing'))) AS Status, hotfix.HotFixID, hotfix.FinishedDate, hotfix.InstallType, IF(hotfix.Success>0, 'Success', '') AS Result, hotfix.ComputerID, hotfix.CmdID FROM hotfix JOIN computers ON computers.ComputerID=hotfix.ComputerID WHERE hotfix.HotFixID=@patch AND " & GroupComputersParameterCondition & " ORDER BY hotfix.QueuedDate DESC"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@patch", hotfixID))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@group", m_GroupID.ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim item As New ListViewItem(row("QueuedDate").ToString()) With {.Tag = row("ComputerID")}
                    For Each column As String In {"Name", "Status", "HotFixID", "FinishedDate", "InstallType", "Result"}
                        item.SubItems.Add(row(column).ToString())
                    Next
                    lstHActions.Items.Add(item)
                Next
                ds.Dispose()
            End If
        End If
        lstHActions.EndUpdate()
    End Sub

    ''' <summary>
    ''' The selected job's computer is named in the tab's status line.
    ''' </summary>
    Private Sub lstHActions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstHActions.SelectedIndexChanged
        If lstHActions.SelectedItems.Count = 0 Then Exit Sub
        Dim item As ListViewItem = lstHActions.SelectedItems(0)
        tpgComputersPatches.ToolTipText = item.SubItems(1).Text & ": " & item.SubItems(2).Text
    End Sub

    ''' <summary>
    ''' A double-clicked job opens its computer.
    ''' </summary>
    Private Sub lstHActions_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstHActions.DoubleClick
        If lstHActions.SelectedItems.Count = 0 OrElse Not IsNumeric(lstHActions.SelectedItems(0).Tag) Then Exit Sub
        objFrmMain.OpenWindow_Computer(lstHActions, e, CInt(lstHActions.SelectedItems(0).Tag))
    End Sub

End Class
