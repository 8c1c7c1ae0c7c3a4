Imports MireVia.ViewModels

Public Class ErrorCodesModal
    ''' <summary>
    ''' Passing Nothing for context throws when CloseAction is read below.
    ''' </summary>
    Sub New(context As ErrorCodesModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
