Imports MireVia.ViewModels

Public Class SelectPatchStageModal
    ''' <summary>
    ''' A CloseAction set earlier is kept; otherwise the view model closes this window.
    ''' </summary>
    Sub New(context As SelectPatchStageModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
