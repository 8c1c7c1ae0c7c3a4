' Carries the ids and name of a data tile within a workspace, together with the command to run
' when the shortcut is clicked.
Imports System.Windows.Input

Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class DataTileShortcutViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property WorkspaceGUID As Guid

    Public Property DataTileGUID As Guid

    Public Property DataTileName As String


    Public Property ClickCommand As ICommand

#End Region

End Class
End Namespace
