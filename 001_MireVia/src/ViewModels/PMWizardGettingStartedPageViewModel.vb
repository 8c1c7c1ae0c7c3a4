' Sets the title of the wizard's first page, hides its Finish action and shows its Prev action.
Imports IxbeDor.WizardControl

Namespace ViewModels
Public Class PMWizardGettingStartedPageViewModel
    Inherits WizardPageBase

    Public Sub New()
        MyBase.Title = "Getting Started"
        MyBase.FinishAction.IsVisible = False
        MyBase.PrevAction.IsVisible = True
    End Sub
End Class
End Namespace
