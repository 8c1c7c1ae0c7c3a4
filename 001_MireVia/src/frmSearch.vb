Public Class frmSearch

    Private strLastFrom, strLastWhere As String
    Private strFrom, strWhere As String

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Add the list of tables to the object.
        Dim TablesList As ArrayList = objdbfrm.GetValues("show tables from evvalin")
        cbxFrom.Items.AddRange(TablesList.ToArray)
    End Sub

    ''' <summary>
    ''' Inner backticks are doubled so a table name stays one quoted identifier.
    ''' </summary>
    Private Sub cbxFrom_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxFrom.SelectedValueChanged
        'get table from combo box.
        Dim cbx As ComboBox = DirectCast(sender, ComboBox)

        'clear fields combo box
        cbxWhere.Items.Clear()

        'get list of fields from selected table.
        Dim FieldsList As ArrayList = objdbfrm.GetValues("show fields from `" & cbx.Text.Replace("`", "``") & "`")
        cbxWhere.Items.AddRange(FieldsList.ToArray)
    End Sub

    Private Sub btnFAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFAdd.Click
        'add selected table to list
        strLastFrom = cbxFrom.Text
        ' Each table keeps a trailing comma, e.g. "t1,t2,".
        strFrom &= cbxFrom.Text & ","

        'rebuild the sql string
        buildSQL()

    End Sub
    Private Sub btnWAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWAdd.Click
        'add selected field to list
        strLastWhere = cbxWhere.Text
        ' Qualifies the field with the table now shown in cbxFrom, which need not be an added one,
        ' e.g. "users.name,".
        strWhere &= cbxFrom.Text & "." & cbxWhere.Text & ","

        'rebuild the sql string
        buildSQL()

    End Sub
    Private Sub buildSQL()
        txtSQL.Text = "select " & modDBaseHelper.CheckString(strWhere, "", True) & " from " & modDBaseHelper.CheckString(strFrom, "", True)
    End Sub
    ''' <summary>
    ''' ListView.Clear removes columns as well as items, so Key and Value are re-added on every run
    ''' without piling up.
    ''' </summary>
    Private Sub exeSQL()
        'check string
        If txtSQL.Text <> "" Then
            'clear list
            lstOutput.Clear()

            'add columns
            lstOutput.Columns.Add("Key", 200, HorizontalAlignment.Left)
            lstOutput.Columns.Add("Value", 400, HorizontalAlignment.Left)

            'execute query
            Dim _ht As Hashtable = objdbfrm.GetValuesTable(modDBaseHelper.CheckString(txtSQL.Text, "", True), False)

            'display row
            For Each _de As DictionaryEntry In _ht
                ' Hashtable order is not fixed, so rows may not follow query order.
                With lstOutput.Items.Add(_de.Key.ToString)
                    .SubItems.Add(_de.Value.ToString)
                End With
            Next
        End If

    End Sub

End Class
