' Modal dialog that collects folders and a token, returning the chosen folders only on OK.
' Folder-selection changes and token edits both rerun EvaluateEnabledStates, which decides which
' inputs are enabled.
Imports System.Windows.Forms

Namespace SSO.Controls
Public Class NewInvitationDialog
    Sub New(folders As IEnumerable(Of SSO.DomainModels.UserFolder))
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        FolderSelector1.Init(folders)
        AddHandler FolderSelector1.StateChanged, AddressOf FolderSelector_StateChanged

        EvaluateEnabledStates()
    End Sub

    ''' <summary>
    ''' Returns the selected folders rather than a DialogResult; any non-OK result yields an empty
    ''' sequence, never Nothing.
    ''' </summary>
    Public Function ShowDialog() As IEnumerable(Of SSO.DomainModels.UserFolder)
        Dim result As DialogResult = MyBase.ShowDialog()
        RemoveHandler FolderSelector1.StateChanged, AddressOf FolderSelector_StateChanged

        If result = System.Windows.Forms.DialogResult.OK Then
            Return FolderSelector1.SelectedItems
        Else
            Return Enumerable.Empty(Of SSO.DomainModels.UserFolder)
        End If
    End Function

    Private Sub FolderSelector_StateChanged(sender As Object, e As Helpers.StateChangedEventArgs)
        EvaluateEnabledStates()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://portal.example/settings/registrationToken")
    End Sub

    Private Sub TokenTextBox_TextChanged(sender As Object, e As EventArgs) Handles TokenTextBox.TextChanged
        EvaluateEnabledStates()
    End Sub

    Private Sub EvaluateEnabledStates()
        Dim hasSelection As Boolean = FolderSelector1.SelectedItems.Any

        TokenTextBox.Enabled = hasSelection
        ' Example: one folder with an empty token enables the token box but not submit; with no
        ' folder, both stay disabled whatever the text.
        SubmitButton.Enabled = hasSelection AndAlso TokenTextBox.Text.Length > 0
    End Sub
End Class
End Namespace
