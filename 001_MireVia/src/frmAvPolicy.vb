''' <summary>
''' An anti-virus template policy (AntiVirusTemplatePolicy): its name. -1 creates a new one; on
''' OK the saved policy goes back to the caller in Tag (a clsGenericDataHolder with Id and Name).
''' </summary>
Public Class frmAvPolicy
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private m_PolicyID As Integer

    Public Sub New(ByVal policyID As Integer)
        MyBase.New()
        InitializeComponent()
        m_PolicyID = policyID
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Size = New System.Drawing.Size(80, 20)
        Me.lblName.Text = "Policy Name"
        Me.txtName.Location = New System.Drawing.Point(100, 12)
        Me.txtName.MaxLength = 255
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(260, 20)
        Me.btnOK.Location = New System.Drawing.Point(204, 44)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 44)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(372, 80)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmAvPolicy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Anti-Virus Policy"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub frmAvPolicy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If m_PolicyID > 0 Then
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Name FROM AntiVirusTemplatePolicy WHERE TemplatePolicyId=@id"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_PolicyID.ToString()))
            txtName.Text = objdbfrm.ParameterizedScalar(query, "")
        Else
            Me.Text = "New Anti-Virus Policy"
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim name As String = txtName.Text.Trim()
        If name.Length = 0 Then
            MsgBox("You must enter a name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery3
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", name))
            If m_PolicyID > 0 Then
                query.Query = "UPDATE AntiVirusTemplatePolicy SET Name=@name WHERE TemplatePolicyId=@id"
                query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", m_PolicyID.ToString()))
                objdbfrm.ParameterizedNonQuery(query)
            Else
                query.Query = "INSERT INTO AntiVirusTemplatePolicy (Name) VALUES (@name); SELECT LAST_INSERT_ID();"
                m_PolicyID = CInt(Val(objdbfrm.ParameterizedScalar(query, "0")))
            End If
            Me.Tag = New clsGenericDataHolder With {.Id = m_PolicyID, .Name = name}
            Me.DialogResult = DialogResult.OK
            If Not Me.Modal Then Me.Close()
        Catch ex As Exception
            MessageBox.Show("The policy could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not Me.Modal Then Me.Close()
    End Sub

End Class
