Public Class PatchJobInfoPanel

    ''' <summary>
    ''' Takes no view model; its DataContext comes from the XAML or the parent element.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
