Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of UserEditModalViewModel (add a Windows user, or change a user's password). The
    ''' user name is bound; a PasswordBox cannot be bound, so both passwords are copied to the view
    ''' model as they are typed. Changing a password keeps the user name the caller set.
    ''' </summary>
    Public Class UserEditModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub UserEditModal_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
            Dim vm As UserEditModalViewModel = TryCast(e.NewValue, UserEditModalViewModel)
            If vm IsNot Nothing Then UsernameBox.IsEnabled = (vm.Mode = Classes.Constants.UserEditModalMode.AddUser)
        End Sub

        Private Sub PasswordBox_PasswordChanged(sender As Object, e As System.Windows.RoutedEventArgs)
            Dim vm As UserEditModalViewModel = TryCast(DataContext, UserEditModalViewModel)
            If vm Is Nothing Then Exit Sub
            vm.Password1 = Password1Box.Password
            vm.Password2 = Password2Box.Password
        End Sub

    End Class

End Namespace
