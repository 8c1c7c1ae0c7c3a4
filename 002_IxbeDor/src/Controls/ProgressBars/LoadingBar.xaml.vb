Namespace Controls.ProgressBars

    ''' <summary>
    ''' Interaction logic for LoadingBar.xaml
    ''' </summary>
    Partial Public Class LoadingBar

End Class
End Namespace
