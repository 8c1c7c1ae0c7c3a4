' Holds a username, two password entries and a mode for a user edit dialog; the AddUser default is
' always replaced by the constructor's argument.
Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.Controls
    Public Class UserEditModalViewModel

        Public Property Username As String = String.Empty
        Public Property Password1 As String = String.Empty
        Public Property Password2 As String = String.Empty

        Public Property Mode As Constants.UserEditModalMode = Constants.UserEditModalMode.AddUser

        Public Sub New(Mode As Constants.UserEditModalMode)
            Me.Mode = Mode
        End Sub

    End Class
End Namespace
