Imports IxbeDor.Classes
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces

Namespace Controls.TreeSelector.Classes
    ''' <summary>
    ''' A dialog that asks for an item of a tree: a caption over the tree, the default button
    ''' (okButtonText, closing with OK) enabled while CanDefaultButtonExecute, and Cancel.
    ''' </summary>
    Public Class TreeSelectorViewModel
        Inherits ViewModelBase
        Implements IDialogButtonProvider

        Private ReadOnly _buttons As New BindableCollection(Of IDialogButton)

        Public Sub New(searchableTreeViewModel As ISearchableTreeViewModel, caption As String, Optional okButtonText As String = "OK")
            Me.SearchableTreeViewModel = searchableTreeViewModel
            Me.Caption = caption
            _buttons.Add(New DialogButton(If(String.IsNullOrEmpty(okButtonText), "OK", okButtonText), DialogResult.OK, AddressOf CanDefaultButtonExecute))
            _buttons.Add(New DialogButton("CANCEL", DialogResult.Cancel))
        End Sub

        Public ReadOnly Property SearchableTreeViewModel As ISearchableTreeViewModel
        Public ReadOnly Property Caption As String

        ''' <summary>
        ''' The default button needs a selected item.
        ''' </summary>
        Public Overridable Function CanDefaultButtonExecute() As Boolean
            Return SearchableTreeViewModel IsNot Nothing AndAlso SearchableTreeViewModel.SelectedItem IsNot Nothing
        End Function

        Public ReadOnly Property Buttons As IBindableCollection(Of IDialogButton) Implements IDialogButtonProvider.Buttons
            Get
                Return _buttons
            End Get
        End Property

        Public ReadOnly Property ShowClose As Boolean Implements IDialogButtonProvider.ShowClose
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace
