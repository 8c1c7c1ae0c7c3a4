' Defines a wizard page with a title, four WizardAction properties for next, previous, cancel and
' finish, and a Pages sequence. Pages notify property changes and pair an activation method with a
' PageActivated event.
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace WizardControl
    Public Interface IWizardPage
        Inherits INotifyPropertyChanged

        Property Title() As String
        ReadOnly Property NextAction() As WizardAction
        ReadOnly Property PrevAction() As WizardAction
        ReadOnly Property CancelAction() As WizardAction
        ReadOnly Property FinishAction() As WizardAction
        Property Pages() As IEnumerable(Of IWizardPage)

        Sub OnPageActivated(ByVal e As PageActivatedEventArgs)

        Event PageActivated(sender As Object, e As PageActivatedEventArgs)
    End Interface
End Namespace
