Imports System.ComponentModel
Imports IxbeDor.Controls.SearchableTree.Interfaces

Namespace Controls.TreePresenter.Interfaces
    ''' <summary>
    ''' A tree beside content that follows its selection, under a title.
    ''' </summary>
    Public Interface ITreePresenterViewModel
        Inherits INotifyPropertyChanged
        ReadOnly Property SearchableTreeViewModel As ISearchableTreeViewModel
        ReadOnly Property Content As IUpdateReceiver
        ReadOnly Property Title As String
    End Interface
End Namespace

Namespace Controls.TreePresenter.Classes
    ''' <summary>
    ''' Tells its content each item selected in its tree and titles itself after the item.
    ''' </summary>
    Public Class TreePresenterViewModel
        Inherits ViewModelBase
        Implements Interfaces.ITreePresenterViewModel

        Private ReadOnly _tree As ISearchableTreeViewModel
        Private ReadOnly _content As IUpdateReceiver
        Private _title As String

        Public Sub New(treeViewModel As ISearchableTreeViewModel, content As IUpdateReceiver, Optional header As Object = Nothing)
            _tree = treeViewModel
            _content = content
            Me.Header = header
            If _tree IsNot Nothing Then
                AddHandler _tree.PropertyChanged, AddressOf Tree_PropertyChanged
                If _tree.SelectedItem IsNot Nothing Then OnSelectionChanged()
            End If
        End Sub

        ''' <summary>
        ''' Extra content shown over the tree.
        ''' </summary>
        Public ReadOnly Property Header As Object

        Public ReadOnly Property SearchableTreeViewModel As ISearchableTreeViewModel Implements Interfaces.ITreePresenterViewModel.SearchableTreeViewModel
            Get
                Return _tree
            End Get
        End Property

        Public ReadOnly Property Content As IUpdateReceiver Implements Interfaces.ITreePresenterViewModel.Content
            Get
                Return _content
            End Get
        End Property

        Public ReadOnly Property Title As String Implements Interfaces.ITreePresenterViewModel.Title
            Get
                Return _title
            End Get
        End Property

        ''' <summary>
        ''' The title for the selected item: its header.
        ''' </summary>
        Protected Overridable Function GenerateTitle() As String
            Dim item = _tree.SelectedItem
            Return If(item Is Nothing, String.Empty, item.Header)
        End Function

        Private Sub Tree_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If e.PropertyName = "SelectedItem" Then OnSelectionChanged()
        End Sub

        Private Sub OnSelectionChanged()
            Dim item = _tree.SelectedItem
            If item Is Nothing Then Return
            SetProperty(_title, GenerateTitle(), "Title")
            If _content IsNot Nothing Then _content.Update(item)
        End Sub
    End Class
End Namespace
