Imports MireVia
Imports MireVia.SystemWrappers
Imports Xunit

''' <summary>
''' The `login` command line through the sign-in window's view model: what StartMe puts into
''' objConfig fills the sign-in, and the command line's auto login signs in when the window shows.
''' </summary>
Public Class SignInCommandLineTests
    ''' <summary>A registry with no saved sign-in.</summary>
    Private Class EmptyRegistry
        Implements IRegistryWrap
        Public Function OpenCurrentUserKey(path As String, writable As Boolean) As IRegistryKeyWrap Implements IRegistryWrap.OpenCurrentUserKey
            Return Nothing
        End Function
    End Class

    <Fact>
    Public Sub LoginCommandLine_FillsTheSignIn_AndItsAutoLoginSignsInWhenTheWindowShows()
        ' As StartMe reads `login admin admin 127.0.0.1 3306 evvalin False False [True]`.
        SignIn()
        Try
            modMain.g_bLoggedIn = False
            Dim typed As New LoginViewModel(New EmptyRegistry(), New EvvaLinConnection.EvvaLinConnectionFactory())
            Assert.Equal({"127.0.0.1", "admin", "admin", "evvalin"}, {typed.Server, typed.Username, typed.Password, typed.Database})
            Assert.Equal(3306, typed.Port)
            typed.Loaded = True
            Assert.False(typed.DialogResult.HasValue)

            modMain.g_bLoggedIn = True
            Dim auto As New LoginViewModel(New EmptyRegistry(), New EvvaLinConnection.EvvaLinConnectionFactory())
            Dim closed As Boolean = False
            AddHandler auto.RequestClose, Sub() closed = True
            auto.Loaded = True
            Assert.True(auto.DialogResult.GetValueOrDefault())
            Assert.True(closed)
        Finally
            modMain.g_bLoggedIn = False
        End Try
    End Sub
End Class
