Partial Public Class PermissionListViewItem

    ''' <summary>
    ''' InitializeComponent builds the XAML-declared controls, so code using them must follow it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
