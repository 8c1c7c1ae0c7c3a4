Public Class PatchMonthSelector

    ''' <summary>
    ''' No view model is passed in; its bindings rely on an inherited or XAML DataContext.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
