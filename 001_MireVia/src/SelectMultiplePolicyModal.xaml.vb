Imports MireVia.ViewModels

Public Class SelectMultiplePolicyModal
    ''' <summary>
    ''' An existing CloseAction is left unchanged; the default closes this window.
    ''' </summary>
    Sub New(context As SelectMultiplePolicyModalViewModel)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        context.CloseAction = If(context.CloseAction, New Action(Sub() Close()))
        DataContext = context
    End Sub
End Class
