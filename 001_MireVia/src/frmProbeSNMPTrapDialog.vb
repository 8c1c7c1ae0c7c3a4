''' <summary>
''' Adds (trap id 0) or edits an SNMP trap rule of a probe computer (snmptraps): name, source
''' address, OID, comparison and result, the generic/specific trap checks, evaluation order, alert
''' template and alert message. OK saves the row.
''' </summary>
Public Class frmProbeSNMPTrapDialog
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_TrapID As Integer
    Private ReadOnly m_ComputerID As Integer
    Private ReadOnly m_Fields As New Dictionary(Of String, TextBox)
    Friend WithEvents cbxAlertTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ' The editable text columns of snmptraps, in display order, with their captions.
    Private Shared ReadOnly Columns As String(,) = {{"Name", "Name"}, {"IPAddress", "Source Address"}, {"OID", "OID"}, {"Comparor", "Comparison"}, {"Result", "Result"}, {"GenericCompare", "Generic Compare"}, {"GenericResult", "Generic Result"}, {"SpecificCompare", "Specific Compare"}, {"SpecificResult", "Specific Result"}, {"EvaluationOrder", "Evaluation Order"}, {"AlertMessage", "Alert Message"}}

    Public Sub New(ByVal trapID As Integer, ByVal computerID As Integer)
        MyBase.New()
        m_TrapID = trapID
        m_ComputerID = computerID
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxAlertTemplate = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Dim y As Integer = 12
        For i As Integer = 0 To Columns.GetLength(0) - 1
            Me.Controls.Add(New System.Windows.Forms.Label With {.Text = Columns(i, 1), .Location = New System.Drawing.Point(12, y + 3), .Size = New System.Drawing.Size(110, 20)})
            Dim box As New System.Windows.Forms.TextBox With {.Name = "txt" & Columns(i, 0), .Location = New System.Drawing.Point(130, y), .Size = New System.Drawing.Size(300, 20)}
            m_Fields(Columns(i, 0)) = box
            Me.Controls.Add(box)
            y += 26
        Next
        Me.Controls.Add(New System.Windows.Forms.Label With {.Text = "Alert Template", .Location = New System.Drawing.Point(12, y + 3), .Size = New System.Drawing.Size(110, 20)})
        Me.cbxAlertTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAlertTemplate.Location = New System.Drawing.Point(130, y)
        Me.cbxAlertTemplate.Name = "cbxAlertTemplate"
        Me.cbxAlertTemplate.Size = New System.Drawing.Size(300, 21)
        Me.btnOK.Location = New System.Drawing.Point(274, y + 34)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(355, y + 34)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(442, y + 70)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbxAlertTemplate, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmProbeSNMPTrapDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SNMP Trap"
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmProbeSNMPTrapDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Using ds As DataSet = objdbfrm.ExecuteDataTable("SELECT Name, AlertActionID FROM alerttemplate ORDER BY Name")
            cbxAlertTemplate.Items.Add("(None)" & ChrW(0) & "0")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    cbxAlertTemplate.Items.Add(row("Name").ToString() & ChrW(0) & row("AlertActionID").ToString())
                Next
            End If
        End Using
        ModCombos(Me)
        cbxAlertTemplate.SelectedIndex = 0
        If m_TrapID <= 0 Then
            Me.Text = "New SNMP Trap"
            m_Fields("EvaluationOrder").Text = "0"
            Exit Sub
        End If
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT * FROM snmptraps WHERE TrapID=@id"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_TrapID.ToString()))
        Dim trap As DataSet = objdbfrm.ParameterizedQuery(query)
        If trap Is Nothing OrElse trap.Tables.Count = 0 OrElse trap.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = trap.Tables(0).Rows(0)
        For Each field As KeyValuePair(Of String, TextBox) In m_Fields
            field.Value.Text = Convert.ToString(r(field.Key))
        Next
        cbxAlertTemplate.SelectedIndex = Math.Max(0, FindInCombo(cbxAlertTemplate, CInt(r("AlertActionID")), 0))
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            Dim names As New List(Of String)
            For Each field As KeyValuePair(Of String, TextBox) In m_Fields
                names.Add(field.Key)
                Dim value As String = field.Value.Text
                If field.Key = "Comparor" OrElse field.Key = "GenericCompare" OrElse field.Key = "SpecificCompare" OrElse field.Key = "EvaluationOrder" Then value = CInt(Val(value)).ToString()
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@" & field.Key, value))
            Next
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@AlertActionID", GetIDFromCombo(cbxAlertTemplate).ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@ComputerID", m_ComputerID.ToString()))
            If m_TrapID > 0 Then
                query.Query = "UPDATE snmptraps SET " & String.Join(", ", names.Select(Function(n) "`" & n & "`=@" & n)) & ", AlertActionID=@AlertActionID WHERE TrapID=@TrapID"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@TrapID", m_TrapID.ToString()))
            Else
                query.Query = "INSERT INTO snmptraps (" & String.Join(", ", names.Select(Function(n) "`" & n & "`")) & ", AlertActionID, ComputerID) VALUES (" & String.Join(", ", names.Select(Function(n) "@" & n)) & ", @AlertActionID, @ComputerID)"
            End If
            objdbfrm.ParameterizedNonQuery(query)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show("The trap could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
