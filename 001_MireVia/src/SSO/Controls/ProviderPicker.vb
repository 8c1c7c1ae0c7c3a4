Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class ProviderPicker
    Implements ISsoControl

    Private Shared ReadOnly SwitchToLocalPrompt As String =
        String.Format("This will disable your ability to use seamless single sign on between VelriRen products, eliminate your access to Automate cloud based features, and require re-linking any Automate users profiles if you choose to re-enable VelriRen SSO in the future.{0}Are you sure you want to continue?", Environment.NewLine)

    Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        LocalRadio.AutoCheck = False
        ' With AutoCheck off, a click never flips a radio by itself. Radio_Click decides, so a
        ' declined confirmation leaves the selection as it was.
        SsoRadio.AutoCheck = False
    End Sub

    Public Event StateChanged As EventHandler(Of StateChangedEventArgs) Implements ISsoControl.StateChanged
    Private _warnOnLocal As Boolean

    Private Sub Init(config As SsoConfig) Implements ISsoControl.Init
        LocalRadio.Checked = Not config.UseSso
        SsoRadio.Checked = config.UseSso
        ' Set only here, from the loaded config. Switching to SSO in this control and back to
        ' Local does not prompt unless the config already used SSO.
        _warnOnLocal = config.UseSso
    End Sub

    Private Overloads Sub Dispose() Implements IDisposable.Dispose
        ' No cleanup is necessary.
    End Sub

    Private Sub TunnelChanges(Of T)(propertyName As String, propertyValue As T) Implements ISsoControl.TunnelChanges
        ' We have no property setters on our domain - do nothing.
    End Sub

    Private Sub Radio_Click(sender As Object, e As EventArgs) Handles LocalRadio.Click, SsoRadio.Click
        If sender Is SsoRadio Then
            ' Always allow toggling back to SSO
            If Not SsoRadio.Checked Then
                ' Acts only when the state actually changes, so clicking the already selected
                ' radio raises no StateChanged.
                SetCheckStates(False)
            End If
        Else
            ' The user is attempting to switch to Local
            If Not _warnOnLocal Then
                ' No linked users - just do it
                If Not LocalRadio.Checked Then
                    SetCheckStates(True)
                End If
            Else
                ' There are SSO users - give one last confirmation
                Using confirmDialog As New ConfirmationDialog With {
                    .Text = "Disconnect VelriRen SSO",
                    .Prompt = SwitchToLocalPrompt,
                    .Confirmation = "I understand and want to disconnect these users from VelriRen SSO",
                    .OkText = "Disconnect",
                    .CancelText = "Stay Connected"
                }

                ' Only OK switches to Local. Any other result keeps SSO selected.
                If confirmDialog.ShowDialog = DialogResult.OK Then
                    SetCheckStates(True)
                End If
                End Using
            End If
        End If
    End Sub

    Private Sub OnSelectedItemChanged()
        ' The payload is always the SSO state, so True means SSO and False means Local.
        RaiseEvent StateChanged(Me, New StateChangedEventArgs("UseSso", SsoRadio.Checked))
    End Sub

    Private Async Sub SetCheckStates(useLocal As Boolean)
        ' Allow the check state to revert to the previous state inorder for us to track it.
        LocalRadio.Checked = useLocal
        SsoRadio.Checked = Not useLocal

        ' StateChanged is raised on a later message-loop turn, after the click handler has
        ' returned and both radios hold their new values.
        Await Task.Yield

        ' Update UserControlBinder
        OnSelectedItemChanged()
    End Sub
End Class
End Namespace
