
Namespace WizardControl
    ''' <summary>
    ''' A wizard page view model. Every page starts with Next and Cancel shown and Previous and
    ''' Finish hidden; pages change that in their constructors.
    ''' </summary>
    Public MustInherit Class WizardPageBase
        Inherits ViewModelBase
        Implements IWizardPage

        Private _title As String
        Private _pages As IEnumerable(Of IWizardPage)
        Private ReadOnly _nextAction As New WizardAction(True)
        Private ReadOnly _prevAction As New WizardAction(False)
        Private ReadOnly _cancelAction As New WizardAction(True)
        Private ReadOnly _finishAction As New WizardAction(False)

        Public Property Title As String Implements IWizardPage.Title
            Get
                Return _title
            End Get
            Set(value As String)
                SetProperty(_title, value, "Title")
            End Set
        End Property

        Public ReadOnly Property NextAction As WizardAction Implements IWizardPage.NextAction
            Get
                Return _nextAction
            End Get
        End Property

        Public ReadOnly Property PrevAction As WizardAction Implements IWizardPage.PrevAction
            Get
                Return _prevAction
            End Get
        End Property

        Public ReadOnly Property CancelAction As WizardAction Implements IWizardPage.CancelAction
            Get
                Return _cancelAction
            End Get
        End Property

        Public ReadOnly Property FinishAction As WizardAction Implements IWizardPage.FinishAction
            Get
                Return _finishAction
            End Get
        End Property

        ''' <summary>
        ''' The pages of the wizard this page belongs to.
        ''' </summary>
        Public Property Pages As IEnumerable(Of IWizardPage) Implements IWizardPage.Pages
            Get
                Return _pages
            End Get
            Set(value As IEnumerable(Of IWizardPage))
                SetProperty(_pages, value, "Pages")
            End Set
        End Property

        Public Event PageActivated(sender As Object, e As PageActivatedEventArgs) Implements IWizardPage.PageActivated

        ''' <summary>
        ''' Called by the wizard when it shows this page.
        ''' </summary>
        Public Overridable Sub OnPageActivated(e As PageActivatedEventArgs) Implements IWizardPage.OnPageActivated
            RaiseEvent PageActivated(Me, e)
        End Sub
    End Class
End Namespace
