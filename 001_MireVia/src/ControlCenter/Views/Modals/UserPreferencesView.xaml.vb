Namespace ControlCenter.Views.Modals
    ''' <summary>
    ''' No code-behind logic; the layout and label resources live in the XAML.
    ''' </summary>
    Public Class UserPreferencesView

    End Class
End Namespace
