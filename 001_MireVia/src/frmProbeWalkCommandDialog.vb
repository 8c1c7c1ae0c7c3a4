' Sends an SNMP walk command for one device to a probe, then follows that command until the probe
' finishes, streaming its output into the results box. The send handler checks the probe's last
' contact time and builds a pipe-delimited argument. It queues the command through
' modCommands.SendProbeCommand and hands the returned command ID to a BackgroundWorker. The worker
' polls the probecommands row every five seconds, reports changed output and stops when Status
' exceeds 3, the row disappears or cancellation is requested. Closing while the worker is busy
' only requests cancellation, and the completion handler then closes the form.
Imports System.Threading

Imports MireVia.modMain
Imports MireVia.modUtil


Public Class frmProbeWalkCommandDialog
    Private _ComputerID As Integer = 0
    Private _DeviceID As Integer = 0
    Private _CurrentDBObject As db
    ''' <summary>
    ''' Set only when the worker's result is "Complete", and it decides whether ProbeWalkFormClosed
    ''' is raised when the form closes.
    ''' </summary>
    Private _WalkSuccessful As Boolean = False

    Public Sub New(argComputerID As Integer, argDeviceID As Integer, argDeviceName As String, argDBObject As db)

        Me.InitializeComponent()

        Me._ComputerID = argComputerID
        Me._DeviceID = argDeviceID
        Me._CurrentDBObject = argDBObject

        Me.txtDeviceName.Text = argDeviceName
    End Sub

    Private Sub btnSendCommand_Click(sender As System.Object, e As System.EventArgs) Handles btnSendCommand.Click
        Try
            ' A LastContact value that will not parse leaves lastContactDateTime at MinValue, so
            ' it counts as stale and triggers the prompt. If no computer row exists, no prompt
            ' appears.
            Dim ds As DataSet = _CurrentDBObject.ExecuteDataTable("SELECT LastContact FROM computers WHERE ComputerID = '" & Me._ComputerID & "'")
            Dim lastContactDateTime As DateTime = DateTime.MinValue
            If ds.Tables(0).Rows.Count > 0 Then
                DateTime.TryParse(ds.Tables(0).Rows(0)("LastContact").ToString(), lastContactDateTime)

                If DateTime.Now.AddMinutes(-30) > lastContactDateTime Then
                    Dim result As DialogResult = MessageBox.Show("The probe hasn't checked into the server in over 30 minutes." & vbNewLine & vbNewLine & "Do you still wish to send the command?", "Probe Unresponsive", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                    ' Both No and Cancel abandon the send.
                    If result <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If
            End If

            ' The argument is the device ID followed by pipe-prefixed fields. With device 12,
            ' start OID 1.3.6 and limit 50 it is "12|1.3.6|50". Without a limit it is "12|1.3.6",
            ' and the start falls back to "1.3" when that option is off or blank.
            Dim snmpStartOID As String = "|" & "1.3"
            Dim snmpResultsLimit As String = String.Empty
            If _
                Me.chkStartingOID.Checked AndAlso
                Me.txtStartOID.Text.Length > 0 Then
                snmpStartOID = "|" & Me.txtStartOID.Text
            End If

            ' The limit field is added only when it is numeric and positive, so a value of 0 omits
            ' it entirely.
            If _
                Me.chkResultsLimit.Checked AndAlso
                Me.nudResultsLimit.Text.Length > 0 AndAlso
                IsNumeric(Me.nudResultsLimit.Text) AndAlso
                CInt(Me.nudResultsLimit.Text) > 0 Then
                snmpResultsLimit = "|" & Me.nudResultsLimit.Text
            End If

            ' The returned ID identifies the probecommands row that the worker polls.
            Dim previousCmdID As Integer = modCommands.SendProbeCommand(_ComputerID, 4, _DeviceID & snmpStartOID & snmpResultsLimit, True)

            Me.txtCommandResults.Text = String.Empty
            ' Disabling send keeps a second RunWorkerAsync from being issued while the worker is
            ' still running.
            Me.btnSendCommand.Enabled = False
            Me.pbSnmpWalkProgress.Visible = True
            Me.pbSnmpWalkProgress.Style = ProgressBarStyle.Marquee

            Me.bgwSnmpWalkCommand.RunWorkerAsync(previousCmdID)
        Catch ex As Exception
            LogEvent("Error at 'frmProbeWalkCommandDialog.vb -> btnSendCommand_Click'.  Message: " & ex.Message)

            MessageBox.Show("Issuing of the SNMP walk command failed." & vbNewLine & vbNewLine & "Error: " & ex.Message, "SNMP Walk Command Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOIDSelector_Click(sender As Object, e As EventArgs) Handles btnOidSelector.Click
        Try
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading.  This operation requires the process to complete first.  Please try again soon.", "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Using objOIDSelector As New frmOidSelector
                ' Seeds the selector with the current start OID so it opens at that position.
                If Me.txtStartOID.Text.Length > 0 Then
                    objOIDSelector.SelectedOid = Me.txtStartOID.Text
                End If

                Dim result As DialogResult = objOIDSelector.ShowDialog()
                If result = Windows.Forms.DialogResult.OK Then
                    Me.txtStartOID.Text = objOIDSelector.ReportingOid
                End If
            End Using

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            LogEvent("Error at 'frmProbeWalkCommandDialog.vb -> btnOIDSelector_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' While the worker runs, the click only requests cancellation. The worker sees it at the
        ' top of its next poll, up to about five seconds later, and RunWorkerCompleted then closes
        ' the form.
        If Not Me.bgwSnmpWalkCommand.IsBusy Then
            Me.Close()
        Else
            Me.txtCommandResults.Text &= "Closing Form..." & vbNewLine
            Me.bgwSnmpWalkCommand.CancelAsync()
        End If
    End Sub

    Private Sub chkStartingOID_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkStartingOID.CheckedChanged
        Me.txtStartOID.Enabled = Me.chkStartingOID.Checked
        Me.btnOidSelector.Enabled = Me.chkStartingOID.Checked
    End Sub

    Private Sub chkResultsLimit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkResultsLimit.CheckedChanged
        Me.nudResultsLimit.Enabled = Me.chkResultsLimit.Checked
    End Sub

    Private Sub frmProbeWalkCommandDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This vetoes any close while the worker is busy. The later Close from RunWorkerCompleted
        ' goes through because the worker is no longer busy by then.
        If Me.bgwSnmpWalkCommand.IsBusy Then
            Me.txtCommandResults.Text &= "Closing Form..." & vbNewLine
            Me.bgwSnmpWalkCommand.CancelAsync()
            e.Cancel = True
        End If
    End Sub

    Private Sub frmProbeWalkCommandDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Listeners are told only when a walk actually completed, not on cancel or error.
        If Me._WalkSuccessful Then
            RaiseEvent ProbeWalkFormClosed()
        End If
    End Sub

    Private Sub frmProbeWalkCommandDialog_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F6 and F8 go through PerformClick, so the same handlers and checks run as for a
            ' mouse click.
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F8
                    Me.btnClose.PerformClick()
                Case Keys.F6
                    Me.btnSendCommand.PerformClick()

                Case Else
                    'Do Nothing
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeWalkCommandDialog.vb -> frmProbeWalkCommandDialog_KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub

#Region "Background Worker Functions"
    ''' <summary>
    ''' Runs off the UI thread and touches no controls. All output leaves through ReportProgress and
    ''' e.Result.
    ''' </summary>
    Private Sub bgwSnmpWalkCommand_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwSnmpWalkCommand.DoWork
        Dim ds As DataSet = Nothing
        Dim cmdCompleted As Boolean = False
        Dim previousCmdID As Integer = CType(e.Argument, Integer)
        Dim previousOutput As String = String.Empty

        e.Result = String.Empty

        Try
            Do Until cmdCompleted
                If Me.bgwSnmpWalkCommand.CancellationPending Then
                    e.Result = "Canceled"
                    Exit Do
                End If

                ' The previous poll's DataSet is disposed before it is replaced by a fresh query.
                If ds IsNot Nothing Then ds.Dispose()
                ds = _CurrentDBObject.ExecuteDataTable("SELECT * FROM probecommands WHERE CmdId = " & previousCmdID)
                ' A missing row ends the loop, and its message is shown as an error by
                ' RunWorkerCompleted.
                If ds Is Nothing OrElse ds.Tables(0).Rows.Count <= 0 Then
                    e.Result = "Probe SNMP walk command not found in table."
                    cmdCompleted = True
                Else
                    ' The full current Output value is reported, not just the new part, and only
                    ' when it differs from the last one reported.
                    If ds.Tables(0).Rows(0)("Output").ToString() <> previousOutput Then
                        Me.bgwSnmpWalkCommand.ReportProgress(0, ds.Tables(0).Rows(0)("Output").ToString())
                        previousOutput = ds.Tables(0).Rows(0)("Output").ToString()
                    End If

                    ' Any Status above 3 ends the wait as "Complete". Otherwise, joining the
                    ' current thread with a timeout simply blocks this worker thread for 5000 ms
                    ' before the next poll.
                    If CInt(ds.Tables(0).Rows(0)("Status")) > 3 Then
                        e.Result = "Complete"
                        cmdCompleted = True
                    Else
                        Thread.CurrentThread.Join(5000)
                    End If
                End If
            Loop
        Catch ex As Exception
            ' The exception text becomes the result, which the completion handler displays as an
            ' error.
            e.Result = "An error occurred while waiting for SNMP walk command to finish." & vbNewLine & vbNewLine & "Error: " & ex.Message
        Finally
            If ds IsNot Nothing Then ds.Dispose()
        End Try
    End Sub

    Private Sub bgwSnmpWalkCommand_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwSnmpWalkCommand.ProgressChanged
        ' Appends the reported text and moves the caret to the end so the box scrolls to the
        ' newest output.
        Me.txtCommandResults.Text &= e.UserState.ToString() & vbNewLine
        Me.txtCommandResults.SelectionStart = Me.txtCommandResults.Text.Length
        Me.txtCommandResults.ScrollToCaret()
    End Sub

    Private Sub bgwSnmpWalkCommand_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSnmpWalkCommand.RunWorkerCompleted
        ' The result strings form the contract with DoWork: "Canceled" closes the form, "Complete"
        ' marks success, and any other text is an error message to display.
        If e.Result.ToString() = "Canceled" Then
            Me.Close()
        ElseIf e.Result.ToString() <> "Complete" Then
            MessageBox.Show(e.Result.ToString(), "SNMP Walk Command Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If e.Result.ToString() = "Complete" Then Me._WalkSuccessful = True

        ' Re-enables sending and resets the progress bar whatever the outcome.
        Me.btnSendCommand.Enabled = True
        Me.pbSnmpWalkProgress.Visible = False
        Me.pbSnmpWalkProgress.Style = ProgressBarStyle.Blocks
    End Sub
#End Region


    ''' <summary>
    ''' Raised from FormClosed only after a walk has finished with Status above 3.
    ''' </summary>
    Public Event ProbeWalkFormClosed()
End Class
