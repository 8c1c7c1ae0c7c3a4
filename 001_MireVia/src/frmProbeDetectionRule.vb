' Provides a dialog for creating or editing one probe detection rule and reports the result to the
' caller through the DetectionRuleClosed event rather than through a dialog result. The caller
' sets drProtocolType before the form loads. Load fills the Rule Type list for that protocol and
' copies an existing template row into the controls when one is supplied. UpdateFormControls shows
' only the panels that the selected rule type needs. On OK, the inputs are checked against that
' type and copied into a single DetectionRuleValues instance, which is then passed to subscribers.
' Rule types are identified by the integer Tag on each list item, from 1 to 5.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.ComponentModel


Public Class frmProbeDetectionRule

    ''' <summary>
    ''' Subscribers receive OK with the filled values, or Cancel with Nothing as the values.
    ''' </summary>
    Public Delegate Sub DetectionRuleClosedEventHandler(dResult As DialogResult, ruleValues As DetectionRuleValues)
    Public Event DetectionRuleClosed As DetectionRuleClosedEventHandler

    ''' <summary>
    ''' When set, the form is in edit mode: Load reads the RuleCode, RuleName, Arg1 and Arg2 columns
    ''' from this row to pre-fill the controls.
    ''' </summary>
    Public drTemplateRuleBeforeUpdate As System.Data.DataRow = Nothing

    ''' <summary>
    ''' The caller's bounds, used only to centre this form over the caller when it loads.
    ''' </summary>
    Private parentFormRectangle As Rectangle
    ''' <summary>
    ''' One instance is kept for the life of the form, so values written during an OK attempt that
    ''' fails validation stay on it for the next attempt.
    ''' </summary>
    Private currentDetectionRules As DetectionRuleValues = New DetectionRuleValues()

    ''' <summary>
    ''' Selects which rule types Load offers: 1 offers the four SNMP-style types, 2 offers only the
    ''' SSDP type, and any other value adds none. It must be set before the form is shown.
    ''' </summary>
    Public drProtocolType As Integer = 0

    ''' <summary>
    ''' Used when creating a new rule, so no template row is stored.
    ''' </summary>
    Public Sub New(argParentFormRectangle As System.Drawing.Rectangle)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        parentFormRectangle = argParentFormRectangle

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Used when editing an existing rule; the row is kept so that Load can pre-fill the controls
    ''' from it.
    ''' </summary>
    Public Sub New(pTemplateRule As System.Data.DataRow, argParentFormRectangle As System.Drawing.Rectangle)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        drTemplateRuleBeforeUpdate = pTemplateRule
        parentFormRectangle = argParentFormRectangle

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The order of steps matters. The lists are filled first, the template values are then
    ''' selected in them, and the layout and position are set last.
    ''' </summary>
    Private Sub formDetectionRule_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Add the protocol-specific rule types to the Rule Type dropdown
            Select Case drProtocolType
                ' Items are added in display order, so the Tag codes are not sequential: code 4
                ' appears before code 3. Later code matches items by Tag, never by position.
                Case 1
                    Dim lvi As ListViewItem = New ListViewItem()
                    lvi.Text = "Run Internal Validation"
                    lvi.Tag = 1
                    Me.cbRuleType.Items.Add(lvi)

                    lvi = New ListViewItem()
                    lvi.Text = "Validate OID Exists"
                    lvi.Tag = 2
                    Me.cbRuleType.Items.Add(lvi)

                    lvi = New ListViewItem()
                    lvi.Text = "Validate OID Does Not Exist"
                    lvi.Tag = 4
                    Me.cbRuleType.Items.Add(lvi)

                    lvi = New ListViewItem()
                    lvi.Text = "Match Regular Expression"
                    lvi.Tag = 3
                    Me.cbRuleType.Items.Add(lvi)
                Case 2
                    Dim lvi As ListViewItem = New ListViewItem()
                    lvi.Text = "SSDP Response RegEx Match"
                    lvi.Tag = 5
                    Me.cbRuleType.Items.Add(lvi)
            End Select

            ' Selecting index 0 raises SelectedIndexChanged, which already runs UpdateFormControls
            ' for the default type.
            If Me.cbRuleType.SelectedIndex = -1 Then
                Me.cbRuleType.SelectedIndex = 0
            End If

            'Add the internal tests to the Internal Test dropdown
            Dim lviTest As ListViewItem = New ListViewItem()
            lviTest.Text = "Validates Support for SNMP"
            lviTest.Tag = 1
            Me.cbInternalTest.Items.Add(lviTest)
            Me.cbInternalTest.SelectedIndex = 0

            ' Each template column is read with ToString or CInt. The Select below depends on
            ' RuleCode being numeric.
            If drTemplateRuleBeforeUpdate IsNot Nothing Then
                'Update the RuleType dropdown selection with the entry from the template being edited
                For Each lviRuleType As ListViewItem In Me.cbRuleType.Items
                    ' Tags and RuleCode are compared as strings, so a RuleCode of 3 selects the
                    ' "Match Regular Expression" item even though that item is fourth in the list.
                    If lviRuleType.Tag.ToString() = drTemplateRuleBeforeUpdate("RuleCode").ToString() Then
                        Me.cbRuleType.SelectedItem = lviRuleType
                        Exit For
                    End If
                Next
                Me.txtRuleName.Text = drTemplateRuleBeforeUpdate("RuleName").ToString()
                ' Arg1 and Arg2 mean different things for each rule code. Arg1 holds the internal
                ' test id, an OID, or an SSDP field code, and Arg2 holds a regular expression.
                Select Case CInt(drTemplateRuleBeforeUpdate("RuleCode"))
                    Case 1
                        'Update the Internal Test dropdown selection with the entry from the template being edited
                        For Each lviTestRow As ListViewItem In Me.cbInternalTest.Items
                            If lviTestRow.Tag.ToString() = drTemplateRuleBeforeUpdate("Arg1").ToString() Then
                                Me.cbInternalTest.SelectedItem = lviTestRow
                                Exit For
                            End If
                        Next
                    Case 2, 4
                        Me.txtOID.Text = drTemplateRuleBeforeUpdate("Arg1").ToString()
                    Case 3
                        Me.txtOID.Text = drTemplateRuleBeforeUpdate("Arg1").ToString()
                        Me.txtRegEx.Text = drTemplateRuleBeforeUpdate("Arg2").ToString()
                    Case 5
                        ' Arg1 stores the SSDP field code rather than the list position, so it is
                        ' converted back to a position. For example, a stored 6 selects index 2.
                        Me.ComboBoxSSDPResponseField.SelectedIndex = MapTypeToSSDPIndex(CInt(drTemplateRuleBeforeUpdate("Arg1")))
                        Me.txtRegEx.Text = drTemplateRuleBeforeUpdate("Arg2").ToString()
                End Select
            End If

            ' This is called again explicitly because selecting the template's rule type above may
            ' not change the index, for example when it is already 0.
            Me.UpdateFormControls()

            'Center control to the parent
            Me.SetDesktopLocation(parentFormRectangle.X + CInt((parentFormRectangle.Width - Me.Width) / 2), parentFormRectangle.Y + CInt((parentFormRectangle.Height - Me.Height) / 2))

        Catch ex As Exception
            LogEvent("Error at 'frmProbeDetectionRule.vb -> formDetectionRule_Load'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The panels share location (12,65). Hiding all four first and then showing only the ones for
    ''' the selected type keeps them from overlapping, and the form height is changed to fit each
    ''' layout.
    ''' </summary>
    Private Sub UpdateFormControls()
        If Me.cbRuleType.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim ruleType As Integer

        Try
            ' The Tag is the rule code. Every item in cbRuleType is a ListViewItem whose Tag is an
            ' Integer.
            ruleType = CInt(DirectCast(Me.cbRuleType.SelectedItem, ListViewItem).Tag)
            Me.pOidSelector.Visible = False
            Me.pRegEx.Visible = False
            Me.pInternalTest.Visible = False
            Me.pnlSSDPResponseField.Visible = False

            Select Case ruleType
                Case 1
                    Me.pInternalTest.Visible = True
                    Me.pInternalTest.Location = New Point(12, 65)
                    Me.Height = 300 - 60
                Case 2, 4
                    Me.pOidSelector.Visible = True
                    Me.pOidSelector.Location = New Point(12, 65)
                    Me.Height = 225 - 60
                Case 3
                    Me.pOidSelector.Visible = True
                    Me.pOidSelector.Location = New Point(12, 65)
                    Me.pRegEx.Visible = True
                    ' For type 3 the regex panel sits below the OID panel at y=93. For type 5 it
                    ' sits 2 pixels lower, below the SSDP field panel.
                    Me.pRegEx.Location = New Point(12, 93)
                    Me.Height = 250 - 60
                Case 5
                    Me.pnlSSDPResponseField.Visible = True
                    Me.pnlSSDPResponseField.Location = New Point(12, 65)
                    Me.pRegEx.Visible = True
                    Me.pRegEx.Location = New Point(12, 93 + 2)
                    Me.Height = 250 - 60
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeDetectionRule.vb -> UpdateFormControls'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the OID picker so the user can fill txtOID. It refuses to open while the shared MIB
    ''' table is still loading.
    ''' </summary>
    Private Sub btnOIDSelector_Click(sender As Object, e As EventArgs) Handles btnOIDSelector.Click
        Try
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading.  This operation requires the process to complete first.  Please try again soon.", "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The Using block disposes the modal picker after it closes, whatever the result.
            Using oidSelector As New frmOidSelector()
                If Me.txtOID.Text.Length > 0 Then
                    ' Passes the current text so the picker can start on the OID already entered.
                    oidSelector.SelectedOid = Me.txtOID.Text
                End If

                Dim dResult As DialogResult = oidSelector.ShowDialog()
                If dResult = DialogResult.OK Then
                    If oidSelector.ReportingName.Length = 0 Then
                        Me.txtOID.Text = oidSelector.ReportingOid
                    Else
                        ' When the picker reports a name, the text takes the form OID[name].
                        ' Otherwise it is the bare OID.
                        Me.txtOID.Text = oidSelector.ReportingOid & "[" & oidSelector.ReportingName & "]"
                    End If
                End If
            End Using
        Catch ex As Exception
            LogEvent("Error at 'frmProbeDetectionRule.vb -> btnOIDSelector_Click'.  Message: " & ex.Message)
        Finally
            ' Runs on every exit path, including the early return inside the Try and any
            ' exception, so the wait cursor is always cleared.
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' Converts an SSDP field list position (0 to 7) into the code that is stored with the rule.
    ''' For example, position 0 becomes 5 and position 4 becomes 0. A position outside 0 to 7 falls
    ''' through to 1.
    ''' </summary>
    Private Function MapSSDPSelectionToType(index As Integer) As Integer
        Select Case index
            Case 0
                Return 5
            Case 1
                Return 4
            Case 2
                Return 6
            Case 3
                Return 7
            Case 4
                Return 0
            Case 5
                Return 1
            Case 6
                Return 2
            Case 7
                Return 3
        End Select
        Return 1
    End Function

    ''' <summary>
    ''' Does the reverse of MapSSDPSelectionToType over codes 0 to 7, so position 2 becomes code 6
    ''' and code 6 becomes position 2 again. An unknown code selects position 0, which maps back to
    ''' code 5, not to the unknown code.
    ''' </summary>
    Private Function MapTypeToSSDPIndex(type As Integer) As Integer
        Select Case type
            Case 5
                Return 0
            Case 4
                Return 1
            Case 6
                Return 2
            Case 7
                Return 3
            Case 0
                Return 4
            Case 1
                Return 5
            Case 2
                Return 6
            Case 3
                Return 7
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Validation stops at the first missing input: it shows a message and returns without raising
    ''' the event, so the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

            Dim ruleType As Integer

            Me.currentDetectionRules.RuleName = Me.txtRuleName.Text
            If Me.currentDetectionRules.RuleName.Length = 0 Then
                MessageBox.Show("Please enter a name for this rule.", "Rule Name Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' This assumes a rule type is selected. If nothing is selected, the cast of Nothing
            ' fails and the Catch below logs the error.
            ruleType = CInt(DirectCast(Me.cbRuleType.SelectedItem, ListViewItem).Tag)
            Me.currentDetectionRules.RuleType = ruleType

            Select Case Me.currentDetectionRules.RuleType
                Case 1
                    If Me.cbInternalTest.SelectedIndex < 0 Then
                        MessageBox.Show("Please select an internal rule to run.", "Internal Test Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Me.currentDetectionRules.InternalTestId = CInt(DirectCast(Me.cbInternalTest.SelectedItem, ListViewItem).Tag)
                Case 2, 4
                    If Me.txtOID.Text.Length = 0 Then
                        MessageBox.Show("Please enter a valid OID.", "OID String Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Me.currentDetectionRules.OidString = Me.txtOID.Text
                Case 3
                    If Me.txtOID.Text.Length = 0 Then
                        MessageBox.Show("Please enter a valid OID.", "OID String Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' The OID is stored before the regex is checked. If the regex is empty, the
                    ' OID is still written to currentDetectionRules even though the method
                    ' returns.
                    Me.currentDetectionRules.OidString = Me.txtOID.Text

                    If Me.txtRegEx.Text.Length = 0 Then
                        MessageBox.Show("Please enter a valid regular expression.", "Regular Expression Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    Me.currentDetectionRules.RegExString = Me.txtRegEx.Text
                Case 5
                    If Me.ComboBoxSSDPResponseField.SelectedIndex < 0 Then
                        MessageBox.Show("Please enter a field to select.", "SSDP Field not Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' The stored value is the mapped field code, not the list position.
                    Me.currentDetectionRules.SSDDataSectionIndex = MapSSDPSelectionToType(Me.ComboBoxSSDPResponseField.SelectedIndex)
                    If Me.txtRegEx.Text.Length = 0 Then
                        MessageBox.Show("Please enter a valid regular expression.", "Regular Expression Not Entered", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    Me.currentDetectionRules.RegExString = Me.txtRegEx.Text
                ' This case is reached only if an item's Tag is outside 1 to 5.
                Case Else
                    MessageBox.Show("Please select a rule type.", "Rule Type Not Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
            End Select

            ' Close then raises FormClosing, whose handler raises this event a second time with
            ' Cancel and Nothing. Subscribers therefore see OK followed by Cancel.
            RaiseEvent DetectionRuleClosed(Windows.Forms.DialogResult.OK, Me.currentDetectionRules)
            Me.Close()
        Catch ex As Exception
            LogEvent("Error at 'frmProbeDetectionRule.vb -> btnOK_Click'.  Message: " & ex.Message)
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Close also raises FormClosing, so subscribers receive Cancel twice on this path.
        RaiseEvent DetectionRuleClosed(Windows.Forms.DialogResult.Cancel, Nothing)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the visible panels in step with the chosen rule type whenever the selection changes,
    ''' including the selection made during Load.
    ''' </summary>
    Private Sub cbRuleType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbRuleType.SelectedIndexChanged
        Me.UpdateFormControls()
    End Sub

    Private Sub cbInternalTest_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbInternalTest.SelectedIndexChanged
        Try
            ' The label is cleared first, so a test id with no explanation, or no selection at
            ' all, leaves the label blank.
            Me.lblExplanation.Text = String.Empty
            If Me.cbInternalTest.SelectedIndex < 0 Then
                Exit Sub
            End If

            Dim testId As Integer = CInt(DirectCast(Me.cbInternalTest.SelectedItem, ListViewItem).Tag)

            Select Case testId
                Case 1
                    Me.lblExplanation.Text = "Runs a variety of SNMP Get commands to ensure device supports SNMP sufficiently for Probe requirements."
                Case Else

            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeDetectionRule.vb -> cbInternalTest_SelectedIndexChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    ' ****************************************************************************************************
    '   Subrutine: frmProbeDetectionRule_KeyUp(object,KeyEventArgs) handles MyBase.KeyUp
    '   Parameters: object - The object invoking this event
    '               KeyEventArgs - The arguments of this event (i.e. the pressed key)
    '   Return: N/A
    '   Procedure: Handle the help and quick functions of each key.
    '       F1 - Help, opens the help page
    '       F6 - OK, F7 - Spell check, F8 - Cancel
    '       F12 - Search
    ' ****************************************************************************************************
    Private Sub frmProbeDetectionRule_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp

        Try

            Select Case e.KeyCode

                Case Keys.F7
                    ' F7 spell-checks only if the shared spell-check object exists.
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)

                Case Keys.F8
                    ' Pressing the buttons programmatically sends F8 and F6 through the same
                    ' validation and event logic as a mouse click.
                    Me.btnCancel.PerformClick()

                Case Keys.F6                           'Defines what happens when the user presses the F6 key
                    Me.btnOK.PerformClick()             'Performs a click on the OK button

                Case Keys.F1                            'Checks if the 'F1' key was pressed
                    OpenHelp(Me.Name)                   'Opens the help screen

                Case Keys.F12                           'Defines what happens when the user presses the F12 key
                    Search(Me)                          'Opens the quick search form

                ' F2 to F5 and F9 to F11 are handled here but do nothing, so they have no effect
                ' on this form.
                Case Keys.F5

                Case Keys.F2

                Case Keys.F3

                Case Keys.F4

                Case Keys.F9

                Case Keys.F10

                Case Keys.F11


            End Select


        Catch ex As Exception                                                                                                       'Catches any errors that may occur in the try function 'frmProbeDetectionRule_KeyUp'
            LogEvent("Error at 'frmProbeDetectionRule.vb -> frmProbeDetectionRule_KeyUp'.  Message: " & ex.Message)                'Logs the error
        End Try
    End Sub

    ''' <summary>
    ''' Raised for every close, including the Close calls in the OK and Cancel handlers and a close
    ''' from the window frame. Closing from the frame therefore also reports Cancel.
    ''' </summary>
    Private Sub frmProbeDetectionRule_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent DetectionRuleClosed(Windows.Forms.DialogResult.Cancel, Nothing)
    End Sub

End Class
