Imports System.Windows
Imports MireVia.ViewModels

Public Class MembershipModal
    Public Sub New(context As MembershipModalViewModel)
        InitializeComponent()
        ' A CloseAction set by the caller is kept; only a missing one closes this window.
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Close()
        DataContext = context
    End Sub
End Class
