Imports CrystalDecisions.Shared

''' <summary>
''' Handlers of the report manager: the advanced criteria rows, printing,
''' mailing and scheduling the selected report, picking a ticket id, and the branding colours
''' and logo.
''' </summary>
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private Function AdvancedRow(ByVal control As Object) As Integer
        Dim index As Integer = Array.IndexOf(New Object() {cbxAdv1, cbxAdv2, cbxAdv3, cbxAdv4, cbxAdv5, cbxAdv6}, control)
        If index < 0 Then index = Array.IndexOf(New Object() {chkAdv1, chkAdv2, chkAdv3, chkAdv4, chkAdv5, chkAdv6}, control)
        Return index
    End Function

    ''' <summary>
    ''' A field chosen in an advanced row ("Table:Field" NUL "{formula}" and a type digit: 1
    ''' number, 2 date, 3 text) gets its criteria inputs in the row's panel, and the row is ticked.
    ''' </summary>
    Private Sub cbxAdv_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxAdv1.SelectedIndexChanged, cbxAdv2.SelectedIndexChanged, cbxAdv3.SelectedIndexChanged, cbxAdv4.SelectedIndexChanged, cbxAdv5.SelectedIndexChanged, cbxAdv6.SelectedIndexChanged
        Dim index As Integer = AdvancedRow(sender)
        If index < 0 Then Exit Sub
        Dim combo As ComboBox = CType(sender, ComboBox)
        Dim panels As Panel() = {pnlAdv1, pnlAdv2, pnlAdv3, pnlAdv4, pnlAdv5, pnlAdv6}
        Dim checks As CheckBox() = {chkAdv1, chkAdv2, chkAdv3, chkAdv4, chkAdv5, chkAdv6}
        Dim pnl As Panel = panels(index)
        pnl.Controls.Clear()
        If combo.SelectedItem Is Nothing Then Exit Sub
        Dim parts() As String = combo.SelectedItem.ToString().Split(ChrW(0))
        If parts.Length < 2 OrElse parts(1).Length = 0 Then Exit Sub
        Dim valueType As FieldValueType
        Select Case parts(1).Substring(parts(1).Length - 1)
            Case "1" : valueType = FieldValueType.NumberField
            Case "2" : valueType = FieldValueType.DateTimeField
            Case Else : valueType = FieldValueType.StringField
        End Select
        Dim criteria As Panel = BuildPanel(parts(0), valueType, parts(1).Substring(0, parts(1).Length - 1))
        If criteria Is Nothing Then Exit Sub
        criteria.Dock = DockStyle.Top
        pnl.Controls.Add(criteria)
        checks(index).Checked = True
    End Sub

    ''' <summary>
    ''' An unticked advanced row adds no criteria; its inputs are disabled.
    ''' </summary>
    Private Sub chkAdv_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAdv1.CheckedChanged, chkAdv2.CheckedChanged, chkAdv3.CheckedChanged, chkAdv4.CheckedChanged, chkAdv5.CheckedChanged, chkAdv6.CheckedChanged
        Dim index As Integer = AdvancedRow(sender)
        If index < 0 Then Exit Sub
        Dim panels As Panel() = {pnlAdv1, pnlAdv2, pnlAdv3, pnlAdv4, pnlAdv5, pnlAdv6}
        panels(index).Enabled = CType(sender, CheckBox).Checked
    End Sub

    Private Sub RunSelectedReport(ByVal print As Boolean, ByVal email As Boolean)
        If tvReports.SelectedNode Is Nothing OrElse tvReports.SelectedNode.Tag Is Nothing Then Exit Sub
        SetSelectionCriteria()
        RunReport(String.Format("\Reports\{0}.rpt", tvReports.SelectedNode.Text), Selection, "", Nothing, "", print, email)
    End Sub

    Private Sub btnPrintReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintReport.Click
        RunSelectedReport(True, False)
    End Sub

    Private Sub btnEmailReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmailReport.Click
        RunSelectedReport(False, True)
    End Sub

    ''' <summary>
    ''' Schedules the selected report with the chosen criteria for the chosen client.
    ''' </summary>
    Private Sub btnScheduleReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScheduleReport.Click
        If tvReports.SelectedNode Is Nothing OrElse tvReports.SelectedNode.Tag Is Nothing Then Exit Sub
        SetSelectionCriteria()
        Using frm As New frmReportSchedule(ClientID, 0, Selection, CInt(tvReports.SelectedNode.Tag))
            frm.ShowDialog(Me)
        End Using
        fillLabListViewReportSchedule()
    End Sub

    ''' <summary>
    ''' Picks a ticket and puts its id in the text box the button belongs to (its Tag).
    ''' </summary>
    Private Sub btnSearchTicketID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearchTicketID.Click
        Dim target As TextBox = TryCast(CType(sender, Control).Tag, TextBox)
        If target Is Nothing Then Exit Sub
        Using frmSelect As New frmSelectID("SELECT TicketID AS `ID`, Subject AS `Name`, Status AS `Notes` FROM tickets ORDER BY TicketID DESC LIMIT 1000", "Check a ticket and click OK.", False)
            frmSelect.Text = "Select a Ticket"
            If frmSelect.ShowDialog(Me) = DialogResult.OK Then target.Text = frmSelect.ID
        End Using
    End Sub

    Private Sub cmdColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdColor1.Click, cmdColor2.Click, cmdColor3.Click, cmdColor4.Click, cmdColor5.Click
        Dim boxes As TextBox() = {txtColor1, txtColor2, txtColor3, txtColor4, txtColor5}
        Dim index As Integer = Array.IndexOf(New Object() {cmdColor1, cmdColor2, cmdColor3, cmdColor4, cmdColor5}, sender)
        If index < 0 Then Exit Sub
        Dim box As TextBox = boxes(index)
        Using dlg As New ColorDialog With {.Color = box.BackColor}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            box.BackColor = dlg.Color
            box.Text = String.Format("{0:X2}{1:X2}{2:X2}", dlg.Color.R, dlg.Color.G, dlg.Color.B)
        End Using
    End Sub

    Private Sub cmdLogo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLogo.Click
        Using dlg As New OpenFileDialog With {.Filter = "Images (*.bmp;*.jpg;*.png;*.gif)|*.bmp;*.jpg;*.png;*.gif"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            txtLogo.Text = dlg.FileName
            pbLogo.Image = Image.FromFile(dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Picks the logo of the report branding: its path shows in the (read-only) path box and the
    ''' picture in the preview.
    ''' </summary>
    Private Sub ButtonFileSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonFileSelect.Click
        Using dlg As New OpenFileDialog With {.Filter = "Images (*.bmp;*.jpg;*.png;*.gif)|*.bmp;*.jpg;*.png;*.gif"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            txtPropertiesReportLogoPath.Text = dlg.FileName
            pictureReportLogo.Image = Image.FromFile(dlg.FileName)
        End Using
    End Sub

End Class
