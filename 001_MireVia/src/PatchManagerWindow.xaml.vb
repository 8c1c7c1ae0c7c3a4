Imports MireVia.ViewModels
Imports System.ComponentModel


Public Class PatchManagerWindow

    Private _pvm As PatchManagerViewModel

    Public Sub New(pvm As PatchManagerViewModel)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._pvm = pvm
        Me.DataContext = _pvm

    End Sub

    ''' <summary>
    ''' g_OpenWindows is skipped when Nothing, but the view model is still told on every close.
    ''' </summary>
    Private Sub Window_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)
        If g_OpenWindows IsNot Nothing Then g_OpenWindows.Close(sender, e)
        _pvm.OnClose()
    End Sub
End Class
