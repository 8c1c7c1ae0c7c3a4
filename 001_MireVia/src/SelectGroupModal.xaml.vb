Imports MireVia.ViewModels

Public Class SelectGroupModal
    ''' <summary>
    ''' The view model closes this window through CloseAction, unless one was already set.
    ''' </summary>
    Sub New(context As SelectGroupModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
