' Provides a settings dialog that loads the advanced configuration into heartbeat, replication and
' user-experience controls, tracks unsaved edits, and writes the values back through the
' repository before sending the database agent a restart command. On load it also downloads legal
' text asynchronously into a read-only display. The replication test button starts a connection
' test on the automation server and then polls once a second, animating a status box until the
' result settles, the timeout runs out or the user cancels. A single cancellation source is shared
' by the test loop, the cancel path and form closing, so each of them can stop the polling.
Imports System.Threading
Imports EvvaLinCommon
Imports EvvaLinCommon.Configuration.Models
Imports EvvaLinCommon.Configuration.Repositories

Namespace forms
Public Class AdvancedSettingsForm
    Private ReadOnly _advancedConfigRepo As AdvancedConfigRepository
    Private ReadOnly _serverTestFunctions As AutomationServerTestFunctions
    ''' <summary>
    ''' Set by every change handler, cleared after loading and after a successful save, and read on
    ''' closing and after saving.
    ''' </summary>
    Private _dataChanged As Boolean = False
    ''' <summary>
    ''' Stays Nothing until Load succeeds; the save and checkbox paths write into this same object.
    ''' </summary>
    Private _advancedConfig As AdvancedConfig
    Private _testingActive As Boolean = False
    Private Property TestingActive As Boolean
        Get
            Return _testingActive
        End Get
        Set(isTesting As Boolean)
            ' The controls change only on a real transition, so setting the same value twice
            ' leaves the UI alone.
            If isTesting Then
                'make the inputs read only if we started testing
                If _testingActive = False Then
                    ReplicationServerAddressTextbox.Enabled = False
                    ReplicationServerPortTextbox.Enabled = False
                    ReplicationUserTextbox.Enabled = False
                    ReplicationTestButton.Text = "Cancel Test"
                End If
            Else
                'make writable only when we are done
                If _testingActive Then
                    ReplicationServerAddressTextbox.Enabled = True
                    ReplicationServerPortTextbox.Enabled = True
                    ReplicationUserTextbox.Enabled = True
                    ReplicationTestButton.Text = "Test"
                End If
            End If
            _testingActive = isTesting
        End Set
    End Property
    Public Sub New(connectionSettings As IEvvaLinConnectionSettings, connectionFactory As IEvvaLinConnectionFactory)
        If connectionSettings Is Nothing Then Throw New ArgumentNullException(NameOf(connectionSettings))
        If connectionFactory Is Nothing Then Throw New ArgumentNullException(NameOf(connectionFactory))
        InitializeComponent()
        _advancedConfigRepo = New AdvancedConfigRepository(connectionSettings, connectionFactory)
        _serverTestFunctions = New AutomationServerTestFunctions(connectionSettings, connectionFactory)
    End Sub
    Private Sub UpdateHeartbeatUI(settings As HeartbeatSettings)
        ' DatabaseUpdateIntervalSeconds is shown as plain digits so it fits the numeric-only key
        ' filter on this box.
        HbDbUpdateIntervalTextBox.Text = settings.DatabaseUpdateIntervalSeconds.ToString()
        HbForceFasTalkCheckBox.Checked = settings.ForceFasTalk
        HbForceScriptKeepAliveCheckBox.Checked = settings.ForceScriptKeepAlive
    End Sub
    Private Function GetReplicationSettings() As ReplicationSettings
        Dim settings As New ReplicationSettings With {
            .ReplicationUser = ReplicationUserTextbox.Text,
            .SlaveServerAddress = ReplicationServerAddressTextbox.Text
        }
        ' An unparsable port gives 0 rather than an exception, so this can be called on any text,
        ' including while typing.
        If Not Integer.TryParse(ReplicationServerPortTextbox.Text, settings.SlaveServerPort) Then
            settings.SlaveServerPort = 0
        End If
        Return settings
    End Function
    Private Function GetHeartbeatSettings() As HeartbeatSettings
        Return New HeartbeatSettings With {
            .DatabaseUpdateIntervalSeconds = Integer.Parse(HbDbUpdateIntervalTextBox.Text),
            .ForceFasTalk = HbForceFasTalkCheckBox.Checked,
            .ForceScriptKeepAlive = HbForceScriptKeepAliveCheckBox.Checked
        }
    End Function
    Private Sub UpdateReplicationUI(replicationSettings As ReplicationSettings)
        ReplicationServerAddressTextbox.Text = replicationSettings.SlaveServerAddress
        ReplicationServerPortTextbox.Text = replicationSettings.SlaveServerPort.ToString()
        ReplicationUserTextbox.Text = replicationSettings.ReplicationUser
    End Sub

    Private Sub AdvancedSettingsForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'If values have changed, ask the user if they want to lose their changes
        If _dataChanged Then
            Dim response = MessageBox.Show("You have unsaved changes. Are you sure you want to close without saving?", "Unsaved Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If response = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Return
            End If
        End If
        ' Cancels any running test poll so its delay ends with TaskCanceledException instead of
        ' touching controls after close.
        _replicationTestCancellationSource?.Cancel()
    End Sub

    Private Sub HbDbUpdateIntervalTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles HbDbUpdateIntervalTextBox.KeyPress
        ' Only digits and control keys such as Backspace get through; pasted text is not filtered
        ' here but is fixed on Leave.
        If Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub HbDbUpdateIntervalTextBox_Leave(sender As Object, e As EventArgs) Handles HbDbUpdateIntervalTextBox.Leave
        ' Leading zeros are removed first, so "007" becomes "7"; "000" becomes empty, fails to
        ' parse and falls back to 30.
        HbDbUpdateIntervalTextBox.Text = HbDbUpdateIntervalTextBox.Text.TrimStart("0"c)
        ForceCorrectValue(HbDbUpdateIntervalTextBox, 2, 120, 30)
    End Sub
    Private Sub ReplicationServerPortTextbox_Leave(sender As Object, e As EventArgs) Handles ReplicationServerPortTextbox.Leave
        ForceCorrectValue(ReplicationServerPortTextbox, 1, 65535, 3306)
    End Sub
    ''' <summary>
    ''' Clamps a parsed value into the range or uses the default when parsing fails, so "150" with 2
    ''' to 120 gives 120, "1" gives 2 and "abc" gives 30.
    ''' </summary>
    Private Sub ForceCorrectValue(field As TextBox, minValue As Integer, maxValue As Integer, defaultValue As Integer)
        Dim num As Integer
        If Integer.TryParse(field.Text, num) Then
            If num > maxValue Then
                num = maxValue
            ElseIf num < minValue Then
                num = minValue
            End If
        Else
            num = defaultValue
        End If
        field.Text = num.ToString
    End Sub

    Private Sub Textboxes_TextChanged(sender As Object, e As EventArgs) Handles ReplicationServerAddressTextbox.TextChanged, ReplicationServerPortTextbox.TextChanged, ReplicationUserTextbox.TextChanged, HbForceScriptKeepAliveCheckBox.CheckedChanged, HbForceFasTalkCheckBox.CheckedChanged, HbDbUpdateIntervalTextBox.TextChanged
        _dataChanged = True
        ' Only the address box re-checks the settings and updates the test button, and a running
        ' test keeps the button disabled.
        If sender Is ReplicationServerAddressTextbox Then
            Try
                Dim replicationSettings = GetReplicationSettings()
                ReplicationTestButton.Enabled = replicationSettings.IsValid And Not TestingActive
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        SaveAdvancedSettings()
        ' _dataChanged is still True only if the save failed, so the dialog stays open with the
        ' error shown.
        If Not _dataChanged Then
            MessageBox.Show("Advanced settings have been saved.", "Advanced Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Close()
        End If
    End Sub
    Private Sub SaveAdvancedSettings()
        Try
            ' Normalises the interval box before GetHeartbeatSettings parses it; the text change
            ' sets _dataChanged, which is cleared again once the save succeeds.
            HbDbUpdateIntervalTextBox_Leave(HbDbUpdateIntervalTextBox, EventArgs.Empty)
            _advancedConfig.Heartbeat = GetHeartbeatSettings()
            _advancedConfig.Replication = GetReplicationSettings()
            _advancedConfigRepo.Set(_advancedConfig)
            ' The restart is sent only after the repository write succeeds, so the agent rereads
            ' the new values.
            SendDBAgentCommand(DBAgentCommands.Restart)
            _dataChanged = False
        Catch ex As Exception
            g_Logger.LogException(ex)
            MessageBox.Show("There was an error saving the advanced settings. Please try again.", "Error Saving", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub UpdateReplicationTestStatus(res As ReplicationTestResult, Optional count As Integer = 0)
        'super simple animation to show things happen
        Dim suffixes = New String() {"  ", ".  ", ".. ", "...", " ..", "  ."}
        Try
            ' The suffix rotates with the poll count, so count 7 picks index 7 Mod 6 = 1, ".  ".
            ReplicationConnectionStatusTextbox.Text = String.Format("{0} {1}", res.Message, suffixes(count Mod suffixes.Length))
            'Update the test display based on results
            Dim statusColor As Color
            Select Case res.Status
                Case ReplicationTestResult.Statuses.Success
                    statusColor = Color.LimeGreen
                Case ReplicationTestResult.Statuses.Pending
                    statusColor = SystemColors.Control
                Case ReplicationTestResult.Statuses.Configured
                    statusColor = Color.PaleGoldenrod
                Case Else
                    ' Any status other than Success, Pending and Configured, such as
                    ' Configured_Errors, is shown in red.
                    statusColor = Color.OrangeRed
            End Select
            ReplicationConnectionStatusTextbox.BackColor = statusColor
        Catch ex As Exception
            g_Logger.LogException(ex)
        End Try
    End Sub
    Private Sub CopyVUETextToClipboardButton_Click(sender As Object, e As EventArgs) Handles CopyVUETextToClipboardButton.Click
        Clipboard.SetText(VUELegalStuffTextbox.Text)
    End Sub

    Private Sub EnableUserExperienceCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles EnableUserExperienceCheckbox.CheckedChanged
        ' Guards against events fired before Load has read the configuration; this change is kept
        ' in memory and written on the next save.
        If _advancedConfig IsNot Nothing Then
            _advancedConfig.VisioneersUserExpereienceEnabled = EnableUserExperienceCheckbox.Checked
        End If
    End Sub

    Private Async Sub AdvancedSettingsForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Keeps the test button off until the configuration has loaded and been validated
            ' below.
            ReplicationTestButton.Enabled = False
            _advancedConfig = _advancedConfigRepo.Get()
            UpdateHeartbeatUI(_advancedConfig.Heartbeat)
            UpdateReplicationUI(_advancedConfig.Replication)
            EnableUserExperienceCheckbox.Checked = _advancedConfig.VisioneersUserExpereienceEnabled
            ReplicationTestButton.Enabled = _advancedConfig.Replication.IsValid
            ' Filling the controls fires the change handlers, so the flag is reset here to mean
            ' edits made by the user only.
            _dataChanged = False

            ' Created before any test can start, because the test click and form closing both use
            ' this source without a null check.
            _replicationTestCancellationSource = New CancellationTokenSource()
            ' A failed download is handled on its own, so the loaded settings stay usable when the
            ' legal text cannot be fetched.
            Try
                VUELegalStuffTextbox.Text = "Loading legal text ..."
                Using legalTextClient As New Net.WebClient()
                    VUELegalStuffTextbox.Text = Await legalTextClient.DownloadStringTaskAsync("https://downloads.vendor.example/agent/legal-terms.txt")
                End Using
            Catch ex As Exception
                g_Logger.LogException(ex)
                VUELegalStuffTextbox.Text = "There was an error downloading the agreement."
            End Try
        Catch ex As Exception
            g_Logger.LogException(ex)
            MessageBox.Show("Error loading advanced settings data.")
        End Try
    End Sub

    ''' <summary>
    '''     Set up a key to use if we decide to cancel the connection test prematurely
    ''' </summary>
    Private _replicationTestCancellationSource As CancellationTokenSource

    Private Async Sub ReplicationTestButton_Click(sender As Object, e As EventArgs) Handles ReplicationTestButton.Click
        ' The command is built from the current inputs before the cancel check, though only a new
        ' test uses it.
        Dim testCommand = New AutomationServerTestReplicationCommand() With {.Parameters = GetReplicationSettings()}
        'if we are already testing, cancel the test
        If TestingActive Then
            ' Cancelling ends the running loop's delay and replaces the spent source, so the next
            ' test gets a fresh token.
            TestingActive = False
            Try
                _replicationTestCancellationSource.Cancel()
                Try
                    'This is new as of .NET 4.5. It doesn't like being called at the same time as Cancel for some reason
                    _replicationTestCancellationSource.Dispose()
                Catch
                End Try
                _replicationTestCancellationSource = New CancellationTokenSource()
            Catch
            End Try
            Exit Sub
        End If

        TestingActive = True

        ' Start the test
        Await _serverTestFunctions.StartReplicationConnectionTestAsync(testCommand)

        Dim results As ReplicationTestResult = Nothing
        Dim lastStatus As ReplicationTestResult.Statuses = ReplicationTestResult.Statuses.Pending
        ' The timeout is counted in one-second polls and grows by 60 each time the status changes.
        Dim timeout As Integer = 60
        Dim curElapsed As Integer = 0
        ' Check the results periodically
        Try
            Do
                ' Reads the token on each pass, so a cancel or close during the wait throws
                ' TaskCanceledException and skips the final status update.
                Await Task.Delay(1000, _replicationTestCancellationSource.Token)
                results = _serverTestFunctions.GetReplicationConnectionTestResult(testCommand)
                ' lastStatus starts as Pending, so the first non-Pending reply extends the limit;
                ' Pending to Configured at poll 5 moves it from 60 to 120.
                If lastStatus <> results.Status Then
                    timeout += 60
                    lastStatus = results.Status
                End If
                UpdateReplicationTestStatus(results, curElapsed)
                curElapsed += 1
                ' Exit on timeout or if successful/failed
            Loop While curElapsed <= timeout AndAlso results.Status <= ReplicationTestResult.Statuses.Configured

            ' Reaching here still Pending or Configured means time ran out, so the message is
            ' replaced and Configured is reported as Configured_Errors.
            If results.Status = ReplicationTestResult.Statuses.Pending Then
                results.Message = "Timed out waiting for server acknowledgement"
                results.Status = ReplicationTestResult.Statuses.Pending
            ElseIf results.Status = ReplicationTestResult.Statuses.Configured Then
                results.Message = "Timed out waiting for replication server response"
                results.Status = ReplicationTestResult.Statuses.Configured_Errors
            End If
            results.TestDate = DateTime.Now
            UpdateReplicationTestStatus(results)
        Catch ex As TaskCanceledException
        End Try
        Try
            ' Runs after both normal completion and cancellation, so the inputs are re-enabled and
            ' the button reads "Test" again.
            TestingActive = False
        Catch
        End Try
    End Sub
End Class
End Namespace
