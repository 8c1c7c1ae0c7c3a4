''' <summary>
''' Handlers of the monitor wizard's SNMP page: the group / manufacturer / model / check
''' lists (table snmpchecks), which fill in the OID and the comparison of the
''' chosen check.
''' </summary>
Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The rows of a query on snmpchecks with the given values (@group, @man, @model, @id).
    ''' </summary>
    Private Function SNMPCheckRows(ByVal sql As String, ByVal ParamArray values() As String) As DataRowCollection
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        Dim names() As String = {"@group", "@man", "@model", "@id"}
        For i As Integer = 0 To values.Length - 1
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(names(i), values(i)))
        Next
        Dim ds As DataSet = objDB.ParameterizedQuery(query)
        If ds Is Nothing Then Return New DataTable().Rows
        Return ds.Tables(0).Rows
    End Function

    ''' <summary>
    ''' Empties a list down to its placeholder (item 0, e.g. "Select Model").
    ''' </summary>
    Private Sub ResetSNMPCombo(ByVal combo As ComboBox)
        While combo.Items.Count > 1
            combo.Items.RemoveAt(combo.Items.Count - 1)
        End While
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
    End Sub

    Private Sub cbxSNMPGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPGroup.SelectedIndexChanged
        ResetSNMPCombo(cbxSNMPMan)
        If cbxSNMPGroup.SelectedIndex <= 0 Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT DISTINCT Manufacturer FROM snmpchecks WHERE `Group` = @group ORDER BY Manufacturer", cbxSNMPGroup.Text)
            cbxSNMPMan.Items.Add(row("Manufacturer").ToString())
        Next
    End Sub

    Private Sub cbxSNMPMan_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPMan.SelectedIndexChanged
        ResetSNMPCombo(cbxSNMPModel)
        If cbxSNMPMan.SelectedIndex <= 0 Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT DISTINCT Model FROM snmpchecks WHERE `Group` = @group AND Manufacturer = @man ORDER BY Model", cbxSNMPGroup.Text, cbxSNMPMan.Text)
            cbxSNMPModel.Items.Add(row("Model").ToString())
        Next
    End Sub

    ''' <summary>
    ''' The checks of the model, as "Check" NUL id (like the placeholder "Select Check" NUL 0).
    ''' </summary>
    Private Sub cbxSNMPModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPModel.SelectedIndexChanged
        ResetSNMPCombo(cbxSNMPCheck)
        If cbxSNMPModel.SelectedIndex <= 0 Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT ID, `Check` FROM snmpchecks WHERE `Group` = @group AND Manufacturer = @man AND Model = @model ORDER BY `Check`", cbxSNMPGroup.Text, cbxSNMPMan.Text, cbxSNMPModel.Text)
            cbxSNMPCheck.Items.Add(row("Check").ToString() & Chr(0) & row("ID").ToString())
        Next
    End Sub

    ''' <summary>
    ''' The chosen check fills in its OID and selects its comparison.
    ''' </summary>
    Private Sub cbxSNMPCheck_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSNMPCheck.SelectedIndexChanged
        Dim checkID As Integer = GetIDFromCombo(cbxSNMPCheck)
        If checkID <= 0 Then Exit Sub
        For Each row As DataRow In SNMPCheckRows("SELECT OID, Comparor FROM snmpchecks WHERE ID = @id", "", "", "", checkID.ToString())
            txtNetOID.Text = row("OID").ToString()
            Dim comparor As Integer
            If Integer.TryParse(row("Comparor").ToString(), comparor) Then SimpleComboBoxEnsureIdSelected(cbxComparor, comparor)
        Next
    End Sub

End Class
