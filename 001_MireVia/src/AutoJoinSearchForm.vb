' Builds and saves a computer search: a SearchControl embedded in the form turns the user's
' criteria into SQL and XML, and the buttons test, show or store that output. The constructor
' creates the control and loads the folder list first, so every button handler relies on
' _computerSearchControl already existing. Saving writes a SensorChecks row and closes with OK,
' while Cancel closes with Cancel.
Imports EvvaLinCommon
Imports EvvaLinCommon.EvvaLinXpress.Control


Public Class AutoJoinSearchForm

    ''' <summary>
    ''' Created in LoadSearchControl and read by the test, show and add handlers for the generated
    ''' SQL and XML.
    ''' </summary>
    Private _computerSearchControl As SearchControl

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        Icon = My.Resources.AdvancedSearchIcon


        LoadSearchControl()


    End Sub


    Private Sub LoadSearchControl()

        ' The control gets its own SQL context, is set to the Computers context, and fills the
        ' search panel.
        _computerSearchControl = New SearchControl(New ManagedSqlContext(New ManagedSQLRepo(), New ManagedSQLConnectionAsync(objConfig)), SearchControl.eControlContext.Computers) With {.Dock = System.Windows.Forms.DockStyle.Fill}
        PanelControlAdvancedSearch.Controls.Add(_computerSearchControl)

        Dim folderList As New List(Of KeyValuePair(Of Integer, String))
        Dim sSQL As String = "SELECT `FolderID`, `Name` FROM searchfolders ORDER BY `Name`"
        Using rsSearchFolders As DataSet = objdbCMD.ExecuteDataTable(sSQL, False)
            ' If the query returns nothing, folderList stays empty and the binding source receives
            ' an empty list.
            If rsSearchFolders IsNot Nothing AndAlso rsSearchFolders.Tables IsNot Nothing Then
                For Each row As DataRow In rsSearchFolders.Tables(0).Rows
                    Dim kvp As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)(CInt(row("FolderID")), row("Name").ToString)
                    folderList.Add(kvp)
                Next
            End If
        End Using
        FolderBindingSource.DataSource = folderList
    End Sub

    Private Sub SimpleButtonTestSearch_Click(sender As Object, e As EventArgs) Handles SimpleButtonTestSearch.Click
        ' The SQL from GetSQL(True) runs directly and its first table is bound to the grid; the
        ' form then grows to 599 by 549 so the results panel shows.
        GridControlSearchResults.DataSource = objdbCMD.ExecuteDataTable(_computerSearchControl.GetSQL(True), False).Tables(0)
        Size = New System.Drawing.Size(599, 549)
        PanelControlSearchResults.Size = New System.Drawing.Size(560, 200)
        PanelControlSearchResults.Visible = True

    End Sub

    Private Sub SimpleButtonShowSQL_Click(sender As Object, e As EventArgs) Handles SimpleButtonShowSQL.Click
        Dim sSQL As String = _computerSearchControl.GetSQL(True)
        Clipboard.SetText(sSQL)
        MessageBox.Show(sSQL & vbNewLine & vbNewLine & "The Text has been copied to the Clipboard", "SQL", MessageBoxButtons.OK)
    End Sub

    Private Sub SimpleButtonAdd_Click(sender As Object, e As EventArgs) Handles SimpleButtonAdd.Click
        If TextEditSearchName.Text.Trim = String.Empty Then
            MessageBox.Show("Search Name can not be blank.")
            TextEditSearchName.Focus()
            Exit Sub
        ElseIf TextEditSearchName.Text.Contains("\") Then
            MessageBox.Show("Search Name can not contain backslashes.")
            TextEditSearchName.Focus()
            Exit Sub
        End If

        If LookUpEditFolders.Text = "Select a Folder" Then
            MessageBox.Show("Please select a folder.")
            LookUpEditFolders.Focus()
            Exit Sub
        End If

        ' Text values pass through CheckString and go inside quotes, while QueryType is fixed at 4
        ' and FolderID comes unquoted from the lookup's EditValue.
        Dim sSQL As String = "INSERT INTO SensorChecks (`Name`, `SQL`, `SearchXML`, `QueryType`, `FolderID`) " & _
                             "VALUES ('{0}', '{1}', '{2}', {3}, {4})"
        sSQL = String.Format(sSQL,
                             CheckString(TextEditSearchName.Text, "", True),
                             CheckString(_computerSearchControl.GetSQL(True), "", True),
                             CheckString(_computerSearchControl.GetXML(), "", True),
                             4,
                             LookUpEditFolders.EditValue)
        objdbCMD.Execute(sSQL, False)
        ' Setting DialogResult tells the caller that the search was stored.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub SimpleButtonCancel_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
