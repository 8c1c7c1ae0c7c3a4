' A Windows Forms control that shows an existing single sign-on configuration and lets the user
' save it, cancel edits or send account invitations. Init fills the buttons and label from the
' SsoConfig, hands the config to the embedded common control and records which user folders were
' enabled at load. Each StateChanged from that child copies the value into the shared ConfigState
' and enables Save and Cancel. Save and Cancel both end by raising ReloadRequested, so the host
' rebuilds the control. Init must run before any handler that reads the state.
Imports System.ComponentModel
Imports System.Text
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class MaintainConfig
    Implements ISsoConfigControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' State key for the folders that were enabled at load. AttemptSave compares the current
    ''' folders against it to find which were switched off or on.
    ''' </summary>
    Private Const InitialEnabledFoldersKey As String = "InitialEnabledFolders"

    Private _canSave As Boolean
    Private _canCancel As Boolean
    Private _pendingUsersCount As Integer
    Private _invitedUsersCount As Integer
    Private _registrationDate As Date
    Private _access As DatabaseAccess
    Private _state As ConfigState
    Private _httpHelper As HttpHelper

    Event ReloadRequested As EventHandler Implements ISsoConfigControl.ReloadRequested
    Event StateChanged As EventHandler(Of StateChangedEventArgs) Implements ISsoControl.StateChanged
    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Sub New()
        InitializeComponent()

        ' These bindings follow CanSave and CanCancel because their setters raise PropertyChanged.
        ' Both start False, so the buttons stay disabled until the child reports a change.
        SaveButton.DataBindings.Add("Enabled", Me, "CanSave")
        CancelButton.DataBindings.Add("Enabled", Me, "CanCancel")

        Dock = DockStyle.Fill
    End Sub

    Public Property CanSave As Boolean Implements ISsoConfigControl.CanSave
        Get
            Return _canSave
        End Get
        Private Set(value As Boolean)
            _canSave = value
            NotifySave()
        End Set
    End Property

    Public Property CanCancel As Boolean Implements ISsoConfigControl.CanCancel
        Get
            Return _canCancel
        End Get
        Private Set(value As Boolean)
            _canCancel = value
            NotifyCancel()
        End Set
    End Property

    ''' <summary>
    ''' The overload the host calls. The access and HTTP helpers are used only by saving and
    ''' inviting, so calling the other Init alone leaves those paths with Nothing.
    ''' </summary>
    Private Sub [Init](config As SsoConfig, access As DatabaseAccess, httpHelper As HttpHelper) Implements ISsoConfigControl.Init
        Init(config)
        _access = access
        _httpHelper = httpHelper
    End Sub

    Private Sub [Init](config As SsoConfig) Implements ISsoControl.Init
        SuspendLayout()

        CType(CommonConfig1, ISsoControl).Init(config)
        AddHandler CommonConfig1.StateChanged, AddressOf CommonConfig_StateChanged

        InviteButton.Text = $"Invite New Users to create their Accounts ({config.PendingUsersCount})"
        ManageButton.Text = $"Manage Open Invitations ({config.InvitedUsersCount})"
        RegistrationLabel.Text = $"Registered on {config.RegistrationDate}"

        ' A zero count disables the matching button; for example, 0 pending users gives a disabled
        ' invite button.
        InviteButton.Enabled = config.PendingUsersCount > 0
        ManageButton.Enabled = config.InvitedUsersCount > 0

        _state = New ConfigState(config)

        ' The enabled subset is stored before any edit can happen, so it serves as the baseline
        ' for the deactivation check when saving.
        _state.SetValue(InitialEnabledFoldersKey, config.UserFolders.Where(Function(f) f.IsEnabled).Clone)

        ' The bottom panel's visibility follows the UseSso value in the state, here and after
        ' every reported change.
        EvaluateBottomPanelVisibility()

        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Unhooks the child's event and both bindings before disposing the child and then the base
    ''' control.
    ''' </summary>
    Private Overloads Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler CommonConfig1.StateChanged, AddressOf CommonConfig_StateChanged

        SaveButton.DataBindings.Clear()
        CancelButton.DataBindings.Clear()

        CType(CommonConfig1, IDisposable).Dispose()

        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Changes pushed in from outside go to the child control, which reports them back through
    ''' StateChanged.
    ''' </summary>
    Private Sub TunnelChanges(Of T)(propertyName As String, propertyValue As T) Implements ISsoControl.TunnelChanges
        CType(CommonConfig1, ISsoControl).TunnelChanges(propertyName, propertyValue)
    End Sub

    ''' <summary>
    ''' Any reported change marks the control dirty, even one that restores the original value.
    ''' </summary>
    Private Sub CommonConfig_StateChanged(sender As Object, e As StateChangedEventArgs)
        _state.SetValue(e.PropertyName, e.Value)

        CanSave = True
        CanCancel = True

        EvaluateBottomPanelVisibility()
    End Sub

    Private Sub ManageButton_Click(sender As Object, e As EventArgs) Handles ManageButton.Click
        Process.Start("https://portal.sso-provider.example/settings/invites")
    End Sub

    Private Sub OnReloadRequested()
        RaiseEvent ReloadRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub Notify(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub NotifySave()
        Notify("CanSave")
    End Sub

    Private Sub NotifyCancel()
        Notify("CanCancel")
    End Sub

    Private Sub EvaluateBottomPanelVisibility()
        BottomPanel.Visible = _state.GetValue(Of Boolean)("UseSso")
    End Sub

    ''' <summary>
    ''' Cancel goes straight to reload, which discards edits. A declined save exits before reload,
    ''' so the user's edits stay on screen.
    ''' </summary>
    Private Async Sub Button_Click(sender As Object, e As EventArgs) Handles SaveButton.Click, CancelButton.Click
        If sender Is SaveButton Then
            If Not Await AttemptSave() Then
                Exit Sub
            End If
        End If

        OnReloadRequested()
    End Sub

    Private Async Sub InviteButton_Click(sender As Object, e As EventArgs) Handles InviteButton.Click
        Dim userFolders = _state.GetValue(Of IEnumerable(Of UserFolder))("UserFolders")

        Using dialog As New NewInvitationDialog(userFolders)

        Dim selectedFolders = dialog.ShowDialog

        ' An empty selection sends nothing and leaves the dialog's token unused.
        If Not selectedFolders.Any Then
            Exit Sub
        End If

        ' The task is started outside the Try so the code after it can read usersTask.Result. By
        ' then the task has completed, because it was awaited inside the Try.
        Dim usersTask = _access.GetUsersFromFoldersAsync(selectedFolders)
        Dim usersSubmitted As Integer

        Try
            Dim users = Await usersTask
            ' The token comes from the dialog and the ClientId from the state. The returned count
            ' is the number reported to the user below.
            usersSubmitted = Await _httpHelper.SubmitUsersAsync(dialog.TokenTextBox.Text, _state.GetValue(Of String)("ClientId"), users)
        Catch ex As TokenResponseException
            MessageBox.Show(ex.Message)

            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Unexpected error. Please see the logs for details.")
            LogEvent($"SSO.MaintainConfig.InviteButton_Click: Unexpected exception {ex.Message}")

            Exit Sub
        End Try

        ' Users are marked as invited only after the submission has succeeded.
        Await _access.MarkUsersAsInvitedAsync(_state.GetValue(Of Integer)("ServiceId"), usersTask.Result)

        MessageBox.Show($"{usersSubmitted} users have been submitted for Invitations to create VelriRen SSO accounts. You will now be forwarded to your VelriRen account to manage those invitations.")

        Process.Start("https://portal.sso-provider.example/settings/invites")

        OnReloadRequested()
        End Using
    End Sub

    ''' <summary>
    ''' Lists the folders using their ToString text, joined by commas, with blank lines between the
    ''' sections of the warning.
    ''' </summary>
    Private Function GetConfirmationText(folders As IEnumerable(Of UserFolder)) As String
        Dim promptText As New StringBuilder("The users in the following user folders will have VelriRen SSO disabled for their accounts:")

        promptText.AppendLine.AppendLine.Append($"{String.Join(", ", folders)}").AppendLine.AppendLine()

        promptText.Append("Users in these folders will lose the ability to use seamless single sign on between VelriRen products, no longer have access to Automate cloud-based features, and require re-linking of Automate profiles if you choose to re-enable VelriRen SSO for them in the future.")
        promptText.AppendLine.AppendLine.Append("Are you sure you want to continue?")

        Return promptText.ToString
    End Function

    ''' <summary>
    ''' Returns False only when the user declines disconnecting folders; otherwise it writes the
    ''' configuration and returns True.
    ''' </summary>
    Private Async Function AttemptSave() As Task(Of Boolean)
        Dim sso = _state.GetValue(Of Boolean)("UseSso")
        Dim serviceId = _state.GetValue(Of Integer)("ServiceId")
        Dim auditHelper As New AuditHelper
        Dim allowLocal As Boolean

        If sso Then
            Dim activeFolders = _state.GetValue(Of IEnumerable(Of UserFolder))("UserFolders").Where(Function(f) f.IsEnabled)
            Dim initialEnabledFolders = _state.GetValue(Of IEnumerable(Of UserFolder))(InitialEnabledFoldersKey)
            Dim deactivatedFolders = initialEnabledFolders.Exclude(activeFolders)

            If deactivatedFolders.Any Then
                Dim confirmation As New ConfirmationDialog With {
                    .Text = "Warning",
                    .Prompt = GetConfirmationText(deactivatedFolders),
                    .OkText = "Disconnect",
                    .CancelText = "Stay Connected",
                    .Confirmation = "I understand and want to disconnect these user folders from VelriRen SSO."
                }

                Dim confirmationResult = confirmation.ShowDialog
                confirmation.Dispose()

                If confirmationResult <> DialogResult.OK Then
                    ' Pushes the union of active and initial folders back into the child, which
                    ' re-enables the folders the user had switched off.
                    TunnelChanges("UserFolders", activeFolders.Union(initialEnabledFolders))

                    Return False
                End If
            End If

            allowLocal = _state.GetValue(Of Boolean)("AllowLocal")

            ' Folders are written before the config update, and both awaits finish before the
            ' audit and the message.
            Await _access.SetFoldersAsync(serviceId, activeFolders)

            Await _access.UpdateConfigAsync(serviceId, allowLocal)

            auditHelper.AuditFolderDisable(deactivatedFolders)
            auditHelper.AuditFolderEnable(activeFolders.Exclude(initialEnabledFolders))

            MessageBox.Show("Your server's VelriRen SSO configuration has been updated.")
        Else
            ' With UseSso off, the stored config is purged and a licence pulse is forced, with no
            ' folder confirmation.
            Await _access.PurgeConfigAsync(serviceId)

            Await _access.ForceLicensePulseAsync()

            auditHelper.AuditSsoDisabled()
        End If

        Return True
    End Function
End Class
End Namespace
