''' <summary>
''' The rest of the device monitor wizard: the lists it offers, the pages of the chosen check type
''' and, when it is finished, the new monitor handed to Callback.
''' </summary>
Partial Public Class NewDeviceMonitorWizard

    ''' <summary>
    ''' The comparisons, alert styles, ticket and report categories, the interval unit (minutes)
    ''' and the SNMP groups of the checks.
    ''' </summary>
    Private Sub FillLists(sender As Object, e As EventArgs) Handles Me.Load
        ComparisonCombo.Items.Clear()
        For Each pair As KeyValuePair(Of Integer, String) In EvvaLinComparer.GetDictionaryOfOptions()
            ComparisonCombo.Items.Add(New modUtil.SimpleDataHolder(pair.Key, pair.Value))
        Next
        modUtil.SimpleComboBoxEnsureIdSelected(ComparisonCombo, EvvaLinComparer.Comparers.Equals)
        AlertStyleCombo.Items.Clear()
        For Each alertStyle As AlertStyles In [Enum].GetValues(GetType(AlertStyles))
            AlertStyleCombo.Items.Add(New modUtil.SimpleDataHolder(CInt(alertStyle), [Enum].GetName(GetType(AlertStyles), alertStyle)))
        Next
        If AlertStyleCombo.Items.Count > 0 Then AlertStyleCombo.SelectedIndex = 0
        TicketCategoryCombo.Items.Clear()
        TicketCategoryCombo.Items.Add(New modUtil.SimpleDataHolder(0, "<Not Specified>"))
        If _TicketCategories IsNot Nothing Then TicketCategoryCombo.Items.AddRange(_TicketCategories.ToArray())
        TicketCategoryCombo.SelectedIndex = 0
        ReportCategoryCombo.Items.Clear()
        If _ReportCategories IsNot Nothing Then ReportCategoryCombo.Items.AddRange(_ReportCategories.ToArray())
        If ReportCategoryCombo.Items.Count > 0 Then ReportCategoryCombo.SelectedIndex = 0
        If IntervalUnitCombo.SelectedIndex < 0 Then IntervalUnitCombo.SelectedIndex = 2
        FillCombo(SNMPGroupCombo, GetSNMPValues("Group", New Dictionary(Of String, String)))
    End Sub

    Private Sub ComparisonChosen(sender As Object, e As EventArgs) Handles ComparisonCombo.SelectedIndexChanged
        UcComparerData1.SetComparor(CType(modUtil.SimpleComboboxGetSelectedId(ComparisonCombo), EvvaLinComparer.Comparers))
    End Sub

    ''' <summary>
    ''' Only TCP, UDP and WBEM checks have the configuration page (port or namespace, data to send)
    ''' and only SNMP checks the SNMP page (the OID).
    ''' </summary>
    Private Sub ArrangePages(sender As Object, e As EventArgs) Handles PingRadio.CheckedChanged, TCPRadio.CheckedChanged, UDPRadio.CheckedChanged, SNMPRadio.CheckedChanged, WBEMRadio.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        IncludePage(ConfigurationPage, sender Is TCPRadio OrElse sender Is UDPRadio OrElse sender Is WBEMRadio, WelcomeWizardPage1)
        IncludePage(SNMPConfigurationPage, sender Is SNMPRadio, ComparisonPage)
    End Sub

    Private Sub IncludePage(page As DevExpress.XtraWizard.BaseWizardPage, show As Boolean, after As DevExpress.XtraWizard.BaseWizardPage)
        If show AndAlso Not WizardControl1.Pages.Contains(page) Then
            WizardControl1.Pages.Insert(WizardControl1.Pages.IndexOf(after) + 1, page)
        ElseIf Not show AndAlso WizardControl1.Pages.Contains(page) Then
            WizardControl1.Pages.Remove(page)
        End If
    End Sub

    ''' <summary>
    ''' The monitor the answers describe, for the group of the wizard.
    ''' </summary>
    Private Function BuildMonitor() As GroupMonitor
        Dim monitor As New GroupMonitor With {
            .GroupID = groupID,
            .Name = MonitorNameTextbox.Text.Trim(),
            .CheckAction = __CheckType,
            .Interval = IntervalSeconds(),
            .Comparor = modUtil.SimpleComboboxGetSelectedId(ComparisonCombo),
            .DataIn = UcComparerData1.GetControlData(),
            .AlertAction = modUtil.GetIDFromCombo(UcAlertTemplateSelector1.cbxAlertTemplate),
            .AlertStyle = modUtil.SimpleComboboxGetSelectedId(AlertStyleCombo),
            .TicketCategory = modUtil.SimpleComboboxGetSelectedId(TicketCategoryCombo),
            .ReportCategoryID = modUtil.SimpleComboboxGetSelectedId(ReportCategoryCombo),
            .AlertSubjectSuccess = SubjectSuccessTextbox.Text,
            .AlertMessageSuccess = MessageSuccessTextbox.Text,
            .AlertSubjectFail = SubjectFailureTextBox.Text,
            .AlertMessageFail = MessageFailureTextbox.Text,
            .DataCollectorValue = "",
            .DataCollectorUnit = "",
            .DataCollectorMaxValue = "",
            .IsNew = True}
        ' What and DataOut as the group's monitor editor keeps them for each check type.
        Select Case __CheckType
            Case modEnums.Actions.NetworkSnmp
                monitor.What = "0"
                monitor.DataOut = SNMPOIDTextBox.Text.Trim()
            Case modEnums.Actions.NetworkTcp, modEnums.Actions.NetworkUdp
                monitor.What = PortCombo.Text.Trim()
                monitor.DataOut = ConfigurationSendTextBox.Text
            Case modEnums.Actions.NetworkWbem
                monitor.What = NamespaceTextbox.Text.Trim()
                monitor.DataOut = ConfigurationSendTextBox.Text
            Case Else
                monitor.What = ""
                monitor.DataOut = ""
        End Select
        Return monitor
    End Function

    ''' <summary>
    ''' Finishing the wizard (it closes with OK) hands the new monitor to Callback once.
    ''' </summary>
    Private Sub WizardFinished(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult <> DialogResult.OK OrElse _Complete Then Exit Sub
        _Complete = True
        _NewMonitor = BuildMonitor()
        If _Callback IsNot Nothing Then _Callback.Invoke(_NewMonitor)
    End Sub
End Class
