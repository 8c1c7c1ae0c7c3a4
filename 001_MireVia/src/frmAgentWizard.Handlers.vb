Imports System.Management

''' <summary>
''' Handlers of the monitor wizard: the group of a system monitor and its
''' editor, the alert frequency and comparison, the performance counter presets, the WMI test and
''' the maintenance page header.
''' </summary>
Partial Public Class frmAgentWizard

    ''' <summary>
    ''' The Group Editor button shows once a group is chosen.
    ''' </summary>
    Private Sub cbxAgentGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxAgentGroup.SelectedIndexChanged
        btnGroupEd.Visible = cbxAgentGroup.Visible AndAlso GetIDFromCombo(cbxAgentGroup) > 0
    End Sub

    ''' <summary>
    ''' Opens the chosen group in the group window.
    ''' </summary>
    Private Sub btnGroupEd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGroupEd.Click
        Dim groupID As Integer = GetIDFromCombo(cbxAgentGroup)
        If groupID > 0 Then objFrmMain.OpenWindow_GroupToSection(Nothing, e, groupID)
    End Sub

    ''' <summary>
    ''' The alert frequency is the alert style of the monitor (same order from Send Fail After
    ''' Success on), so the two lists show the same choice.
    ''' </summary>
    Private Sub cbxAlertFreq_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxAlertFreq.SelectedIndexChanged
        If cbxAlertFreq.SelectedIndex >= 0 AndAlso cbxAlertFreq.SelectedIndex < cbxAlertStyle.Items.Count Then
            cbxAlertStyle.SelectedIndex = cbxAlertFreq.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The result box follows the comparison chosen (its editor and help differ per comparison).
    ''' </summary>
    Private Sub cbxComparor_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxComparor.SelectedIndexChanged
        If cbxComparor.SelectedIndex < 0 Then Exit Sub
        UcComparerData1.SetComparor(CType(SimpleComboboxGetSelectedId(cbxComparor), EvvaLinComparer.Comparers))
    End Sub

    ''' <summary>
    ''' A preset fills the performance object, counter and instance (Custom leaves them to the
    ''' user); the choice is kept for the next monitor.
    ''' </summary>
    Private Sub cbxPerfPresets_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxPerfPresets.SelectedIndexChanged
        Dim preset As String() = frmAgents.PerfCounterPreset(cbxPerfPresets.SelectedIndex)
        If preset Is Nothing Then Exit Sub
        cbxPerfObject.Text = preset(0)
        cbxPerfCounter.Text = preset(1)
        cbxPerfInstance.Text = preset(2)
    End Sub

    ''' <summary>
    ''' Runs the WMI query on this workstation and shows what it returns.
    ''' </summary>
    Private Sub btnWMITest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWMITest.Click
        MessageBox.Show(frmAgents.RunLocalWmiQuery(cbxWMIQuery.Text), "WMI Query", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A line under the header of the maintenance page.
    ''' </summary>
    Private Sub pnlTask_Top_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlTask_Top.Paint
        Dim panel As Panel = CType(sender, Panel)
        e.Graphics.DrawLine(SystemPens.ControlDark, panel.Padding.Left, panel.Height - 1, panel.Width - panel.Padding.Right, panel.Height - 1)
    End Sub

End Class
