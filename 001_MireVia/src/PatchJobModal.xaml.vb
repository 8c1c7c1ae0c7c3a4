' Binds the view model as the data context and gives it a CloseAction that closes this window,
' keeping any action already set.
Partial Public Class PatchJobModal
    Public Sub New(context As ViewModels.PatchJobModalViewModel)
        InitializeComponent()
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Me.Close()
        Me.DataContext = context
    End Sub
End Class
