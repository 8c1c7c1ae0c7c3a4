''' <summary>
''' Declares the page class and adds no members or behaviour of its own.
''' </summary>
Public Class PMWizardGettingStartedPage
End Class
