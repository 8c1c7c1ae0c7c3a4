Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of DialogModalViewModel: the XAML shows its Prompt; the dialog service adds the
    ''' view model's buttons (one per search target and Cancel).
    ''' </summary>
    Public Class DialogModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
