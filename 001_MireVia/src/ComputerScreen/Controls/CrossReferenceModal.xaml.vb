Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of CrossReferenceModalViewModel: the computers that have the startup entry.
    ''' Refresh makes the view model read AutoStartups again.
    ''' </summary>
    Public Class CrossReferenceModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
