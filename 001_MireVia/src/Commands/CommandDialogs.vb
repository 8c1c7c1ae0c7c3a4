' Shared confirmation prompts for destructive commands, each taking the command parameter and
' returning True only when the user confirms. Every prompt goes through one window service
' instance held in a shared field, and the public functions match the Object-to-Boolean shape that
' is passed with AddressOf into ValidationCommand constructors. DeleteUser is the only one that
' reads its parameter, refusing deletion of the logged-in account before any confirmation is
' asked.
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Commands
    Public NotInheritable Class CommandDialogs
        ''' <summary>
        ''' The private constructor blocks instantiation, so the class is used only through its
        ''' shared members.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Created once when the type is initialised, so all prompts and the public property share
        ''' the same service instance.
        ''' </summary>
        Private Shared _windowService As IWindowService = New IxbeDor.Services.WindowService.WindowService()

        Public Shared ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' The parameter is not read; the answer comes straight from ActionableResult, given the
        ''' message, the title and an action word.
        ''' </summary>
        Public Shared Function DeleteRetiredAssets(ByVal param As Object) As Boolean
            Return _windowService.ActionableResult(
                "Are you sure you want to delete the selected retired asset(s)?", "Confirm Delete", "DELETE")
        End Function

        Public Shared Function IgnoreSelectedDevices(ByVal param As Object) As Boolean
            ' The {0} placeholder appears twice and both are filled with vbCrLf, giving a blank
            ' line between the two sentences.
            Dim prompt As String =
                    String.Format(
                    "Are you sure you want to ignore the selected device(s)?{0}{0}Ignoring will delete the device and the probe will not detect the device again.",
                    vbCrLf)
            Return _windowService.ActionableResult(prompt, "Confirm Ignore", "IGNORE")
        End Function

        Public Shared Function RestoreRetiredAssets(ByVal param As Object) As Boolean
            Return _windowService.ActionableResult(
                "Are you sure you want to restore the selected retired asset(s)?", "Confirm Restore", "RESTORE")
        End Function

        Public Shared Function UninstallRemoteAgents(ByVal param As Object) As Boolean
            Return _windowService.ActionableResult(
                "Uninstall the remote agent(s)?", "Confirm Uninstall", "UNINSTALL")
        End Function

        Public Shared Function DeleteUserFolder(ByVal param As Object) As Boolean
            Return _windowService.ActionableResult(
                "Are you sure you want to delete the selected user folder?", "Confirm Delete", "DELETE")
        End Function

        Public Shared Function DeleteUser(ByVal param As Object) As Boolean
            ' The id stays 0 when the parameter is not an Integer, a User, or a collection of
            ' exactly one User, and the self-delete check below is then skipped.
            Dim user As Integer = 0
            If TypeOf param Is Integer Then
                user = CInt(param)
            ElseIf TypeOf param Is EvvaLin.Models.User Then
                user = Convert.ToInt32(CType(param, EvvaLin.Models.User).Id)
            ElseIf TypeOf param Is IEnumerable(Of EvvaLin.Models.User) AndAlso DirectCast(param, IEnumerable(Of EvvaLin.Models.User)).Count = 1 Then
                user = Convert.ToInt32(DirectCast(param, IEnumerable(Of EvvaLin.Models.User)).FirstOrDefault.Id)
            End If

            ' The check applies only for a positive id that equals the logged-in UserID; it shows
            ' an OK-only notice and returns False, so no confirmation is asked.
            If user > 0 AndAlso g_Permissions.User.UserID = user Then
                _windowService.ShowDialog("Unable to delete this user as it is the account you are logged in as. Please log out and request that your system administrator delete your account.", "Unable to Delete User", DialogButtons.Ok)
                Return False
            End If

            ' Environment.NewLine splits the question onto two lines.
            Return _windowService.ActionableResult(
                String.Format("Are you sure you want to delete the selected{0}user(s)?", Environment.NewLine),
                "Confirm Delete", "DELETE")
        End Function

        Public Shared Function DeleteNetworkDevice(ByVal param As Object) As Boolean
            Return _windowService.ActionableResult(
                "Are you sure you want to delete the selected network devices? Deleting will remove the devices from the system until the probe redetects the devices.",
                "Confirm Delete", "DELETE")
        End Function

        Private Shared Function YesNoPrompt(ByVal prompt As String, ByVal title As String) As Boolean
            ' True only for Yes; No or closing the dialog gives False.
            Return WindowService.ShowDialog(prompt, title, DialogButtons.YesNo) = DialogResult.Yes
        End Function

        Private Shared Function OkCancelPrompt(ByVal prompt As String, ByVal title As String) As Boolean
            ' True only when the dialog returns OK.
            Return WindowService.ShowDialog(prompt, title, DialogButtons.OkCancel) = DialogResult.OK
        End Function

        Private Shared Function ButtonProviderPrompt(
            ByVal prompt As String, ByVal title As String, ByVal buttonProvider As IDialogButtonProvider) As Boolean
            Dim result As DialogResult = WindowService.ShowDialog(prompt, title, buttonProvider)
            ' Either OK or Yes counts as confirmation, so the result is True whichever affirmative
            ' button the provider supplies.
            If result = DialogResult.OK Or
               result = DialogResult.Yes Then
                Return True
            End If
            Return False
        End Function
    End Class
End Namespace
