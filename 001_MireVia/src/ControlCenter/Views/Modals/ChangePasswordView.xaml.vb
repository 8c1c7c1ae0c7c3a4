Imports MireVia.ControlCenter.ViewModels.Modals
Imports System.Windows
Imports System.Windows.Controls

Namespace ControlCenter.Views.Modals
    Public Class ChangePasswordView
        ''' <summary>
        ''' Throws if DataContext is not a ChangePasswordViewModel.
        ''' </summary>
        Private ReadOnly Property ViewModel As ChangePasswordViewModel
            Get
                Return CType(DataContext, ChangePasswordViewModel)
            End Get
        End Property

        ''' <summary>
        ''' PasswordBox.Password cannot be bound, so each change is copied by hand. Boxes are told
        ''' apart by Name, which must match the XAML.
        ''' </summary>
        Private Sub PasswordBox_PasswordChanged(sender As Object, e As RoutedEventArgs)
            Dim pwdTextBox As PasswordBox = CType(sender, PasswordBox)
            Select Case pwdTextBox.Name
                Case "OldPasswordBox"
                    ViewModel.OldPassword = pwdTextBox.Password
                Case "NewPasswordBox"
                    ViewModel.NewPassword = pwdTextBox.Password
                Case "NewPasswordConfirmBox"
                    ViewModel.NewPasswordConfirm = pwdTextBox.Password
            End Select
        End Sub

    End Class
End Namespace
