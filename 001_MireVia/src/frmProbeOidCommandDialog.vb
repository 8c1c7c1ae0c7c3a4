' Builds and sends a probe command that reads (Get mode) or writes (Set mode) one SNMP OID on a
' device, with the mode fixed when the dialog is constructed. The constructor fills both pickers
' and shows only the group box for that mode. The OID selector fills the OID text and preselects a
' parse type or object type from the chosen OID's syntax. The send handler checks the OID shape
' and the required value, joins a pipe-delimited parameter string for SendProbeCommand, and closes
' the dialog with OK.
Imports EvvaLinCommon
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports EvvaLinCommands.ProbeCommands
Imports EvvaLinSecurity
Imports nsoftware.IPWorksSSNMP


Public Class frmProbeOidCommandDialog
    ''' <summary>
    ''' Data source for cbObjectType in Set mode: the Value column holds the SNMPObjectTypes
    ''' integer, which the selector loop compares against and the send handler reads back through
    ''' SelectedValue.
    ''' </summary>
    Private _OidObjectTypesTable As DataTable = Nothing
    Private _CurrentProbeID As Integer = 0
    Private _CurrentDeviceID As Integer = 0
    ''' <summary>
    ''' Fixed at construction; decides which group box is visible and whether GetOid or SetOid is
    ''' built on send.
    ''' </summary>
    Private _CurrentFormMode As GetSetOidFormModes = GetSetOidFormModes.GetOidMode

    Public Enum GetSetOidFormModes
        GetOidMode
        SetOidMode
    End Enum

    ''' <summary>
    ''' Any exception here is logged and swallowed, so the dialog can still open with its lists or
    ''' layout only partly set up.
    ''' </summary>
    Public Sub New(ByVal argProbeID As Integer, ByVal argDeviceID As Integer, ByVal argFormMode As GetSetOidFormModes)
        Try
            InitializeComponent()
            _CurrentProbeID = argProbeID
            _CurrentDeviceID = argDeviceID
            _CurrentFormMode = argFormMode

            'Initialize the dialog window according to the desired mode of operation.
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("Integer", 1))
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("Readable Text", 2))
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("Standard Time (Ticks)", 3))
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("MAC Address", 4))
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("Bit Value", 5))
            cbParseAs.Items.Add(frmProbeControlCenter.CreateNewListViewItem("Byte Encoded Time (y,m,d,...)", 6))
            cbParseAs.SelectedIndex = 0

            'Initialize the values that will be used for the SNMP Object Type (for the Initialization mode)
            _OidObjectTypesTable = New DataTable("ObjectTypes")
            _OidObjectTypesTable.Columns.Add("Value", GetType(Integer))
            _OidObjectTypesTable.Columns.Add("Text", GetType(String))
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otInteger, "Integer")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otUnsignedInteger32, "Integer (unsigned-32bit)")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otOctetString, "String")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otNull, "Null")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otObjectID, "OID")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otIPAddress, "IP")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otCounter32, "Counter (32bit)")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otCounter64, "Counter (64bit)")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otGauge32, "Gauge")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otTimeTicks, "Ticks")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otOpaque, "Opaque")
            _OidObjectTypesTable.Rows.Add(SNMPObjectTypes.otNSAP, "NSAP")
            cbObjectType.DataSource = _OidObjectTypesTable

            ' Each mode moves its own group box to the same spot under the OID row and resizes the
            ' form; Get mode is taller to fit the response interpretation group.
            Select Case _CurrentFormMode
                Case GetSetOidFormModes.GetOidMode
                    gbResponseInterpretation.Visible = True
                    gbInitializationParameters.Visible = False
                    gbResponseInterpretation.Location = New Point(12, 41)
                    Size = New Size(325, 250)

                Case GetSetOidFormModes.SetOidMode
                    gbResponseInterpretation.Visible = False
                    gbInitializationParameters.Visible = True
                    gbInitializationParameters.Location = New Point(12, 41)
                    Size = New Size(325, 200)

            End Select

        Catch ex As Exception
            LogEvent("Error at 'frmProbeOidCommandDialog.vb -> New'.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the full constructor first, so txtOID is only prefilled once the lists and layout
    ''' exist.
    ''' </summary>
    Public Sub New(ByVal argProbeID As Integer, ByVal argDeviceID As Integer, ByVal argFormMode As GetSetOidFormModes, ByVal argOidValue As String)
        Me.New(argProbeID, argDeviceID, argFormMode)
        txtOID.Text = argOidValue
    End Sub

    Private Sub btnOidSelector_Click(sender As System.Object, e As System.EventArgs) Handles btnOidSelector.Click
        Try
            ' The selector depends on the global MIB table, so the user is turned away until it
            ' has loaded. This exit comes before the wait cursor is set, so there is nothing to
            ' restore.
            If g_IsMIBTableLoading Then
                MessageBox.Show("The global MIB table has not finished loading.  This operation requires the process to complete first.  Please try again soon.", "MIB Loading Incomplete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Using oidSelector As New frmOidSelector()
                ' Passing the current OID lets the selector start from what the user already
                ' typed.
                If txtOID.Text.Length > 0 Then oidSelector.SelectedOid = txtOID.Text
                Dim status As DialogResult = oidSelector.ShowDialog()
                If status = Windows.Forms.DialogResult.OK Then
                    'The OID Selector property has already been formatted for reporting.  There is no need to call the Reporting OID function.
                    txtOID.Text = oidSelector.ReportingOid
                    Select Case _CurrentFormMode
                        Case GetSetOidFormModes.GetOidMode
                            'Determine whether we are able to parse the data to a friendly text value by default.
                            If oidSelector.SelectedOidAccessType = 1 OrElse oidSelector.SelectedOidAccessType = 5 Then MessageBox.Show("The access type of this OID does not allow a value to be read.", "No Read Access", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Picks a parse type from the OID's syntax. Numeric types map to
                            ' Integer, string, OID and IP types to Readable Text, and otTimeTicks
                            ' to index 2 ("Standard Time (Ticks)", tag 3). Any other syntax falls
                            ' back to Readable Text.
                            Select Case oidSelector.SelectedOidSyntax
                                Case SNMPObjectTypes.otInteger, SNMPObjectTypes.otUnsignedInteger32, SNMPObjectTypes.otCounter32, SNMPObjectTypes.otCounter64, SNMPObjectTypes.otGauge32
                                    cbParseAs.SelectedIndex = 0
                                Case SNMPObjectTypes.otOctetString, SNMPObjectTypes.otObjectID, SNMPObjectTypes.otIPAddress
                                    cbParseAs.SelectedIndex = 1
                                Case SNMPObjectTypes.otTimeTicks
                                    cbParseAs.SelectedIndex = 2
                                Case Else
                                    cbParseAs.SelectedIndex = 1
                            End Select

                        Case GetSetOidFormModes.SetOidMode
                            'Determine the object type that we need for setting this OID.
                            If oidSelector.SelectedOidAccessType <> 4 AndAlso oidSelector.SelectedOidAccessType <> 5 Then MessageBox.Show("The access type of this OID does not allow a value to be written.", "No Write Access", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Selects the row whose Value equals the OID's syntax. If no row
                            ' matches, the previous selection stays.
                            For Each selectionItem As DataRowView In cbObjectType.Items
                                If CInt(selectionItem.Row("Value")) = oidSelector.SelectedOidSyntax Then cbObjectType.SelectedItem = selectionItem : Exit For
                            Next
                    End Select
                End If
            End Using

        Catch ex As Exception
            LogEvent("Error at 'frmProbeOidCommandDialog.vb -> btnOIDSelector_Click'.  Message: " & ex.Message)
        End Try

        ' Placed after the Try block so the cursor is restored even when an exception was caught
        ' and logged.
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub btnSendCommand_Click(sender As System.Object, e As System.EventArgs) Handles btnSendCommand.Click
        Try
            'Determine if all necessary fields have been populated.
            Dim regexObj As New Regex("([0-9]+(\.))+[0-9]*")
            Dim matchResults As Match = regexObj.Match(txtOID.Text)
            Dim missingFields As String = String.Empty
            If matchResults.Value <> txtOID.Text OrElse matchResults.Value.Length = 0 Then missingFields &= "- Object ID (verify syntax)" & vbNewLine
            ' A value is only required in Set mode; Get mode ignores txtValue.
            If _CurrentFormMode = GetSetOidFormModes.SetOidMode AndAlso txtValue.Text.Length = 0 Then missingFields &= "- Value" & vbNewLine

            If missingFields <> String.Empty Then
                MessageBox.Show("Please fill in the following required fields before submitting the command:" & vbNewLine & vbNewLine & missingFields, "Required Fields Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'DeviceID|OID[|ParseAs[|Support]]
            Dim commandParameters As String = _CurrentDeviceID.ToString & "|" & txtOID.Text & "|"
            ' Nothing gives the enum's default value here; both branches below overwrite it.
            Dim commandType As ProbeConstants.ProbeCommands = Nothing

            Select Case _CurrentFormMode
                Case GetSetOidFormModes.GetOidMode
                    commandParameters &= CType(cbParseAs.SelectedItem, ListViewItem).Tag.ToString
                    ' Escaping pipes as %7C keeps the field count intact for whatever splits this
                    ' string on "|".
                    If txtSupport.Text.Length > 0 Then commandParameters &= "|" & txtSupport.Text.Replace("|", "%7C")
                    commandType = ProbeConstants.ProbeCommands.GetOid

                Case GetSetOidFormModes.SetOidMode
                    ' Set mode sends DeviceID|OID|ObjectType|Value. The object type is the integer
                    ' from the Value column, and the value goes through EvvaLinStringEncode
                    ' rather than the pipe escape used for Support.
                    commandParameters &= cbObjectType.SelectedValue.ToString & "|" & StringUtilities.EvvaLinStringEncode(txtValue.Text)
                    commandType = ProbeConstants.ProbeCommands.SetOid

            End Select
            ' OK is set only if the send does not throw; on an exception the dialog stays open and
            ' the error is only logged.
            SendProbeCommand(_CurrentProbeID, commandType, commandParameters, False)
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LogEvent("Error at 'frmProbeOidCommandDialog.vb -> btnSendCommand_Click'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the modal dialog without sending anything.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Every parse type change clears and disables the support field, so support text typed for one
    ''' type is never carried over to another. Only tag 5 (Bit Value) re-enables it, for a
    ''' zero-based bit index.
    ''' </summary>
    Private Sub cbParseAs_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbParseAs.SelectedIndexChanged
        txtSupport.Enabled = False
        txtSupport.Text = String.Empty
        lblSupportDescription.Text = String.Empty
        Select Case CInt(CType(cbParseAs.SelectedItem, ListViewItem).Tag)
            Case 5
                txtSupport.Enabled = True
                lblSupportDescription.Text = "Zero-based index of the bit value to be captured."
            Case Else
                lblSupportDescription.Text = "If applicable, the support value is used to index/filter the return value to get the specified portion that you are trying to access."
        End Select
    End Sub

    ''' <summary>
    ''' F6 and F8 go through PerformClick, so keyboard sends face the same validation as mouse
    ''' clicks. F7 is skipped when no global spell checker is set.
    ''' </summary>
    Private Sub frmProbeOidCommandDialog_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Name)
                Case Keys.F7
                    If g_SpellCheck IsNot Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnSendCommand.PerformClick()
            End Select
        Catch ex As Exception
            LogEvent("Error at 'frmProbeOidCommandDialog.vb -> frmProbeOidCommandDialog_KeyUp'.  Message: " & ex.Message)
        End Try
    End Sub
End Class
