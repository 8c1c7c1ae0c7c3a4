''' <summary>
''' Lets the user choose a logging level for each log section and turns that choice into a command
''' argument string. On load it fills the grid with one row per LogSection enum value and binds the
''' level combo column to the LogLevel enum values, recording the lowest and highest level seen. The
''' up and down links move one shared current level within that range and push it to every row
''' through SetAllLoggingLevels. The send button builds CommandArgumentString and sets DialogResult
''' to OK, so the caller should read the property only after an OK result.
''' </summary>
Public Class frmAgentTracingDialog

    ''' <summary>
    ''' Both bounds start at 0 and the load loop only widens them, so the range the links clamp to
    ''' always includes 0.
    ''' </summary>
    Private _lowestLoggingLevel As Integer = 0
    Private _highestLoggingLevel As Integer = 0
    ''' <summary>
    ''' Level applied to every row when the form loads, and the value the up and down links step
    ''' from.
    ''' </summary>
    Private _currentLoggingLevel As Integer = 1
    ''' <summary>
    ''' Either "0" when logging is off, or "1|" followed by comma-separated sectionID=level pairs.
    ''' </summary>
    Public Property CommandArgumentString As String = String.Empty

    Private Sub frmAgentTracingDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim pFieldName As String
            Dim pID As Integer
            Dim pLevelsDT As New DataTable("LoggingLevels")
            pLevelsDT.Columns.Add("Name", GetType(System.String))
            pLevelsDT.Columns.Add("Value", GetType(System.Int32))
            ' Each enum value is converted to Integer, and the loop tracks the smallest and
            ' largest values for the link clamping.
            For Each pID In [Enum].GetValues(GetType(AgentConstants.LogLevel))
                pFieldName = StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(AgentConstants.LogLevel), pID))

                pLevelsDT.Rows.Add(pFieldName, pID)
                If pID < _lowestLoggingLevel Then
                    _lowestLoggingLevel = pID
                End If
                If pID > _highestLoggingLevel Then
                    _highestLoggingLevel = pID
                End If
            Next

            Dim pSectionsDT As New DataTable("LoggingSections")
            pSectionsDT.Columns.Add("SectionName", GetType(System.String))
            pSectionsDT.Columns.Add("SectionID", GetType(System.Int32))

            ' The column is bound before any rows exist, so each cell stores the Int32 Value and
            ' shows the spaced Name.
            Dim pDataGridViewLevelsColumn As DataGridViewComboBoxColumn = Me.dgvLoggingParameters.Columns("dgvcSectionLevels")
            pDataGridViewLevelsColumn.DataSource = pLevelsDT
            pDataGridViewLevelsColumn.DisplayMember = "Name"
            pDataGridViewLevelsColumn.ValueMember = "Value"

            Dim pSectionName As String
            For Each pID In [Enum].GetValues(GetType(AgentConstants.LogSection))
                pSectionName = StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(AgentConstants.LogSection), pID))
                ' Rows.Add fills columns in grid order, so the ID column must come before the name
                ' column. The level cell stays empty until the next step.
                Me.dgvLoggingParameters.Rows.Add(pID, pSectionName)
            Next

            ' A level with no matching row in the combo source raises the grid's DataError, which
            ' is logged below.
            Me.SetAllLoggingLevels(_currentLoggingLevel)
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> frmAgentTracingDialog_Load'.  Message: " & ex.Message)
        End Try
    End Sub

    Public Sub SetAllLoggingLevels(loggingLevel As Integer)
        Try
            Dim c As DataGridViewComboBoxCell
            For Each r As DataGridViewRow In Me.dgvLoggingParameters.Rows
                c = r.Cells("dgvcSectionLevels")
                c.Value = loggingLevel
            Next
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> SetAllLoggingLevels'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSendCommand_Click(sender As Object, e As EventArgs) Handles btnSendCommand.Click
        Try
            If Me.rbLoggingOn.Checked Then
                ' Example: sections 0 and 1, both at level 2, give "1|0=2,1=2,", and the trailing
                ' comma is removed next.
                Me.CommandArgumentString = "1|"
                Dim c As DataGridViewComboBoxCell
                For Each r As DataGridViewRow In Me.dgvLoggingParameters.Rows
                    c = r.Cells("dgvcSectionLevels")
                    Me.CommandArgumentString &= r.Cells("dgvcSectionID").Value.ToString & "=" & c.Value.ToString & ","
                Next
                ' With no rows the string stays "1|". LastIndexOf returns -1, the length minus one
                ' is 1, and nothing is cut.
                If Me.CommandArgumentString.LastIndexOf(","c) = Me.CommandArgumentString.Length - 1 Then
                    Me.CommandArgumentString = Me.CommandArgumentString.Substring(0, Me.CommandArgumentString.Length - 1)
                End If
            Else
                Me.CommandArgumentString = "0"
            End If
            ' Reached only when building the string succeeded. On an exception the dialog stays
            ' open and the error is logged.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> btnSendCommand_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub SetAllLoggingLevelsAtOnce_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblSetAllLevelsUp.LinkClicked, llblSetAllLevelsDown.LinkClicked
        Try
            ' Example: current 1 and highest 3. Two Up clicks reach 3, and a third keeps 3 but
            ' still rewrites every row, overwriting levels edited one by one.
            If sender.Equals(Me.llblSetAllLevelsUp) Then
                If _currentLoggingLevel < _highestLoggingLevel Then
                    _currentLoggingLevel += 1
                End If
            ElseIf sender.Equals(Me.llblSetAllLevelsDown) Then
                If _currentLoggingLevel > _lowestLoggingLevel Then
                    _currentLoggingLevel -= 1
                End If
            End If
            Me.SetAllLoggingLevels(_currentLoggingLevel)
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> SetAllLoggingLevelsAtOnce_LinkClicked'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub LoggingOnOff_CheckedChanged(sender As Object, e As EventArgs) Handles rbLoggingOn.CheckedChanged, rbLoggingOff.CheckedChanged
        Try
            ' Toggling fires CheckedChanged on both buttons. Only the event for the button
            ' becoming checked changes the controls, so the one for the unchecked button does
            ' nothing.
            If sender.Equals(Me.rbLoggingOn) AndAlso Me.rbLoggingOn.Checked Then
                Me.llblSetAllLevelsDown.Enabled = True
                Me.llblSetAllLevelsUp.Enabled = True
                Me.dgvLoggingParameters.Enabled = True
            ElseIf sender.Equals(Me.rbLoggingOff) AndAlso Me.rbLoggingOff.Checked Then
                Me.llblSetAllLevelsDown.Enabled = False
                Me.llblSetAllLevelsUp.Enabled = False
                Me.dgvLoggingParameters.Enabled = False
            End If
        Catch ex As Exception
            modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> LoggingOnOff_CheckedChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub dgvLoggingParameters_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLoggingParameters.CellClick
        'Help the user out by showing the combo box automatically
        If e.RowIndex >= 0 AndAlso Me.dgvLoggingParameters.Columns(e.ColumnIndex).Name = "dgvcSectionLevels" Then
            ' Switching to cell selection and starting the edit creates the combo editing control,
            ' so the list can open on a single click.
            dgvLoggingParameters.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgvLoggingParameters.BeginEdit(True)
            Dim cbo As DataGridViewComboBoxEditingControl = dgvLoggingParameters.EditingControl
            If cbo IsNot Nothing Then
                cbo.DroppedDown = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog. The failure is
    ''' only logged.
    ''' </summary>
    Private Sub dgvLoggingParameters_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLoggingParameters.DataError
        modUtil.LogEvent("Error at 'frmAgentTracingDialog.vb -> dgvLoggingParameters_DataError'.  Message: " & e.Exception.Message)
    End Sub
End Class
