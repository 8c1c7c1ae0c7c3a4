''' <summary>
''' Edits two paths held in the Config table, ElnoLin and LocalElnoLin. Load fills the text boxes
''' through the shared objdbfrm, and Browse picks the local folder. Save writes both values back,
''' stores the local path in the registry, restarts the LTAgent service and closes with OK, while
''' Cancel closes with Cancel.
''' </summary>
Public Class frmWizElnoLin

    ''' <summary>
    ''' The dialog opens at the current text, and only OK replaces it.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        fbdMain.SelectedPath = txtLocalLT.Text
        If fbdMain.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocalLT.Text = fbdMain.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' If several rows come back, the last row's non-null values win; a null column leaves its text
    ''' box as it was.
    ''' </summary>
    Private Sub frmWizElnoLin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim setMain As DataSet

        objdbfrm.SQLString = "Select ElnoLin,LocalElnoLin From Config"
        setMain = objdbfrm.ExecuteDataTable(objdbfrm.SQLString)
        If setMain IsNot Nothing Then
            If setMain.Tables(0).Rows.Count > 0 Then
                Dim drow As DataRow
                For Each drow In setMain.Tables(0).Rows
                    With Me
                        If Not drow.IsNull(0) Then .txtElnoLin.Text = drow.Item(0).ToString
                        If Not drow.IsNull(1) Then .txtLocalLT.Text = drow.Item(1).ToString
                    End With
                Next
            End If
        End If

        ' setMain can be Nothing here when the query returned nothing, and the empty Catch absorbs
        ' that case.
        Try
            Call setMain.Dispose()
        Catch
        End Try

        setMain = Nothing
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Dim strSQL As String
        Dim strPath As String
        Dim strParam As Integer

        strSQL = "Update Config Set "
        ' Each value goes through modDBaseHelper.CheckString before being joined in. The UPDATE
        ' has no WHERE clause, so every Config row receives the values.
        strSQL += "ElnoLin=" & modDBaseHelper.CheckString(txtElnoLin.Text, ",", True)
        strSQL += "LocalElnoLin=" & modDBaseHelper.CheckString(txtLocalLT.Text, ";", True)

        objdbfrm.Execute(strSQL)

        ' The key, the value name and the data are joined by colons into one string for RegWrite.
        strPath = "HKLM\Software\Evvalin\Setup:Local ElnoLin:" & txtLocalLT.Text
        strParam = 0

        RegWrite(strPath, strParam)

        ' With Wait True and Timeout -1, Shell blocks in a hidden window until the stop-and-start
        ' finishes, so the form closes only after the restart.
        Call Shell("cmd.exe /c Net Stop LTAgent /Y & Net Start LTAgent", AppWinStyle.Hide, True, -1)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
