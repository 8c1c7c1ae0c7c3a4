''' <summary>
''' Picks a role definition to apply to a computer by hand. On OK, Tag holds the chosen role as a
''' RoleDefinitionControlViewModel.DetectedRole, the role the override table's repository takes
''' (frmRoleDetectionOverrides writes it there).
''' </summary>
Public Class frmAddRoleOverride
    Inherits System.Windows.Forms.Form

    Private ReadOnly _compId As Integer
    Friend WithEvents lstRoles As ListBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Private pnlButtons As Panel

    Public Sub New(argCompId As Integer)
        _compId = argCompId
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        lstRoles = New ListBox With {.Dock = DockStyle.Fill, .Name = "lstRoles", .IntegralHeight = False}
        btnOK = New Button With {.Text = "OK", .Dock = DockStyle.Right, .Width = 80, .Name = "btnOK", .Enabled = False}
        btnCancel = New Button With {.Text = "Cancel", .Dock = DockStyle.Right, .Width = 80, .Name = "btnCancel", .DialogResult = DialogResult.Cancel}
        pnlButtons = New Panel With {.Dock = DockStyle.Bottom, .Height = 30, .Padding = New Padding(3)}
        pnlButtons.Controls.Add(btnOK)
        pnlButtons.Controls.Add(btnCancel)
        Controls.Add(lstRoles)
        Controls.Add(pnlButtons)
        AcceptButton = btnOK
        CancelButton = btnCancel
        ClientSize = New Size(320, 360)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.CenterParent
        Text = "Add Role Override"
    End Sub

    ' Lists the role definitions not yet applied by hand to this computer.
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT RoleDefinitionId, RoleName FROM roledefinitions WHERE RoleDefinitionId NOT IN (SELECT RoleDefinitionId FROM computerroledefinitions WHERE ComputerID=@cid AND Type=1) ORDER BY RoleName"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@cid", _compId.ToString()))
            Dim ds As DataSet = objdbfrm.ParameterizedQuery(query)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    lstRoles.Items.Add(New RoleDefinitionControlViewModel.DetectedRole With {.RoleDefinitionId = CInt(dr("RoleDefinitionId")), .RoleName = dr("RoleName").ToString(), .Type = 1})
                Next
            End If
        Catch ex As Exception
            LogEvent(String.Format("Error loading role definitions for computer {0} : {1}", _compId, ex.Message))
        End Try
    End Sub

    Private Sub lstRoles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRoles.SelectedIndexChanged
        btnOK.Enabled = lstRoles.SelectedItem IsNot Nothing
    End Sub

    Private Sub lstRoles_DoubleClick(sender As Object, e As EventArgs) Handles lstRoles.DoubleClick
        If lstRoles.SelectedItem IsNot Nothing Then btnOK.PerformClick()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If lstRoles.SelectedItem Is Nothing Then Return
        Tag = lstRoles.SelectedItem
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
