' Binds the view model as the data context and, unless the model already has a CloseAction, gives
' it one that closes this window.
Partial Public Class ApprovalPolicyModal
    Public Sub New(context As ViewModels.ApprovalPolicyModalViewModel)
        InitializeComponent()
        If context.CloseAction Is Nothing Then context.CloseAction = Sub() Me.Close()
        Me.DataContext = context
    End Sub
End Class
