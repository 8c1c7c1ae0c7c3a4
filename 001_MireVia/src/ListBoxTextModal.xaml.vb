Imports MireVia.ViewModels

Public Class ListBoxTextModal
    ''' <summary>
    ''' Only fills CloseAction when it is Nothing, so a caller-supplied close action wins.
    ''' </summary>
    Sub New(context As ListBoxTextModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
