' First wizard page, titled Introduction, with the Finish and Previous buttons both hidden.
Imports IxbeDor.WizardControl

Namespace ViewModels
    Public Class PMWizardIntroductionPageViewModel
        Inherits WizardPageBase

        Public Sub New()
            Title = "Introduction"
            FinishAction.IsVisible = False
            PrevAction.IsVisible = False
        End Sub
    End Class
End Namespace
