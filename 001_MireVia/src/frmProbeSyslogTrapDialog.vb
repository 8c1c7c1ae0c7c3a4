''' <summary>
''' Edits a single syslog trap row for one computer. The trap's filters are IP address, facility,
''' severity, a result comparison, an optional alert template and an evaluation order, and the row
''' is loaded and saved through objdb. The parameterized constructor runs the parameterless one
''' first, so the checkbox-driven enabling and the comparor list are ready before stored values are
''' applied. Each checkbox toggle and each input change rebuilds the read-only summary through
''' UpdateTrapSummary. Saving validates every checked filter, then issues an UPDATE when m_TrapID is
''' positive and an INSERT otherwise, and sets DialogResult to OK only after the statement runs.
''' </summary>
Public Class frmProbeSyslogTrapDialog
    ''' <summary>
    ''' Zero or less means a new trap: the dialog starts blank and Save inserts instead of updating.
    ''' </summary>
    Private m_TrapID As Integer = 0
    Private m_ComputerID As Integer = 0
    Private objdb As db = Nothing

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        'bind to db object
        If objdbfrm IsNot Nothing Then
            objdb = objdbfrm
        End If
        ' Each call syncs the enabled state of one filter group's inputs to its checkbox, which
        ' starts unchecked, and also refreshes the summary text.
        FilterGroupCheckboxes_CheckedChanged(Me.chkIPAddressFilter, New EventArgs)
        FilterGroupCheckboxes_CheckedChanged(Me.chkFacilityFilter, New EventArgs)
        FilterGroupCheckboxes_CheckedChanged(Me.chkSeverityFilter, New EventArgs)
        FilterGroupCheckboxes_CheckedChanged(Me.chkResultFilter, New EventArgs)
        'Setup ComboBox dataset
        Dim dt As New DataTable("Comparors")
        ' Rows hold a display name and the enum's integer value, so SelectedValue returns the
        ' stored Comparors number directly.
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Value", GetType(Integer))
        Dim cmpName As String
        For Each cmpValue As Integer In [Enum].GetValues(GetType(Comparors))
            ' Enum names are shown with spaces inserted before capitals; UpdateTrapSummary formats
            ' them the same way.
            cmpName = StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(Comparors), cmpValue))
            dt.Rows.Add(cmpName, cmpValue)
        Next
        Me.cmbResultCheckCondition.DataSource = dt
        'Set default order to last evaluate
        Me.ComboBoxEvaluationOrder.SelectedIndex = 9

        'Prep for form load
        Me.pMainContainer.AutoScroll = True
    End Sub

    Public Sub New(ByVal argTrapID As Integer, argComputerID As Integer)
        ' Runs first so the comparor DataTable and default selections exist before the stored row
        ' overwrites them.
        Me.New() 'Call main sub to do form initialization
        m_TrapID = argTrapID
        m_ComputerID = argComputerID

        If m_TrapID > 0 Then
            Dim ds As DataSet = objdb.ExecuteDataTable("SELECT * FROM syslogtraps WHERE ComputerID = " & m_ComputerID & " AND TrapID = " & m_TrapID)
            ' Fields are filled only when exactly one row matches; otherwise the defaults from the
            ' base constructor stay.
            If ds.Tables(0).Rows.Count = 1 Then
                Me.txtName.Text = ds.Tables(0).Rows(0).Item("Name").ToString()
                ' Undoes the save-time pattern conversion, so a stored "10\.0\.\d+\.5" shows as
                ' "10.0.*.5".
                Me.txtIPAddress.Text = ds.Tables(0).Rows(0).Item("IPAddress").ToString().Replace("\.", ".").Replace("\d+", "*")
                Me.txtResult.Text = ds.Tables(0).Rows(0).Item("Result").ToString()
                'Facility combobox has blank at beginning
                Me.cmbFacility.SelectedIndex = CInt(ds.Tables(0).Rows(0).Item("Facility")) + 1
                'Severity combobox has blank at beginning
                Me.cmbSeverity.SelectedIndex = CInt(ds.Tables(0).Rows(0).Item("Severity")) + 1
                'Result check condition combobox does not have blank; select the item whose value matches the DB value
                For i As Integer = 0 To Me.cmbResultCheckCondition.Items.Count - 1
                    ' Items are DataRowView objects because the combo is bound to a DataTable.
                    Dim cmbValue As DataRowView = CType(Me.cmbResultCheckCondition.Items(i), DataRowView)
                    ' Values are compared as strings, so an integer column and a string column
                    ' still match; if none matches, the first comparor stays selected.
                    If cmbValue.Row("Value").ToString() = ds.Tables(0).Rows(0).Item("Comparor").ToString Then
                        Me.cmbResultCheckCondition.SelectedIndex = i
                        Exit For
                    End If
                Next
                'Alert template may not exist
                If CInt(ds.Tables(0).Rows(0).Item("AlertActionID")) > 0 Then
                    ' The template ID is applied only when positive, so 0 stored for "no alert"
                    ' leaves the checkbox unchecked.
                    Me.ucAlertSelector.AlertTemplateID = CInt(ds.Tables(0).Rows(0).Item("AlertActionID"))
                    Me.txtAlertMessage.Text = ds.Tables(0).Rows(0).Item("AlertMessage").ToString()
                    Me.chkAlertTemplate.Checked = True
                End If
                '--- Set filter checkboxes if filters are in use
                'IP Address
                If Me.txtIPAddress.Text.Length > 0 Then
                    ' Setting Checked to True raises CheckedChanged, which enables the matching
                    ' inputs and refreshes the summary.
                    Me.chkIPAddressFilter.Checked = True
                End If
                ' The blank first entry sits at index 0, so a stored -1 ("no filter") maps to
                ' index 0 and leaves this filter off; stored 3 maps to index 4 and turns it on.
                If Me.cmbFacility.SelectedIndex > 0 Then
                    Me.chkFacilityFilter.Checked = True
                End If
                If Me.cmbSeverity.SelectedIndex > 0 Then
                    Me.chkSeverityFilter.Checked = True
                End If
                If Me.txtResult.Text.Length > 0 Then
                    Me.chkResultFilter.Checked = True
                End If
                '-
                'Set evaluation order
                Try
                    ' Stored order n maps to index n - 1; a null value or an index outside the
                    ' list throws, which falls back to index 9, order 10.
                    Me.ComboBoxEvaluationOrder.SelectedIndex = CInt(ds.Tables(0).Rows(0).Item("EvaluationOrder")) - 1
                Catch ex As Exception
                    Me.ComboBoxEvaluationOrder.SelectedIndex = 9
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a readable preview from only the checked filters. The IP address is shown in the same
    ''' pattern form that Save stores.
    ''' </summary>
    Private Sub UpdateTrapSummary()
        Dim strTrapText As String = String.Empty
        ' Becomes True once a clause has been written, so later clauses are prefixed with " AND"
        ' and a line break. The first clause gets no prefix.
        Dim prevItem As Boolean = False 'The NOT FALSE idiom

        'Write out IP Address if necessary
        If Me.chkIPAddressFilter.Checked Then
            strTrapText &= "IP Address: " & Me.txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\.")
            prevItem = True
        End If
        'Write out Facility if necessary
        If Me.chkFacilityFilter.Checked Then
            If prevItem Then strTrapText &= " AND" & vbCrLf
            strTrapText &= "Facility: " & Me.cmbFacility.Text()
            prevItem = True
        End If
        'Write out Severity if necessary
        If Me.chkSeverityFilter.Checked Then
            If prevItem Then strTrapText &= " AND" & vbCrLf
            strTrapText &= "Severity: " & Me.cmbSeverity.Text()
            prevItem = True
        End If
        If Me.chkResultFilter.Checked Then
            If prevItem Then strTrapText &= " AND" & vbCrLf
            ' CInt on SelectedValue expects the bound integer Value column from the constructor's
            ' DataTable.
            strTrapText &= "Result: " & StringUtilities.InsertSpacesBeforeCapitals([Enum].GetName(GetType(Comparors), CInt(Me.cmbResultCheckCondition.SelectedValue))) & " " & Me.txtResult.Text
            prevItem = True
        End If
        If Me.chkAlertTemplate.Checked Then
            If prevItem Then strTrapText &= " AND" & vbCrLf
            strTrapText &= "Alert Template ID: " & Me.ucAlertSelector.AlertTemplateID & "  Message: " & Me.txtAlertMessage.Text
            prevItem = True
        End If
        ' The evaluation order is always appended last. With only IP "10.*" checked and order 10,
        ' the result is "IP Address: 10\.\d+ AND" + line break + "Evaluation Order:10".
        If prevItem Then strTrapText &= " AND" & vbCrLf
        If Me.ComboBoxEvaluationOrder.SelectedIndex = -1 Then
            strTrapText &= "<BAD ORDER>"
        Else
            strTrapText &= "Evaluation Order:" & (Me.ComboBoxEvaluationOrder.SelectedIndex + 1)
        End If
        Me.txtTrapSummary.Text = strTrapText
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim strIPAddress As String = String.Empty
            ' The defaults are what gets stored for unchecked filters: -1 for facility and
            ' severity, 0 for comparor and alert ID, empty strings, and order 10. The load code
            ' reads these values back as "not in use".
            Dim intFacility As Integer = -1
            Dim intSeverity As Integer = -1
            Dim intComparor As Integer = 0
            Dim strResult As String = String.Empty
            Dim intAlertTempID As Integer = 0
            Dim strAlertMsg As String = String.Empty
            Dim intEvaluationOrder As Integer = 10

            ' Every missing field is collected before returning, so the user sees the whole list
            ' at once.
            Dim strMissingFields As String = String.Empty

            'Verify info
            'Name is required
            If Me.txtName.Text.Length = 0 Then
                strMissingFields &= "- Name" & vbCrLf
            End If
            If Me.chkIPAddressFilter.Checked Then
                If Me.txtIPAddress.Text.Length = 0 Then
                    strMissingFields &= "- IP Address" & vbCrLf
                End If
                ' Converts the wildcard form to a pattern; "10.0.*.5" becomes "10\.0\.\d+\.5".
                strIPAddress = Me.txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\.")
            End If
            If Me.chkFacilityFilter.Checked Then
                If Me.cmbFacility.SelectedIndex = 0 Then
                    strMissingFields &= "- Facility" & vbCrLf
                End If
                'Account for blank entry at beginning
                intFacility = CInt(Me.cmbFacility.SelectedIndex - 1)
            End If
            If Me.chkSeverityFilter.Checked Then
                If Me.cmbSeverity.SelectedIndex = 0 Then
                    strMissingFields &= "- Severity" & vbCrLf
                End If
                'Account for blank entry at beginning
                intSeverity = CInt(Me.cmbSeverity.SelectedIndex - 1)
            End If
            If Me.chkResultFilter.Checked Then
                If Me.txtResult.Text.Length = 0 Then
                    strMissingFields &= "- Result" & vbCrLf
                End If
                intComparor = CInt(Me.cmbResultCheckCondition.SelectedValue)
                strResult = Me.txtResult.Text
            End If
            If Me.chkAlertTemplate.Checked Then
                If Me.ucAlertSelector.AlertTemplateID <= 0 Then
                    strMissingFields &= "- Alert Template" & vbCrLf
                End If
                intAlertTempID = Me.ucAlertSelector.AlertTemplateID
                strAlertMsg = Me.txtAlertMessage.Text
            End If
            If Me.ComboBoxEvaluationOrder.SelectedIndex = -1 Then
                strMissingFields &= "- Evaluation Order" & vbCrLf
            Else
                ' Index 0 to 9 is stored as order 1 to 10, matching the load mapping.
                intEvaluationOrder = Me.ComboBoxEvaluationOrder.SelectedIndex + 1
            End If
            'End verification

            'Some info is missing
            If Not strMissingFields = String.Empty Then
                MessageBox.Show("Please fill in the following required fields before saving changes:" & vbCrLf & vbCrLf & strMissingFields, "Required Fields Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            Dim sqlCmd As String = String.Empty
            If m_TrapID > 0 Then
                'Update
                sqlCmd = "UPDATE syslogtraps SET Name=" & CheckString(Me.txtName.Text, ",", True) _
         & " IPAddress=" & CheckString(strIPAddress, ",", True) _
         & " Facility=" & CheckString(intFacility.ToString(), ",", True) _
         & " Severity=" & CheckString(intSeverity.ToString(), ",", True) _
         & " Comparor=" & CheckString(intComparor.ToString(), ",", True) _
         & " Result=" & CheckString(strResult, ",", True) _
         & " AlertActionID =" & intAlertTempID.ToString() _
         & ", AlertMessage=" & CheckString(strAlertMsg, ",", True) _
                  & " EvaluationOrder=" & CheckString(intEvaluationOrder.ToString(), " ", True) _
         & " WHERE TrapID=" & m_TrapID
            Else
                'Add
                sqlCmd = "INSERT INTO syslogtraps (ComputerID,Name,IPAddress,Facility,Severity,Comparor,Result,AlertActionID,AlertMessage,EvaluationOrder) VALUES " _
                               & "(" & m_ComputerID.ToString() _
               & "," & CheckString(Me.txtName.Text, ",", True) _
               & CheckString(strIPAddress, ",", True) _
               & CheckString(intFacility.ToString(), ",", True) _
               & CheckString(intSeverity.ToString(), ",", True) _
               & CheckString(intComparor.ToString(), ",", True) _
               & CheckString(strResult, ",", True) _
               & CheckString(intAlertTempID.ToString(), ",", True) _
               & CheckString(strAlertMsg, ",", True) _
               & intEvaluationOrder.ToString() & ")"
            End If
            objdb.Execute(sqlCmd)
            ' Set only after Execute succeeds; a failure lands in the Catch block with the dialog
            ' still open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' The error is both logged and shown to the user, so a failed save leaves the form's
            ' inputs intact for another attempt.
            LogEvent("Error at 'frmSNMPTrapDialog.vb -> btnSave_Click'.  Message: " & ex.Message)
            MessageBox.Show("The trap could not be saved." & vbCrLf & vbCrLf & ex.Message, "Save Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Handles every filter checkbox plus the alert template checkbox. The sender decides which
    ''' label and input group follows the checked state.
    ''' </summary>
    Private Sub FilterGroupCheckboxes_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlertTemplate.CheckedChanged, chkSeverityFilter.CheckedChanged, chkResultFilter.CheckedChanged, chkIPAddressFilter.CheckedChanged, chkFacilityFilter.CheckedChanged
        Try
            'Enable/disable filter input fields
            If sender.Equals(Me.chkIPAddressFilter) Then
                Me.lblIPAddress.Enabled = Me.chkIPAddressFilter.Checked
                Me.txtIPAddress.Enabled = Me.chkIPAddressFilter.Checked
            ElseIf sender.Equals(Me.chkFacilityFilter) Then
                Me.lblFacility.Enabled = Me.chkFacilityFilter.Checked
                Me.cmbFacility.Enabled = Me.chkFacilityFilter.Checked
            ElseIf sender.Equals(Me.chkSeverityFilter) Then
                Me.lblSeverity.Enabled = Me.chkSeverityFilter.Checked
                Me.cmbSeverity.Enabled = Me.chkSeverityFilter.Checked
            ElseIf sender.Equals(Me.chkResultFilter) Then
                Me.lblResultCheckCondition.Enabled = Me.chkResultFilter.Checked
                Me.lblResult.Enabled = Me.chkResultFilter.Checked
                Me.cmbResultCheckCondition.Enabled = Me.chkResultFilter.Checked
                Me.txtResult.Enabled = Me.chkResultFilter.Checked
            ElseIf sender.Equals(Me.chkAlertTemplate) Then
                Me.ucAlertSelector.Enabled = Me.chkAlertTemplate.Checked
                Me.gbAlertMessage.Enabled = Me.chkAlertTemplate.Checked
            End If
            'Update trap summary text
            InputFieldValueChanged(Me, New EventArgs())
        Catch ex As Exception
            LogEvent("Error at 'frmSNMPTrapDialog.vb -> FilterGroupCheckboxes_CheckedChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole summary on any edit. The alert selector triggers it on Leave, so its
    ''' template ID appears once focus moves away.
    ''' </summary>
    Private Sub InputFieldValueChanged(sender As Object, e As EventArgs) Handles cmbSeverity.SelectedValueChanged, cmbResultCheckCondition.SelectedValueChanged, cmbFacility.SelectedValueChanged, ComboBoxEvaluationOrder.SelectedIndexChanged, txtResult.TextChanged, txtIPAddress.TextChanged, txtAlertMessage.TextChanged, ucAlertSelector.Leave
        UpdateTrapSummary()
    End Sub

    Private Sub frmProbeSyslogTrapDialog_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            ' F6 and F8 act through PerformClick, so keyboard save and cancel follow the same
            ' validation and DialogResult paths as the buttons.
            Select Case e.KeyCode
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnSave.PerformClick()
                Case Keys.F1
                    Dim currForm As String = Me.Name
                    OpenHelp(currForm)
                Case Keys.F7
                    ' Spell checking runs only when g_spellCheck has been set.
                    If g_spellCheck IsNot Nothing Then g_spellCheck.SpellCheck(Me)
                Case Keys.F12
                    Search(Me)
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeSyslogTrapDialog.vb -> frmProbeSyslogTrapDialog_KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
