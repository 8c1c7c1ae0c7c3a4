' Shows a modal folder picker and returns the chosen folders. The submit button stays enabled only
' while at least one folder is selected, and it is re-checked on every selector state change.
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class InitialInvitationDialog
    Public Sub New(ByVal folders As IEnumerable(Of UserFolder))
        InitializeComponent()

        FolderSelector1.Init(folders)

        AddHandler FolderSelector1.StateChanged, AddressOf FolderSelector_StateChanged
        ' The handler is attached after Init, so the state after the initial load is evaluated
        ' here explicitly.
        Call EvaluateSubmitButtonEnabledState()
    End Sub

#Region "Checking properly selected folder"
    Private Sub FolderSelector_StateChanged(sender As Object, e As StateChangedEventArgs)
        Call EvaluateSubmitButtonEnabledState()
    End Sub
#End Region

#Region "Dialog Showing"
    Public Shadows Function ShowDialog() As IEnumerable(Of UserFolder)
        Dim result As DialogResult = MyBase.ShowDialog()
        RemoveHandler FolderSelector1.StateChanged, AddressOf FolderSelector_StateChanged

        If (result = System.Windows.Forms.DialogResult.OK) Then
            Return FolderSelector1.SelectedItems
        End If

        ' Any non-OK result returns an empty sequence rather than Nothing.
        Return Enumerable.Empty(Of UserFolder)()
    End Function
#End Region

    Private Sub EvaluateSubmitButtonEnabledState()
        SubmitButton.Enabled = FolderSelector1.SelectedItems.Any()
    End Sub
End Class
End Namespace
