Imports System.ComponentModel
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
''' <summary>
''' Keeps a ConfigState copy of the configuration, fed by change events from the embedded common
''' control, and uses it to decide whether the token panel is shown and what gets saved.
''' </summary>
Public Class InitialConfig : Implements IDisposable, ISsoConfigControl


    Public Event StateChanged As EventHandler(Of StateChangedEventArgs) _
        Implements ISsoControl.StateChanged
    Public Event ReloadRequested As EventHandler _
        Implements ISsoConfigControl.ReloadRequested
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ' Private properties
    Private _canSave As Boolean
    Private _canCancel As Boolean
    Private _access As DatabaseAccess
    Private _state As ConfigState
    Private _httpHelper As HttpHelper

    Public Sub New()
        InitializeComponent()
        ' The bindings re-read CanSave and CanCancel only when PropertyChanged is raised with that
        ' exact name, so both setters must go through Notify.
        SaveButton.DataBindings.Add("Enabled", Me, "CanSave")
        CancelButton.DataBindings.Add("Enabled", Me, "CanCancel")
        Me.Dock = DockStyle.Fill
    End Sub

    ' Properties
    Public Property CanSave As Boolean Implements ISsoConfigControl.CanSave
        Get
            ' Both the flag and a non-empty token are required; if the box is edited down to
            ' empty, TextChanged sets the flag and notifies, and the getter then yields False.
            Return _canSave AndAlso TokenTextBox.Text.Length > 0
        End Get
        Private Set(value As Boolean)
            _canSave = value
            NotifySave()
        End Set
    End Property

    Public Property CanCancel As Boolean Implements ISsoConfigControl.CanCancel
        Private Set(value As Boolean)
            _canCancel = value
            NotifyCancel()
        End Set
        Get
            Return _canCancel
        End Get
    End Property

    ' ISsoControl
    Private Sub Init(config As SsoConfig) Implements ISsoControl.Init
        ' The child is initialized before the handler is attached, so events it raises during its
        ' own Init are not routed here. The handler also reads _state, which is only assigned on
        ' the next line.
        DirectCast(CommonConfig1, ISsoControl).Init(config)
        AddHandler CommonConfig1.StateChanged, AddressOf CommonConfig_StateChanged
        _state = New ConfigState(config)
    End Sub

    ' ISsoConfigControl
    Private Sub Init(config As SsoConfig, _
                     access As DatabaseAccess, _
                     httpHelper As Helpers.HttpHelper) _
        Implements ISsoConfigControl.Init
        SuspendLayout()
        ' Init(config) must run first, because EvaluateTokenPanelVisibility reads _state.
        Init(config)
        _access = access
        EvaluateTokenPanelVisibility()
        ErrorLabel.Text = String.Empty
        _httpHelper = httpHelper

        ResumeLayout()
    End Sub

    ' IDisposable
    Private Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Detaching the handler and clearing the bindings before disposal stops the child and the
        ' buttons from calling back into this control.
        RemoveHandler CommonConfig1.StateChanged, AddressOf CommonConfig_StateChanged
        SaveButton.DataBindings.Clear()
        CancelButton.DataBindings.Clear()
        DirectCast(CommonConfig1, IDisposable).Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub TunnelChanges(Of T) _
    (propertyName As String, propertyValue As T) _
    Implements ISsoControl.TunnelChanges

    End Sub

    ' Events
    Private Sub TokenTextBox_TextChanged(sender As Object, e As EventArgs) Handles TokenTextBox.TextChanged
        ' Any edit to the token enables both buttons; Save still stays disabled while the box is
        ' empty, because of the CanSave getter.
        CanSave = True
        CanCancel = True
    End Sub

    Private Sub CommonConfig_StateChanged(sender As Object, e As StateChangedEventArgs)
        ' Mirrors each change from the common control into _state, then recomputes panel
        ' visibility in case UseSso changed. Only Cancel is enabled here, so saving still needs a
        ' token edit.
        _state.SetValue(e.PropertyName, e.Value)
        EvaluateTokenPanelVisibility()

        CanCancel = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://portal.velriren.example/settings/registrationToken")
    End Sub

    ' Methods
    Private Sub NotifySave()
        Notify("CanSave")
    End Sub

    Private Sub NotifyCancel()
        Notify("CanCancel")
    End Sub

    Private Sub Notify(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub OnReloadRequested()
        RaiseEvent ReloadRequested(Me, EventArgs.Empty)
    End Sub

    ' VVVVVV Implementation-specific below here VVVVVV
    Private Sub EvaluateTokenPanelVisibility()
        ' The token panel is shown only while UseSso is true in the state.
        TokenPanel.Visible = _state.GetValue(Of Boolean)("UseSso")
    End Sub

    Private Async Sub Button_Click(sender As Object, e As EventArgs) Handles SaveButton.Click, CancelButton.Click
        ' Cancel falls through to the reload at the end. A failed save returns without reloading,
        ' so the error label stays visible. A save with SSO off reloads at once; with SSO on it
        ' confirms, offers invitations, then reloads.
        If sender Is SaveButton Then
            If Await AttemptSave() Then
                If Not _state.GetValue(Of Boolean)("UseSso") Then
                    OnReloadRequested()
                    Return
                End If
                ' The one, single time user data is saved
                MessageBox.Show(
                    "Your server has been connected to VelriRen SSO for the users in the selected user folders.")
                ' Item1 is False when no folders were picked or submission failed; the forwarding
                ' is then skipped, but the reload below still happens.
                Dim result = Await AttemptInitialInvitations()
                If result.Item1 Then
                    MessageBox.Show(
                        $"{result.Item2} users have been submitted for invitations to create VelriRen SSO accounts. You will now be forwarded to your VelriRen account to manage those invitations.")
                    Process.Start("https://portal.velriren.example/settings/invites")
                End If
            Else
                Return
            End If
        End If

        OnReloadRequested()
    End Sub


    Private Async Function AttemptSave() As Task(Of Boolean)

        ' With SSO off nothing is sent or written, and True only tells the caller to reload.
        If Not _state.GetValue(Of Boolean)("UseSso") Then
            Return True
        End If

        Dim clientId As String = Nothing
        Try
            ' The token is exchanged for a client id before anything is written, so any failure
            ' here leaves the database untouched and shows the reason on the label.
            clientId = Await _httpHelper.GetClientIdAsync(TokenTextBox.Text)
        Catch exToken As TokenResponseException
            ErrorLabel.Text = exToken.Message
            Return False
        Catch ex As Exception
            ErrorLabel.Text = $"Unexpected registration error: {ex.Message}"
            Return False
        End Try

        Try
            ' Stored so AttemptInitialInvitations can read the client id later.
            _state.SetValue("ClientId", clientId)
            Dim serviceId = _state.GetValue(Of Integer)("ServiceId")
            ' Where is deferred, so the enabled-folder filter is evaluated again each time
            ' SetFoldersAsync and AuditFolderEnable enumerate it.
            Dim folders = _state.GetValue(Of IEnumerable(Of UserFolder))("UserFolders").Where(Function(f) f.IsEnabled)
            Dim allowLocal = _state.GetValue(Of Boolean)("AllowLocal")
            ' The three calls run concurrently; awaiting WhenAll rethrows a failure only after all
            ' of them finish, and the catch below reports it.
            Await Task.WhenAll(_access.EnableServiceAsync(serviceId, clientId, allowLocal),
                               _access.ForceLicensePulseAsync(),
                               _access.SetFoldersAsync(serviceId, folders))

            ' Auditing happens only after all three writes succeed.
            Dim auditer As New AuditHelper
            auditer.AuditSsoEnabled()
            auditer.AuditFolderEnable(folders)

            Return True
        Catch ex As Exception
            LogEvent($"SSO.InitialConfig.AttemptSave: Unexpected exception: {ex.Message}")
            ErrorLabel.Text = $"Unexpected save error: {ex.Message}"
            Return False
        End Try

    End Function

    Private Async Function AttemptInitialInvitations() As Task(Of (Boolean, Integer))
        Dim folders = _state.GetValue(Of IEnumerable(Of UserFolder))("UserFolders")
        Using dialog As New InitialInvitationDialog(folders)
        Dim results = dialog.ShowDialog()

        ' An empty selection from the dialog means nothing to invite, reported as (False, 0).
        If Not results.Any() Then
            Return (False, 0)
        End If

        Dim inviteResult As Integer = 0
        Try
            Dim users = Await _access.GetUsersFromFoldersAsync(results)
            Dim clientId = _state.GetValue(Of String)("ClientId")
            ' The token is read again from the text box, and the client id comes from the state
            ' that AttemptSave filled.
            Dim registrationToken = TokenTextBox.Text

            inviteResult = Await _httpHelper.SubmitUsersAsync(registrationToken, clientId, users)
        Catch exToken As TokenResponseException
            MessageBox.Show(exToken.Message)
            Return (False, 0)
        Catch ex As Exception
            MessageBox.Show($"Unexpected submission error: {ex.Message}")
            Return (False, 0)
        End Try

        ' The count returned by SubmitUsersAsync is what the caller shows as the number of users
        ' submitted.
        Return (True, inviteResult)
        End Using

    End Function

End Class
End Namespace
