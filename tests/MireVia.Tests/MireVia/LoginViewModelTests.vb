Imports MireVia
Imports MireVia.SystemWrappers
Imports Xunit

''' <summary>
''' The sign-in of the login window: accepted with the right password, refused with a wrong one.
''' </summary>
Public Class LoginViewModelTests
    ''' <summary>A registry with no saved sign-in.</summary>
    Private Class EmptyRegistry
        Implements IRegistryWrap
        Public Function OpenCurrentUserKey(path As String, writable As Boolean) As IRegistryKeyWrap Implements IRegistryWrap.OpenCurrentUserKey
            Return Nothing
        End Function
    End Class

    Private Function NewViewModel(password As String) As LoginViewModel
        SignIn()
        Dim vm As New LoginViewModel(New EmptyRegistry(), New EvvaLinConnection.EvvaLinConnectionFactory())
        vm.Server = "127.0.0.1"
        vm.Port = 3306
        vm.Database = "evvalin"
        vm.Username = "admin"
        vm.Password = password
        Return vm
    End Function

    <Fact>
    Public Sub Login_WithTheRightPassword_ClosesWithDialogResultTrue()
        Dim vm As LoginViewModel = NewViewModel("admin")
        Dim closed As Boolean = False
        AddHandler vm.RequestClose, Sub() closed = True
        Assert.True(vm.Login())
        Assert.True(vm.DialogResult.GetValueOrDefault())
        Assert.True(closed)
        Assert.Equal("", vm.ErrorMessage)
    End Sub

    <Fact>
    Public Sub Login_WithAWrongPassword_IsRefusedAndStaysOpen()
        Dim vm As LoginViewModel = NewViewModel("not-the-password")
        Dim closed As Boolean = False
        AddHandler vm.RequestClose, Sub() closed = True
        Assert.False(vm.Login())
        Assert.False(vm.DialogResult.HasValue)
        Assert.False(closed)
        Assert.NotEqual("", vm.ErrorMessage)
    End Sub
End Class
