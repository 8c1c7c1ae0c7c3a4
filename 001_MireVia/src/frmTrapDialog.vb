' Lets the user add or edit one SNMP trap or Syslog event rule for a computer and writes it to the
' database. The constructor records the trap ID, computer ID and mode. Load borrows the shared
' connection, fills the comparison list, shows the panels for the mode and, for an existing trap,
' copies its row into the controls. Save builds an UPDATE or INSERT from the same controls,
' undoing the conversions Load applied. It then sets DialogResult to Yes and closes.
Imports EvvaLin.Data

Public Class frmTrapDialog
    ''' <summary>
    ''' Zero or less means a new record. A positive value picks the row by TrapID and makes Save
    ''' update it instead of inserting.
    ''' </summary>
    Dim m_TrapID As Integer
    Dim m_ComputerID As Integer
    Private mtip As New ToolTip
    ''' <summary>
    ''' Load treats 1 as SNMP and any other value as Syslog. Save builds a statement only for 1
    ''' (SNMPTraps) and 2 (syslogtraps).
    ''' </summary>
    Dim m_Mode As Integer
    Private objdb As db

    Public Sub New(ByVal TrapID As Integer, ByVal ComputerID As Integer, ByVal Mode As Integer)
        InitializeComponent()
        m_TrapID = TrapID
        m_ComputerID = ComputerID
        m_Mode = Mode
        Call ModCombos(Me)
    End Sub

    ''' <summary>
    ''' With trap 0, computer 0 and mode 0, Load shows the Syslog layout with the new-trap defaults.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_TrapID = 0
        m_ComputerID = 0
        m_Mode = 0
        Call ModCombos(Me)
    End Sub

    Private Sub frmTrapDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

    Private Sub frmTrapDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        m_TrapID = Nothing
        m_ComputerID = Nothing
        mtip.Dispose()
        mtip = Nothing
        m_Mode = Nothing
        objdb = Nothing
    End Sub

    Private Sub frmTrapDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intList As Integer

        ' The connection comes from the shared objdbfrm. Without it, Load returns before filling
        ' any list, and Save does nothing.
        If Not objdbfrm Is Nothing Then
            objdb = objdbfrm
        End If

        If objdb Is Nothing Then Exit Sub

        UcAlertTemplateSelector1.Visible = True
        pnlAlertMessage.Visible = True

        Height = 500

        Try
            ' Comparor names are added in the order GetValues returns them. The stored value is
            ' the list position plus one, so the first entry is saved as 1.
            Dim arry As System.Array = System.Enum.GetValues(GetType(Comparors))
            ' Copy all values to listbox
            For intList = arry.GetLowerBound(0) To arry.GetUpperBound(0)
                cbxComparor.Items.Add(System.Enum.GetName(GetType(Comparors), arry.GetValue(intList)))
            Next intList
            arry = Nothing
        Catch ex As Exception
        End Try

        ' These defaults are set before any row is read, so a new trap starts on the first entry
        ' of each list.
        cbxComparor.SelectedIndex = 0
        cbxFacility.SelectedIndex = 0
        cbxSeverity.SelectedIndex = 0

        If m_TrapID > 0 Then
            btnSave.Text = "Save"
        Else
            btnSave.Text = "Add"
        End If
        Dim sSQL As String

        If m_Mode = 1 Then
            ' SNMP Trap
            pnlSyslog1.Visible = False
            pnlSyslog2.Visible = False
            pnlSNMP.Visible = True
            Me.Text = "SNMP Trap"
            sSQL = "Select Name,IPAddress,Comparor,Result,OID,AlertActionID,AlertMessage From SNMPTraps Where TrapID=" & m_TrapID

        Else
            pnlSNMP.Visible = False
            pnlSyslog1.Visible = True
            pnlSyslog2.Visible = True
            Me.Text = "Syslog Event"
            sSQL = "Select Name,IPAddress,Comparor,Result,Facility,Severity,AlertActionID,AlertMessage From SyslogTraps Where TrapID=" & m_TrapID
        End If

        If m_TrapID > 0 Then
            Dim ds As DataSet = objdb.ExecuteDataTable(sSQL)
            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' If more than one row matched, each later row overwrites the controls, so the
                    ' last one is shown.
                    For Each dr As DataRow In ds.Tables(0).Rows
                        txtName.Text = dr(0).ToString
                        ' Save stores the address in pattern form, and these plain text
                        ' replacements turn it back into the wildcard form the user types. For
                        ' example, "10\.0\.\d+\.1" is shown as "10.0.*.1".
                        txtIPAddress.Text = dr(1).ToString.Replace("\d+", "*").Replace("\.", ".")
                        cbxComparor.SelectedIndex = CInt(dr(2)) - 1
                        txtResult.Text = dr(3).ToString

                        If m_Mode <> 1 Then
                            ' Facility and Severity are stored as the list index minus one. A
                            ' stored 2 selects index 3, and Save subtracts one again.
                            cbxFacility.SelectedIndex = CInt(dr(4)) + 1
                            cbxSeverity.SelectedIndex = CInt(dr(5)) + 1
                            ' The Syslog query puts Facility and Severity at positions 4 and 5, so
                            ' the template and message sit at 6 and 7. The SNMP query puts OID at
                            ' 4 instead.
                            UcAlertTemplateSelector1.AlertTemplateID = dr(6)
                            txtAlertMessage.Text = dr(7).ToString
                        Else
                            txtOID.Text = dr(4).ToString
                            UcAlertTemplateSelector1.AlertTemplateID = dr(5)
                            txtAlertMessage.Text = dr(6).ToString
                        End If

                    Next
                    ds.Dispose()
                End If
            End If
            ds = Nothing
        Else
            ' A new trap starts with a placeholder name and the all-zero address.
            txtName.Text = "New Trap"
            txtIPAddress.Text = "0.0.0.0"
        End If
        sSQL = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If objdb Is Nothing Then Exit Sub
        Try
            Dim sSQL As String
            Select Case m_Mode
                Case 1
                    ' SNMP Trap
                    If m_TrapID > 0 Then
                        ' No literal comma follows most CheckString calls. The text passed as the
                        ' second argument is what joins each value to the next part of the
                        ' statement, so changing it changes the SQL. Before saving, "*" becomes
                        ' "\d+" and "." becomes "\.".
                        sSQL = "Update SNMPTraps Set IPAddress=" & modDBaseHelper.CheckString(txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\."), ",", True) & "OID=" & modDBaseHelper.CheckString(txtOID.Text, ",", True) & "Comparor=" & cbxComparor.SelectedIndex + 1 & ",Result=" & modDBaseHelper.CheckString(txtResult.Text, ",", True) & "Name=" & modDBaseHelper.CheckString(txtName.Text, ",", True) & "AlertActionID=" & UcAlertTemplateSelector1.AlertTemplateID & ", AlertMessage=" & modDBaseHelper.CheckString(txtAlertMessage.Text, " ", True) & " Where TrapID=" & m_TrapID
                    Else
                        sSQL = "INSERT into SNMPTraps (ComputerID,IPAddress,Comparor,Result,Name,OID,AlertActionID,AlertMessage) Values(" & m_ComputerID & "," & modDBaseHelper.CheckString(txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\."), ",", True) & cbxComparor.SelectedIndex + 1 & "," & modDBaseHelper.CheckString(txtResult.Text, ",", True) & modDBaseHelper.CheckString(txtName.Text, ",", True) & modDBaseHelper.CheckString(txtOID.Text, ",", True) & UcAlertTemplateSelector1.AlertTemplateID & "," & modDBaseHelper.CheckString(txtAlertMessage.Text, ");", True)
                    End If
                    ' A negative count is raised as an exception, so the Catch below reports it
                    ' instead of the dialog closing as saved.
                    If objdb.Execute(sSQL) < 0 Then Throw New Exception("The database did not accept the change.")
                Case 2
                    ' Syslog Event
                    If m_TrapID > 0 Then
                        ' Subtracting one here mirrors the plus one that Load applies to Facility
                        ' and Severity.
                        sSQL = "Update syslogtraps Set IPAddress=" & modDBaseHelper.CheckString(txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\."), ",", True) & "Comparor=" & cbxComparor.SelectedIndex + 1 & ",Facility=" & cbxFacility.SelectedIndex - 1 & ",Severity=" & cbxSeverity.SelectedIndex - 1 & ",Result=" & modDBaseHelper.CheckString(txtResult.Text, ",", True) & "Name=" & modDBaseHelper.CheckString(txtName.Text, ",", True) & "AlertActionID=" & UcAlertTemplateSelector1.AlertTemplateID & ", AlertMessage=" & modDBaseHelper.CheckString(txtAlertMessage.Text, " ", True) & " Where TrapID=" & m_TrapID
                    Else
                        sSQL = "INSERT into syslogtraps (ComputerID,IPAddress,Comparor,Result,Facility,Severity,Name,AlertActionID,AlertMessage) Values(" & m_ComputerID & "," & modDBaseHelper.CheckString(txtIPAddress.Text.Replace("*", "\d+").Replace(".", "\."), ",", True) & cbxComparor.SelectedIndex + 1 & "," & modDBaseHelper.CheckString(txtResult.Text, ",", True) & cbxFacility.SelectedIndex - 1 & "," & cbxSeverity.SelectedIndex - 1 & "," & modDBaseHelper.CheckString(txtName.Text, ",", True) & UcAlertTemplateSelector1.AlertTemplateID & "," & modDBaseHelper.CheckString(txtAlertMessage.Text, ");", True)
                    End If
                    If objdb.Execute(sSQL) < 0 Then Throw New Exception("The database did not accept the change.")
            End Select
            sSQL = Nothing
            ' Reached only when the statement ran, so callers can test for Yes to know it did.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Catch ex As Exception
            ' Exit Sub skips Close and leaves DialogResult at Yes only if it was already set, so
            ' the user's input stays in the dialog for correction.
            MsgBox("Error saving the trap: " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        Me.Close()
    End Sub

    ''' <summary>
    ''' F6 saves, F8 cancels, F7 spell-checks, F1 opens help and F12 searches. Any exception from
    ''' these shortcuts is discarded so the dialog stays open.
    ''' </summary>
    Private Sub frmTimerDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then g_SpellCheck.SpellCheck(Me)
                Case Keys.F8
                    btnCancel.PerformClick()
                Case Keys.F6
                    btnSave.PerformClick()
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F12
                    Call Search(Me)
            End Select
        Catch
        End Try
    End Sub
End Class
