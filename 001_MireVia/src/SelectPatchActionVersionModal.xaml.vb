' Binds the view model as the data context and, if the model's CloseAction is not yet set, assigns
' one that closes this window.
Partial Public Class SelectPatchActionVersionModal
    Public Sub New(context As ViewModels.SelectPatchActionVersionModalViewModel)
        InitializeComponent()
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Me.Close()
        Me.DataContext = context
    End Sub
End Class
