''' <summary>
''' Handlers of the device monitor wizard: the choice of the check type, the
''' interval page, the port and comparison choices shown in the summary, and the SNMP group /
''' manufacturer / model / check lists.
''' </summary>
Partial Public Class NewDeviceMonitorWizard
    Inherits System.Windows.Forms.Form

#Region "Check type"

    ''' <summary>
    ''' The checked radio button sets the check type; its text (up to the dash) is shown as the
    ''' monitor type.
    ''' </summary>
    Private Sub CheckTypeRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles PingRadio.CheckedChanged, TCPRadio.CheckedChanged, UDPRadio.CheckedChanged, SNMPRadio.CheckedChanged, WBEMRadio.CheckedChanged
        Dim radio As RadioButton = CType(sender, RadioButton)
        If Not radio.Checked Then Exit Sub
        If radio Is PingRadio Then
            __CheckType = modEnums.Actions.NetworkPing
        ElseIf radio Is TCPRadio Then
            __CheckType = modEnums.Actions.NetworkTcp
        ElseIf radio Is UDPRadio Then
            __CheckType = modEnums.Actions.NetworkUdp
        ElseIf radio Is SNMPRadio Then
            __CheckType = modEnums.Actions.NetworkSnmp
        Else
            __CheckType = modEnums.Actions.NetworkWbem
        End If
        Dim typeName As String = radio.Text.Split("-"c)(0).Trim()
        CheckTypeValueLabel.Text = typeName
        SummaryMonitorTypeValueLabel.Text = typeName
        ' Only WBEM asks for a namespace.
        NamespaceLabel.Visible = (radio Is WBEMRadio)
        NamespaceTextbox.Visible = (radio Is WBEMRadio)
    End Sub

    Private Sub WelcomeWizardPage1_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles WelcomeWizardPage1.PageValidating
        If e.Direction <> DevExpress.XtraWizard.Direction.Forward Then Exit Sub
        If Not (PingRadio.Checked OrElse TCPRadio.Checked OrElse UDPRadio.Checked OrElse SNMPRadio.Checked OrElse WBEMRadio.Checked) Then
            e.Valid = False
            e.ErrorText = "Choose what to monitor"
        End If
    End Sub

#End Region

#Region "Interval"

    ''' <summary>
    ''' The interval in seconds (IntervalUnitCombo: Days, Hours, Minutes, Seconds); 0 when the
    ''' text is no whole number.
    ''' </summary>
    Private Function IntervalSeconds() As Integer
        Dim value As Integer
        If Not Integer.TryParse(IntervalTextBox.Text.Trim(), value) OrElse value <= 0 Then Return 0
        Select Case IntervalUnitCombo.SelectedIndex
            Case 0 : Return value * 86400
            Case 1 : Return value * 3600
            Case 2 : Return value * 60
            Case Else : Return value
        End Select
    End Function

    ''' <summary>
    ''' The interval takes digits only.
    ''' </summary>
    Private Sub IntervalTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles IntervalTextBox.KeyDown
        Dim digit As Boolean = (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 AndAlso Not e.Shift) OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9)
        Dim editing As Boolean = e.Control OrElse e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End OrElse e.KeyCode = Keys.Tab
        If Not (digit OrElse editing) Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Shows the interval in the summary, and the warning for monitors that repeat within a
    ''' minute.
    ''' </summary>
    Private Sub Interval_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles IntervalTextBox.TextChanged, IntervalUnitCombo.SelectedIndexChanged
        Dim seconds As Integer = IntervalSeconds()
        SummaryMonitorIntervalValueLabel.Text = seconds.ToString() & " (seconds)"
        IntervalWarningLabel.Visible = (seconds > 0 AndAlso seconds < 60)
    End Sub

    Private Sub IntervalPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles IntervalPage.PageValidating
        If e.Direction = DevExpress.XtraWizard.Direction.Forward AndAlso IntervalSeconds() <= 0 Then
            e.Valid = False
            e.ErrorText = "Enter a valid interval"
        End If
    End Sub

#End Region

#Region "Port and comparison"

    Private Sub PortCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles PortCombo.SelectedIndexChanged
        SummaryPortValueLabel.Text = PortCombo.Text
    End Sub

    Private Sub ComparisonCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComparisonCombo.SelectedIndexChanged
        SummaryCompareMethodValueLabel.Text = ComparisonCombo.Text
    End Sub

#End Region

#Region "SNMP checks"

    ''' <summary>
    ''' The distinct values of one column of the SNMP checks that match the given columns.
    ''' </summary>
    Private Function GetSNMPValues(ByVal column As String, ByVal filters As Dictionary(Of String, String)) As String()
        Try
            Dim q As New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = "SELECT DISTINCT `" & column & "` AS Value FROM snmpChecks WHERE 1=1"}
            For Each field As KeyValuePair(Of String, String) In filters
                q.Query &= " AND `" & field.Key & "` = @" & field.Key
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@" & field.Key, field.Value))
            Next
            q.Query &= " ORDER BY Value"
            Using [set] = _db.ExecuteQuery(q)
                Return [set].Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) r.Item("Value").ToString()).ToArray()
            End Using
        Catch
            Return New String() {}
        End Try
    End Function

    Private Sub FillCombo(ByVal combo As ComboBox, ByVal items As String())
        combo.Items.Clear()
        combo.Items.AddRange(items)
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
    End Sub

    Private Sub SNMPGroupCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SNMPGroupCombo.SelectedIndexChanged
        SNMPModelCombo.Items.Clear()
        SNMPCheckCombo.Items.Clear()
        FillCombo(SNMPManufacturerCombo, GetSNMPValues("Manufacturer", New Dictionary(Of String, String) From {{"Group", SNMPGroupCombo.Text}}))
    End Sub

    Private Sub SNMPManufacturerCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SNMPManufacturerCombo.SelectedIndexChanged
        SNMPCheckCombo.Items.Clear()
        FillCombo(SNMPModelCombo, GetSNMPValues("Model", New Dictionary(Of String, String) From {{"Group", SNMPGroupCombo.Text}, {"Manufacturer", SNMPManufacturerCombo.Text}}))
    End Sub

    Private Sub SNMPModelCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SNMPModelCombo.SelectedIndexChanged
        FillCombo(SNMPCheckCombo, GetSNMPChecks(SNMPGroupCombo.Text, SNMPManufacturerCombo.Text, SNMPModelCombo.Text))
    End Sub

    ''' <summary>
    ''' The chosen check gives the OID to query.
    ''' </summary>
    Private Sub SNMPCheckCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SNMPCheckCombo.SelectedIndexChanged
        If _SNMPdata Is Nothing Then Exit Sub
        Dim match = _SNMPdata.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) r.Item("Group").ToString() = SNMPGroupCombo.Text AndAlso r.Item("Manufacturer").ToString() = SNMPManufacturerCombo.Text AndAlso r.Item("Model").ToString() = SNMPModelCombo.Text AndAlso r.Item("Check").ToString() = SNMPCheckCombo.Text)
        If match IsNot Nothing Then SNMPOIDTextBox.Text = match.Item("OID").ToString()
    End Sub

#End Region

End Class
