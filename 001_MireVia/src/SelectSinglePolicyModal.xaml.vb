Imports MireVia.ViewModels

Public Class SelectSinglePolicyModal
    ''' <summary>
    ''' CloseAction defaults to closing this window, but only when it is still unset.
    ''' </summary>
    Sub New(context As SelectSinglePolicyModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
