' Builds the pages of a DevExpress wizard that creates a monitor for either a whole group or one
' device. The constructor stores the target, an OID callback and a database connection for the
' handlers to use later. GetSNMPChecks keeps one growing table of SNMP check rows in _SNMPdata and
' goes to the database only for a group, manufacturer and model combination that has no cached
' rows yet. The PageValidating handlers stop forward moves until the page's inputs parse. F2 opens
' the replacements list for the text boxes listed in the handlers, and Load adds the comparer
' control's data box to that handling.
Imports EvvaLinCommon
Imports EvvaLin.Interfaces

Partial Public Class NewDeviceMonitorWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to the constructor as mode and kept in GroupMode; the explicit values fix 0 for one
    ''' device and 1 for a group.
    ''' </summary>
    Public Enum GroupModeType
        Individual = 0
        [Group] = 1
    End Enum

    ''' <summary>
    ''' The wizard for a new monitor of a group (mode Group) or of one device (mode Individual):
    ''' groupId is the group the monitor goes to, id the group or device it checks; getOid reads
    ''' the OID picked in the SNMP browser, db is where the SNMP checks are read.
    ''' </summary>
    Public Sub New(groupId As Integer, mode As GroupModeType, id As Integer, getOid As Func(Of String), db As IEvvaLinConnection)
        InitializeComponent()
        ' InitializeComponent has already run, so the designer controls exist; these values are
        ' only stored here and are used by the handlers below.
        Me.groupID = groupId
        GroupMode = mode
        _targetId = id
        _getOidFunc = getOid
        _db = db
    End Sub

    ''' <summary>
    ''' Holds the constructor's id argument.
    ''' </summary>
    Private _targetId As Integer

#Region "SNMP Configure Page routines"


    ''' <summary>
    ''' Returns the distinct Check names for one group, manufacturer and model. Any exception gives
    ''' back a one-element array holding an empty string instead of raising.
    ''' </summary>
    Private Function GetSNMPChecks(ByVal group As String, ByVal manufacturer As String, ByVal model As String) As String()
        Try
            Dim q As New ParameterizedQuery() With {
            .Query = "SELECT ID,`Group`,Manufacturer,Model,`Check`,OID,Comparor,Result FROM snmpChecks WHERE `Group`=@group AND Manufacturer=@manufacturer AND Model=@model"
        }
            ' Binding the three values as parameters keeps them out of the SQL text.
            q.Parameters = {New QueryParameter("@group", group), New QueryParameter("@manufacturer", manufacturer), New QueryParameter("@model", model)}
            ' The first call fills the cache straight from the query, and later calls add to it.
            If _SNMPdata Is Nothing Then
                Using [set] = _db.ExecuteQuery(q)
                    _SNMPdata = [set].Tables(0)
                End Using
            ElseIf _SNMPdata.Select($"Group='{group.Replace("'", "''")}' AND Manufacturer='{manufacturer.Replace("'", "''")}' AND Model='{model.Replace("'", "''")}'").Length = 0 Then
                ' This runs only when the cache has no row for this exact combination, so a
                ' combination that already has rows is not queried again; Merge adds the new rows
                ' to the existing table.
                Using [set] = _db.ExecuteQuery(q)
                    _SNMPdata.Merge([set].Tables(0))
                End Using
            End If

            ' DataTable.Select takes a filter expression, so single quotes are doubled inside the
            ' literals; for example, O'Neil becomes 'O''Neil'. Distinct folds repeats, so two rows
            ' with Check "CPU" yield one entry.
            Dim rows = _SNMPdata.Select($"Group='{group.Replace("'", "''")}' AND Manufacturer='{manufacturer.Replace("'", "''")}' AND Model='{model.Replace("'", "''")}'").Select(Function(r) r.Item("Check").ToString()).Distinct()
            Return rows.ToArray()
        Catch
            Return {""}
        End Try
    End Function

    Private Sub OIDLookupLinkLabel_LinkClicked _
        (ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
        Handles OIDLookupLinkLabel.LinkClicked
        ' Whatever the supplied callback returns replaces the OID text.
        SNMPOIDTextBox.Text = _getOidFunc.Invoke()
    End Sub

    ''' <summary>
    ''' Checks run only when moving forward, so Back always passes. Check types other than TCP, UDP
    ''' and WBEM are not checked here.
    ''' </summary>
    Private Sub ConfigurationPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles ConfigurationPage.PageValidating
        Select Case __CheckType
            Case modEnums.Actions.NetworkTcp, modEnums.Actions.NetworkUdp
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    Dim i As Integer
                    ' Only an Integer from 1 to 65535 passes.
                    If Integer.TryParse(PortCombo.Text, i) AndAlso i >= 1 AndAlso i <= 65535 Then
                        e.Valid = True
                    Else
                        e.Valid = False
                        e.ErrorText = "Enter a valid port"
                    End If
                End If
            Case modEnums.Actions.NetworkWbem
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    ' Both boxes only need to be non-empty; a box holding only spaces still
                    ' passes.
                    If NamespaceTextbox.Text <> "" AndAlso ConfigurationSendTextBox.Text <> "" Then
                        e.Valid = True
                    Else
                        e.Valid = False
                        e.ErrorText = "Enter a namespace and query text"
                    End If
                End If
        End Select
    End Sub

    Private Sub NameAndSummaryPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles NameAndSummaryPage.PageValidating
        ' Valid starts as True, so Back and any non-empty name pass.
        e.Valid = True
        If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            If MonitorNameTextbox.Text = "" Then
                e.Valid = False
                e.ErrorText = "Missing Monitor Name"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets nothing on e.
    ''' </summary>
    Private Sub ComparisonPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles ComparisonPage.PageValidating
    End Sub

    Private Sub SNMPConfigurationPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles SNMPConfigurationPage.PageValidating
        If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
            If SNMPOIDTextBox.Text <> "" Then
                ' Every dot-separated part must parse as an Integer. "1.3.6.1.2.1.1.3.0" passes,
                ' "1.3.x" fails at "x", and a leading or trailing dot leaves an empty part that
                ' fails. Trim removes only the outer spaces.
                Dim oids() As String = SNMPOIDTextBox.Text.Trim.Split("."c)
                Dim i As Integer
                Dim s As String
                For Each s In oids
                    If Not Integer.TryParse(s, i) Then
                        e.Valid = False
                        e.ErrorText = "Enter a valid OID"
                        ' The first bad part is enough to fail, so the loop stops there.
                        Exit For
                    End If
                Next s
            Else
                e.Valid = False
                e.ErrorText = "Enter a valid OID"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles three designer text boxes plus the comparer's txtDataIN, which Load attaches. The
    ''' pressed box is passed as the target.
    ''' </summary>
    Private Sub ConfigurationSendTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles ConfigurationSendTextBox.KeyUp, SubjectSuccessTextbox.KeyUp, MessageSuccessTextbox.KeyUp
        ' The TypeOf test keeps non-TextBox senders from reaching ShowReplacements.
        If e.KeyValue = Keys.F2 AndAlso TypeOf sender Is TextBox Then
            'F2 Pressed
            modUtil.ShowReplacements(Me.FindForm, "", 0, -1, sender)
            ' Marks the key as handled after the list is shown.
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Keyboard Shortcuts"
    ''' <summary>
    ''' Handles keys at form level: F1 opens help under the form's name, F2 picks a replacements
    ''' call from the active control's name, and F7 runs the spell check when g_SpellCheck is set.
    ''' The other function keys do nothing, and the empty Catch swallows any error, such as a
    ''' missing active control.
    ''' </summary>
    Private Sub NewDeviceMonitorWizard_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F2
                    If Me.ActiveControl.Name = "SubjectSuccessTextbox" Or Me.ActiveControl.Name = "MessageSuccessTextbox" Or Me.ActiveControl.Name = "SubjectFailureTextBox" Or Me.ActiveControl.Name = "MessageFailureTextbox" Then
                        ShowReplacements(Me, "", 0, -1, Nothing)
                    ElseIf Me.ActiveControl.Name = "ConfigurationSendTextBox" Then 'SNMP
                        ShowReplacements(Me, "", 0, -1, Nothing)
                    ElseIf Me.ActiveControl.Name = "UcComparerData" AndAlso DirectCast(Me.ActiveControl, ucComparerData).ActiveControl.Name = "txtDataIN" Then
                        ShowReplacements(Me, "", 0, -1, DirectCast(Me.ActiveControl, ucComparerData).txtDataIN)
                    End If
                Case Keys.F3
                Case Keys.F4
                Case Keys.F5
                Case Keys.F6
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                Case Keys.F9
                Case Keys.F10
                Case Keys.F11
                Case Keys.F12
            End Select
        Catch : End Try
    End Sub
#End Region

    Private Sub NewDeviceMonitorWizard_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Keeps the wizard's buttons from being wired to Enter and Escape on the form.
        WizardControl1.UseAcceptButton = False
        WizardControl1.UseCancelButton = False

        ' txtDataIN sits inside the user control, out of reach of a Handles clause, so it is
        ' attached at runtime to get the same F2 behaviour.
        AddHandler UcComparerData1.txtDataIN.KeyUp, AddressOf ConfigurationSendTextBox_KeyUp
    End Sub


End Class
