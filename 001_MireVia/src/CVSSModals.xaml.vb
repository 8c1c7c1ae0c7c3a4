' Binds the view model as the data context and gives it a CloseAction that closes this window,
' unless one is already set.
Partial Public Class CVSSModal
    Public Sub New(context As ViewModels.CVSSModalViewModel)
        InitializeComponent()
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Me.Close()
        Me.DataContext = context
    End Sub
End Class
