' Hosts one SSO configuration control on an Authentication tab, picking MaintainConfig when the
' loaded config already uses SSO and InitialConfig otherwise. On the first entry to the tab, it
' hooks the parent form's closing events and loads the config. Children can ask for a fresh load
' through ReloadRequested. Leaving the tab or closing the form while a child has unsaved changes
' prompts the user. Declining refocuses the tab or cancels the close, while accepting a leave
' reloads to drop the edits.
Imports System.Threading
Imports MireVia.SSO.Controls
Imports MireVia.SSO.DomainModels
Imports MireVia.SSO.Helpers

Namespace SSO.Controls
Public Class AuthenticationTabPage
    Inherits TabPage

    Private _loading As Boolean = False
    Private _firstLoad As Boolean = True
    ''' <summary>
    ''' Serialises the async Enter handler, so a second Enter during the first load waits instead of
    ''' starting another load.
    ''' </summary>
    Private ReadOnly _lock As New SemaphoreSlim(1)
    Public Event RequestFocus As Action(Of TabPage)

    Public Sub New()
        MyBase.New
        Text = "Authentication"
        Visible = True
    End Sub

#Region "Private Methods"

    ''' <summary>
    ''' Handlers are removed before disposal so a disposed child cannot trigger another Reload.
    ''' </summary>
    Private Sub KillChildren()
        For Each cntrl As ISsoConfigControl In Me.Controls.OfType(Of ISsoConfigControl)
            RemoveHandler cntrl.ReloadRequested, AddressOf ChildControl_ReloadRequested
            cntrl.Dispose()
        Next
        Controls.Clear()
    End Sub

    Private Sub ParentForm_Closed(sender As Object, e As FormClosedEventArgs)
        RemoveHandler DirectCast(sender, Form).FormClosed, AddressOf ParentForm_Closed
        RemoveHandler DirectCast(sender, Form).FormClosing, AddressOf ParentForm_Closing
        KillChildren()
    End Sub

    Private Sub ParentForm_Closing(sender As Object, e As FormClosingEventArgs)
        ' Cancels the close when the user declines to lose unsaved changes.
        e.Cancel = (Not ConfirmDiscardChanges())
    End Sub

    Private Sub OnRequestFocus()
        RaiseEvent RequestFocus(Me)
    End Sub

    Private Function ConfirmDiscardChanges() As Boolean
        ' A child with anything to save or cancel counts as unsaved; the default button is No, so
        ' pressing Enter keeps the changes.
        If Me.Controls.OfType(Of ISsoConfigControl).Any(Function(c) c.CanSave OrElse c.CanCancel) Then
            Return _
                MessageBox.Show(
                    "If you move away from the Authentication tab without saving, your changes will be lost. Do you wish to continue and lose the changes you have made?",
                    "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button2) =
                DialogResult.Yes
        End If
        Return True
    End Function

#End Region

#Region "Private Sub ..."

    Private Async Sub AuthenticationTabPage_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        Try
            Await _lock.WaitAsync
            If _firstLoad Then
                With Me.FindForm
                    AddHandler .FormClosed, AddressOf ParentForm_Closed
                    AddHandler .FormClosing, AddressOf ParentForm_Closing
                End With
                Await Reload
            End If
        Catch ex As Exception
            g_Logger.LogException(ex, Nothing)
            ' On failure the page is left with no child control.
            KillChildren()
        Finally
            ' Cleared even after a failure, so the form hooks and first load are never retried on
            ' later entries.
            _firstLoad = False
            _lock.Release()
        End Try
    End Sub

    Private Async Sub ChildControl_ReloadRequested(sender As Object, e As EventArgs)
        Await Reload()
    End Sub

    Private Async Sub AuthenticationTabPage_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        ' Leave events raised while Reload is running are ignored.
        If Not _loading Then
            If Not ConfirmDiscardChanges() Then
                ' Asks the owner to bring this tab back into focus so the user can keep editing.
                OnRequestFocus()
            Else
                ' Reloading replaces the child control, which drops the edits the user agreed to
                ' discard.
                Await Reload()
            End If
        End If
    End Sub

#End Region

#Region "Private Function ..."

    Private Async Function Reload() As Task

        _loading = True
        ' Stays disabled if loading fails, since Enabled is set back only after the new control is
        ' added.
        Me.Enabled = False

        Try
            KillChildren()
            Dim access As New DatabaseAccess()
            Dim config As SsoConfig = Await access.GetSsoConfigAsync
            Dim httpHelper As New HttpHelper(config.FQDN)
            Dim control As ISsoConfigControl = Nothing
            If config.UseSso Then
                control = New MaintainConfig
            Else
                control = New InitialConfig
            End If
            control.Init(config, access, httpHelper)
            ' Lets the new child request its own replacement, for example after saving.
            AddHandler control.ReloadRequested, AddressOf ChildControl_ReloadRequested
            Controls.Add(control)
            Me.Enabled = True

        Catch ex As Exception
            g_Logger.LogException(ex, Nothing)

        Finally
            _loading = False
        End Try

    End Function

#End Region

End Class
End Namespace
