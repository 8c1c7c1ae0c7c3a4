Imports System.Windows

Imports MireVia.ViewModels

Public Class PermissionsManagerWindow
    Inherits Window

    Private _pvm As PermissionsManagerWindowViewModel

    Sub New(pvm As PermissionsManagerWindowViewModel)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _pvm = pvm
        DataContext = _pvm
    End Sub

    Private Sub Window_Closing(sender As Object, e As ComponentModel.CancelEventArgs)

        ' Skipped when no tracker exists.
        If Not g_OpenWindows Is Nothing Then
            ' Passing the same CancelEventArgs lets the tracker cancel this close.
            g_OpenWindows.Close(sender, e)
        End If
    End Sub
End Class
