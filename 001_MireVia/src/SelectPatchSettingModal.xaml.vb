Imports MireVia.ViewModels

Public Class SelectPatchSettingModal
    ''' <summary>
    ''' If the view model already has a CloseAction, this window does not replace it.
    ''' </summary>
    Sub New(context As SelectPatchSettingModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
