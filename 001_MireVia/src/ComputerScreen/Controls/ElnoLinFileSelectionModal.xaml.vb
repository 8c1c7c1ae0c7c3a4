Namespace ComputerScreen.Controls

    ''' <summary>
    ''' The view of ElnoLinFileSelectionModalViewModel: the files of the share; the rows selected
    ''' are kept in the view model's SelectedItems, which the caller reads after the dialog.
    ''' </summary>
    Public Class ElnoLinFileSelectionModal
        Inherits System.Windows.Controls.UserControl

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub FilesGrid_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
            If DataContext Is Nothing Then Return
            Dim selected = DataContext.SelectedItems
            selected.Clear()
            For Each item In FilesGrid.SelectedItems
                selected.Add(item)
            Next
        End Sub

    End Class

End Namespace
