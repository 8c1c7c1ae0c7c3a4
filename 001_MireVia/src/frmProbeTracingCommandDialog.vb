''' <summary>
''' Builds a tracing command string from the user's choices in a modal dialog. On load it binds a
''' level combo column to the ProbeLogLevel enum values, tracking the lowest and highest numbers
''' seen. It then adds one grid row per ProbeLogSection value and gives every row the current level.
''' The up/down links move that shared level within the tracked bounds and reapply it to all rows,
''' while the on/off radio buttons enable or disable those controls. Sending fills
''' CommandArgumentString and sets DialogResult to OK, so the caller reads the property after the
''' dialog closes.
''' </summary>
Public Class frmProbeTracingCommandDialog

    ''' <summary>
    ''' Both bounds start at 0 and only widen, so the allowed range always includes 0 even if no
    ''' enum value equals 0.
    ''' </summary>
    Private _lowestLoggingLevel As Integer = 0
    Private _highestLoggingLevel As Integer = 0
    ''' <summary>
    ''' Applied to every row on load without being checked against the bounds.
    ''' </summary>
    Private _currentLoggingLevel As Integer = 1
    Public Property CommandArgumentString As String = String.Empty

    Private Sub frmProbeTracingCommandDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            'Initialize logging level values
            Dim levels As New DataTable("LoggingLevels")
            levels.Columns.Add("Name", GetType(String))
            levels.Columns.Add("Value", GetType(Integer))

            For Each value As Integer In [Enum].GetValues(GetType(ProbeConstants.ProbeLogLevel))
                Dim name As String = StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(ProbeConstants.ProbeLogLevel), value))
                levels.Rows.Add(name, value)
                If (value < _lowestLoggingLevel) Then
                    _lowestLoggingLevel = value
                End If
                If (value > _highestLoggingLevel) Then
                    _highestLoggingLevel = value
                End If
            Next

            'Initialize logging section values
            Dim sections As New DataTable("LoggingSections")
            sections.Columns.Add("SectionName", GetType(String))
            sections.Columns.Add("SectionID", GetType(Integer))

            ' Binding ValueMember to "Value" makes each cell's Value the integer level while the
            ' list shows the spaced name.
            Dim gridLevel As DataGridViewComboBoxColumn = dgvLoggingParameters.Columns("dgvcSectionLevels")
            gridLevel.DataSource = levels
            gridLevel.DisplayMember = "Name"
            gridLevel.ValueMember = "Value"

            For Each sectionValue As Integer In [Enum].GetValues(GetType(ProbeConstants.ProbeLogSection))
                Dim name As String = StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(ProbeConstants.ProbeLogSection), sectionValue))
                ' Cell values fill columns in order, so the grid's first column must be the one
                ' read back later as dgvcSectionID.
                dgvLoggingParameters.Rows.Add(sectionValue, name)
            Next

            'Set combobox default value
            cmbLogFileSize.SelectedIndex = 0

            ' Must run after the rows are added, since it only touches existing rows.
            SetAllLoggingLevels(_currentLoggingLevel)

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> frmProbeTracingCommandDialog_Load'.  Message: " & ex.Message)
        End Try

    End Sub

    Public Sub SetAllLoggingLevels(loggingLevel As Integer)

        Try
            For Each row As DataGridViewRow In dgvLoggingParameters.Rows
                ' An integer that matches no bound level raises the grid's DataError event rather
                ' than an exception here.
                CType(row.Cells("dgvcSectionLevels"), DataGridViewComboBoxCell).Value = loggingLevel
            Next
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> SetAllLoggingLevels'.  Message: " & ex.Message)
        End Try

    End Sub

    Private Sub btnSendCommand_Click(sender As Object, e As EventArgs) Handles btnSendCommand.Click

        Try

            If (rbLoggingOn.Checked) Then

                ' Example: sections 1 and 2 at levels 3 and 0 with size text "10" give "1|1=3,2=0"
                ' after the loop and "1|1=3,2=0|10" at the end.
                CommandArgumentString = "1|"

                For Each row As DataGridViewRow In dgvLoggingParameters.Rows
                    CommandArgumentString &= row.Cells("dgvcSectionID").Value.ToString() & "=" & DirectCast(row.Cells("dgvcSectionLevels"), DataGridViewComboBoxCell).Value.ToString() & ","
                Next

                'Remove trailing comma
                If CommandArgumentString.LastIndexOf(","c) = CommandArgumentString.Length - 1 Then
                    CommandArgumentString = CommandArgumentString.Substring(0, CommandArgumentString.Length - 1)
                End If

                'Set max file size
                If cmbLogFileSize.Text.Length > 0 Then
                    ' Uses the combo's Text, so the size part is appended only when that text is
                    ' non-empty.
                    CommandArgumentString &= "|" & cmbLogFileSize.Text
                End If

            Else
                ' Turning logging off sends just "0", with no sections or file size.
                CommandArgumentString = "0"
            End If

            ' If anything above throws, DialogResult is never set and the dialog stays open,
            ' possibly with a half-built CommandArgumentString.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> btnSendCommand_Click'.  Message: " & ex.Message)
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub SetAllLoggingLevelsAtOnce_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblSetAllLevelsDown.LinkClicked, llblSetAllLevelsUp.LinkClicked

        Try

            ' The same handler serves both links, so the sender tells the direction; the level
            ' stops at the bounds rather than wrapping.
            If (sender.Equals(llblSetAllLevelsUp)) Then
                If (_currentLoggingLevel < _highestLoggingLevel) Then
                    _currentLoggingLevel += 1
                End If
            ElseIf (sender.Equals(llblSetAllLevelsDown)) Then
                If (_currentLoggingLevel > _lowestLoggingLevel) Then
                    _currentLoggingLevel -= 1
                End If
            End If

            ' Runs even when the level is already at a bound, so it still overwrites any levels
            ' edited by hand in single rows.
            SetAllLoggingLevels(_currentLoggingLevel)

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> SetAllLoggingLevelsAtOnce_LinkClicked'.  Message: " & ex.Message)
        End Try

    End Sub

    Private Sub LoggingOnOff_CheckedChanged(sender As Object, e As EventArgs) Handles rbLoggingOn.CheckedChanged, rbLoggingOff.CheckedChanged

        Try

            ' Each radio button raises CheckedChanged both when it gains and when it loses its
            ' check, so only the newly checked one acts.
            If (sender.Equals(rbLoggingOn)) Then
                If (rbLoggingOn.Checked) Then
                    llblSetAllLevelsDown.Enabled = True
                    llblSetAllLevelsUp.Enabled = True
                    dgvLoggingParameters.Enabled = True
                End If
            ElseIf (sender.Equals(rbLoggingOff)) Then
                If (rbLoggingOff.Checked) Then
                    llblSetAllLevelsDown.Enabled = False
                    llblSetAllLevelsUp.Enabled = False
                    dgvLoggingParameters.Enabled = False
                End If
            End If

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> LoggingOnOff_CheckedChanged'.  Message: " & ex.Message)
        End Try

    End Sub

    Private Sub dgvLoggingParameters_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLoggingParameters.CellClick

        ' RowIndex of -1 is the column header, which must not open an editor.
        If (dgvLoggingParameters.Columns(e.ColumnIndex).Name = "dgvcSectionLevels") AndAlso e.RowIndex >= 0 Then
            dgvLoggingParameters.SelectionMode = DataGridViewSelectionMode.CellSelect
            ' Starting the edit and dropping the list open lets one click choose a level instead
            ' of several.
            dgvLoggingParameters.BeginEdit(True)
            Dim control As DataGridViewComboBoxEditingControl = dgvLoggingParameters.EditingControl
            control.DroppedDown = True
        End If

    End Sub

    Private Sub dgvLoggingParameters_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLoggingParameters.DataError

        ' Handling DataError logs the problem in place of the grid's default error dialog.
        modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> dgvLoggingParameters_DataError'.  Message: " & e.Exception.Message)

    End Sub

    Private Sub frmProbeTracingCommandDialog_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try

            ' F6 and F8 use PerformClick so the keys follow exactly the same path as the buttons.
            Select Case e.KeyCode

                Case Keys.F1
                    modUtil.OpenHelp(Me.Name)

                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)

                Case Keys.F8
                    btnCancel.PerformClick()

                Case Keys.F6
                    btnSendCommand.PerformClick()

            End Select

        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmProbeTracingCommandDialog.vb -> frmProbeTracingCommandDialog_KeyUp'.  Message: " & ex.Message)
        End Try

    End Sub

    Private Sub cmbLogFileSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLogFileSize.SelectedIndexChanged

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub
End Class
