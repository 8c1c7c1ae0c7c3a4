' Command that, whatever its parameter, asks the injected window opener to show the app deploy
' wizard, exposing its display name and a command key from the shared constants.
Imports Automate.Commands.Framework
Imports MireVia.ControlCenter

Namespace Commands.General
Public Class AppDeployWizardCommand
    Inherits CommandBase

    Private ReadOnly _windowOpener As IOpenWindow

    Public Sub New(windowOpener As IOpenWindow)
        Me._windowOpener = windowOpener
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "App Deploy Wizard"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.AppDeployWizardCommandGuid
        End Get
    End Property

    Public Overrides Sub Execute(parameter As Object)
        Me._windowOpener.AppDeployWizard()

    End Sub
End Class
End Namespace
