' Wizard page titled Staged Deployment that shows Previous and hides Finish, leaving Next
' untouched.
Imports IxbeDor.WizardControl

Namespace ViewModels
    Public Class PMWizardStagedDeploymentPageViewModel
        Inherits WizardPageBase

        Public Sub New()
            Title = "Staged Deployment"
            FinishAction.IsVisible = False
            PrevAction.IsVisible = True
        End Sub
    End Class
End Namespace
