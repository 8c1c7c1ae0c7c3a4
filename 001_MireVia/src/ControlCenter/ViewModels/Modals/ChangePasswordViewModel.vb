' Backs a change-password dialog. Each of the old, new and confirmation fields is checked in its
' own setter, and the result goes into a matching error property, which is Nothing while the field
' is blank or valid. Setting NewPassword re-runs the confirmation check, so the user can fill the
' fields in any order. The SAVE button's enabling predicate, CanSaveExecute, applies every rule
' again to the current values. Dispose clears the buttons and resets the three fields, which
' clears their errors too.
Imports IxbeDor

Namespace ControlCenter.ViewModels.Modals
Public Class ChangePasswordViewModel
    Inherits ViewModelBase
    Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider
    Implements IDisposable

    Private _oldPassword As String
    Private _newPassword As String
    Private _newPasswordConfirm As String
    Private _oldPasswordError As String
    Private _newPasswordError As String
    Private _newPasswordConfirmError As String
    ''' <summary>
    ''' The SAVE button gets CanSaveExecute as its third argument, and CANCEL passes Nothing there.
    ''' </summary>
    Private _buttons As IxbeDor.Interfaces.IBindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) = New IxbeDor.Classes.BindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) From {
        {New IxbeDor.Services.WindowService.Classes.DialogButton("SAVE", IxbeDor.Services.WindowService.Enums.DialogResult.Save, AddressOf CanSaveExecute), False},
        {New IxbeDor.Services.WindowService.Classes.DialogButton("CANCEL", IxbeDor.Services.WindowService.Enums.DialogResult.Cancel, Nothing), False}
    }

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Properties"

    Public Property OldPassword As String
        Get
            Return _oldPassword
        End Get
        Set(value As String)
            SetProperty(_oldPassword, value, "OldPassword")
            ' A blank field shows no error message. SAVE still stays disabled through
            ' CanSaveExecute until all three fields are filled.
            If value Is Nothing OrElse String.IsNullOrEmpty(value) Then
                Me.OldPasswordError = Nothing
            ElseIf String.Compare(value, objConfig.Password) <> 0 Then
                Me.OldPasswordError = "Does Not Match Current Password"
            Else
                Me.OldPasswordError = Nothing
            End If
        End Set
    End Property

    Public Property NewPassword As String
        Get
            Return _newPassword
        End Get
        Set(value As String)
            SetProperty(_newPassword, value, "NewPassword")
            If value Is Nothing OrElse String.IsNullOrEmpty(value) Then
                Me.NewPasswordError = Nothing
            ElseIf String.Compare(value, objConfig.Password) = 0 Then
                Me.NewPasswordError = "Old and New Passwords Are The Same"
            ElseIf value.Length < 4 Then
                Me.NewPasswordError = "Complexity Requirements Not Met"
            Else
                Me.NewPasswordError = Nothing
            End If
            ' Reassigning the stored confirmation checks it again against the new value. If "abcd"
            ' was typed in the confirmation first and NewPassword then becomes "abcd", the
            ' mismatch error clears.
            Me.NewPasswordConfirm = _newPasswordConfirm
        End Set
    End Property

    Public Property NewPasswordConfirm As String
        Get
            Return _newPasswordConfirm
        End Get
        Set(value As String)
            SetProperty(_newPasswordConfirm, value, "NewPasswordConfirm")
            If value Is Nothing OrElse String.IsNullOrEmpty(value) Then
                Me.NewPasswordConfirmError = Nothing
            ElseIf String.Compare(value, Me.NewPassword) <> 0 Then
                Me.NewPasswordConfirmError = "Confirm/New Does Not Match"
            Else
                Me.NewPasswordConfirmError = Nothing
            End If
        End Set
    End Property

    Public Property OldPasswordError As String
        Get
            Return _oldPasswordError
        End Get
        Set(value As String)
            SetProperty(_oldPasswordError, value, "OldPasswordError")
        End Set
    End Property

    Public Property NewPasswordError As String
        Get
            Return _newPasswordError
        End Get
        Set(value As String)
            SetProperty(_newPasswordError, value, "NewPasswordError")
        End Set
    End Property

    Public Property NewPasswordConfirmError As String
        Get
            Return _newPasswordConfirmError
        End Get
        Set(value As String)
            SetProperty(_newPasswordConfirmError, value, "NewPasswordConfirmError")
        End Set
    End Property

#End Region

#Region "Dialog Properties"

    Private Function CanSaveExecute() As Boolean
        ' Length > 3 is the same four-character minimum the NewPassword setter enforces. All seven
        ' conditions must hold for SAVE to be enabled.
        Return Not String.IsNullOrEmpty(Me.OldPassword) AndAlso Not String.IsNullOrEmpty(Me.NewPassword) AndAlso Not String.IsNullOrEmpty(Me.NewPasswordConfirm) AndAlso objConfig.Password = Me.OldPassword AndAlso Me.NewPassword.Length > 3 AndAlso Me.OldPassword <> Me.NewPassword AndAlso Me.NewPassword = Me.NewPasswordConfirm
    End Function

    Public ReadOnly Property Buttons As IxbeDor.Interfaces.IBindableCollection(Of IxbeDor.Services.WindowService.Interfaces.IDialogButton) Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider.Buttons
        Get
            Return _buttons
        End Get
    End Property

    ''' <summary>
    ''' Reports False to the dialog host for its close control.
    ''' </summary>
    Public ReadOnly Property ShowClose As Boolean Implements IxbeDor.Services.WindowService.Interfaces.IDialogButtonProvider.ShowClose
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Implement IDisposable"

    Private disposedValue As Boolean

    ''' <summary>
    ''' The buttons are cleared only on an explicit dispose. The fields are reset through their
    ''' setters, and a Nothing value sends every error property back to Nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.Buttons.Clear()
                _buttons = Nothing
            End If
            Me.OldPassword = Nothing
            Me.NewPassword = Nothing
            Me.NewPasswordConfirm = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

#End Region

End Class
End Namespace
