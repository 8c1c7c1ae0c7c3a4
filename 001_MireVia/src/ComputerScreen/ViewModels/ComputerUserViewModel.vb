' Holds one user entry for a computer, pairing a username with a numeric console id and a flag for
' whether that user is logged in now.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class ComputerUserViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property ConsoleId As Integer

    Public Property Username As String

    Public Property CurrentlyLoggedIn As Boolean


#End Region

    ''' <summary>
    ''' Formats as "name (id)": Username "admin" with ConsoleId 3 gives "admin (3)", and a Nothing
    ''' Username gives " (3)".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0} ({1})", Username, ConsoleId)
    End Function

End Class
End Namespace
