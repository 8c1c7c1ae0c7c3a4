Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of ComboBoxSelectionModalViewModel: its Prompt above a list of its Items; the
    ''' item picked is the view model's SelectedItem.
    ''' </summary>
    Public Class ComboBoxSelectionModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

    End Class

End Namespace
