' Tree presenter whose title reads "All Clients" when the selected tree item has no parent.
' Otherwise it uses the base title.
Imports IxbeDor.Controls.TreePresenter.Interfaces
Imports IxbeDor.Controls.TreePresenter.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.SearchableTree.Interfaces

Namespace ControlCenter.ViewModels.TreePresenters
    Public Class ClientLocationTreePresenter
        Inherits TreePresenterViewModel

        Public Sub New(treeViewModel As ISearchableTreeViewModel, content As IUpdateReceiver)
            MyBase.New(treeViewModel, content, Nothing)
        End Sub

        Protected Overrides Function GenerateTitle() As String
            ' Assumes a selected item always exists; a Nothing selection throws here.
            Return If(SearchableTreeViewModel.SelectedItem.Parent Is Nothing, "All Clients", MyBase.GenerateTitle)
        End Function
    End Class
End Namespace
