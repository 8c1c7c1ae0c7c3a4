' Last wizard page, titled Finish, which shows the Finish and Previous buttons and hides Next.
Imports IxbeDor.WizardControl

Namespace ViewModels
    Public Class PMWizardFinishPageViewModel
        Inherits WizardPageBase

        Public Sub New()
            Title = "Finish"
            FinishAction.IsVisible = True
            PrevAction.IsVisible = True
            NextAction.IsVisible = False
        End Sub
    End Class
End Namespace
