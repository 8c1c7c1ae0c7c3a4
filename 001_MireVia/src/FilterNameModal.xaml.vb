' Binds the view model as the data context and, when the model has no CloseAction, supplies one
' that closes this window.
Partial Public Class FilterNameModal
    Public Sub New(context As ViewModels.FilterNameModalViewModel)
        InitializeComponent()
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Me.Close()
        Me.DataContext = context
    End Sub
End Class
