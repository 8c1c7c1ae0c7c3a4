' Loads the single advancedconfig row with ConfigID 1 into one interval text box and two check
' boxes, tracks edits with the DataChanged flag, and writes the values back with an UPDATE. Any
' text or check change sets the flag. Loading clears it after filling the controls, and only a
' successful save clears it again. That cleared flag is what lets SaveButton close the form and
' lets FormClosing skip its unsaved-changes prompt. Saving first reruns the interval clamp so the
' number written lies between 2 and 120, then sends the DB agent a restart command.
Imports System.Text

Public Class AdvancedSettingsForm
    Private DbObject As db
    Private DataChanged As Boolean

    Public Sub New()
        DataChanged = False
        InitializeComponent()
    End Sub

    Private Sub AdvancedSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DbObject = objdbfrm
        Dim DataSet As DataSet = DbObject.ExecuteDataTable("SELECT * FROM advancedconfig WHERE ConfigID=1")

        If Not DataSet Is Nothing AndAlso DataSet.Tables(0).Rows.Count > 0 Then
            HbDbUpdateIntervalTextBox.Text = DataSet.Tables(0).Rows(0)("HeartbeatDbUpdateInterval").ToString
            HbForceFasTalkCheckBox.Checked = DataSet.Tables(0).Rows(0)("HeartbeatForceFasTalk").ToString
            HbForceScriptKeepAliveCheckBox.Checked = DataSet.Tables(0).Rows(0)("HeartbeatForceScriptKeepAlive").ToString
        End If
        ' Filling the controls above raises TextChanged and CheckedChanged, which set the flag, so
        ' it is reset here to keep a freshly loaded form from counting as edited.
        DataChanged = False
    End Sub

    Private Sub AdvancedSettingsForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If DataChanged Then
            Dim response As DialogResult = MessageBox.Show("You have unsaved changes. Are you sure you want to close without saving?", "Unsaved Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Answering No cancels the close and keeps the edits; Yes lets the form close and
            ' discards them.
            If response = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub HbDbUpdateIntervalTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles HbDbUpdateIntervalTextBox.KeyPress
        ' Only digits and control keys such as Backspace reach the text box; any other typed key
        ' is swallowed.
        If Not IsNumeric(e.KeyChar) Then
            If Char.IsControl(e.KeyChar) Then
                Exit Sub
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub HbDbUpdateIntervalTextBox_Leave(sender As Object, e As EventArgs) Handles HbDbUpdateIntervalTextBox.Leave
        ' Leading zeros are dropped, so "007" becomes "7", while "000" becomes empty, fails
        ' TryParse and falls back to 30.
        HbDbUpdateIntervalTextBox.Text = HbDbUpdateIntervalTextBox.Text.TrimStart("0")
        Dim value As Integer
        If Integer.TryParse(HbDbUpdateIntervalTextBox.Text, value) Then
            ' Clamps the value to the range 2 to 120, so 150 becomes "120" and 1 becomes "2".
            If value > 120 Then
                HbDbUpdateIntervalTextBox.Text = "120"
            ElseIf value < 2 Then
                HbDbUpdateIntervalTextBox.Text = "2"
            Else
                HbDbUpdateIntervalTextBox.Text = value.ToString
            End If
        Else
            HbDbUpdateIntervalTextBox.Text = "30"
        End If
    End Sub

    Private Sub HbDbUpdateIntervalTextBox_TextChanged(sender As Object, e As EventArgs) Handles HbDbUpdateIntervalTextBox.TextChanged
        DataChanged = True
    End Sub

    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles HbForceFasTalkCheckBox.CheckedChanged, HbForceScriptKeepAliveCheckBox.CheckedChanged
        DataChanged = True
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        SaveAdvancedSettings()
        ' The flag is still set only if the save failed, so on failure the form stays open.
        If Not DataChanged Then
            MessageBox.Show("Advanced settings have been saved.", "Advanced Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    Private Sub SaveAdvancedSettings()
        Dim sb As New StringBuilder("UPDATE advancedconfig SET ")
        ' Rerunning the clamp guarantees CInt gets a valid number; setting Text here also sets
        ' DataChanged again, which is cleared only after a successful write.
        HbDbUpdateIntervalTextBox_Leave(HbDbUpdateIntervalTextBox, EventArgs.Empty)
        sb.AppendFormat("HeartbeatDbUpdateInterval={0},", CInt(HbDbUpdateIntervalTextBox.Text))
        ' CheckState converts to 0 for Unchecked and 1 for Checked.
        sb.AppendFormat("HeartbeatForceFasTalk={0},", CInt(HbForceFasTalkCheckBox.CheckState))
        sb.AppendFormat("HeartbeatForceScriptKeepAlive={0}", CInt(HbForceScriptKeepAliveCheckBox.CheckState))
        sb.AppendFormat(" WHERE ConfigID=1")
        Dim returnValue As Integer = DbObject.ExecuteSQLL(sb.ToString)
        ' ExecuteSQLL returning -9999 is the only result treated as failure.
        If returnValue <> -9999 Then
            SendDBAgentCommand(DBAgentCommands.Restart)
            DataChanged = False
        Else
            MessageBox.Show("There was an error saving the advanced settings. Please try again.", "Error Saving", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
