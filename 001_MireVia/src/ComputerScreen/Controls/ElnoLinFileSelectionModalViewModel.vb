' Lets a grid dialog choose among the given items, with row selection unless another mode is
' passed.
Imports DevExpress.Xpf.Grid
Imports IxbeDor
Imports System.Collections.ObjectModel

Namespace ComputerScreen.Controls
    Public Class ElnoLinFileSelectionModalViewModel
        Inherits ViewModelBase

        ''' <summary>
        ''' The setter raises no change notification, so a new value is seen only when it is read
        ''' again.
        ''' </summary>
        Dim _SelectionMode As MultiSelectMode
        Public Property SelectionMode As MultiSelectMode
            Get
                Return _SelectionMode
            End Get
            Set(ByVal value As MultiSelectMode)
                _SelectionMode = value
            End Set
        End Property

        Dim _items As System.Collections.IEnumerable
        Public ReadOnly Property Items As System.Collections.IEnumerable
            Get
                Return _items
            End Get
        End Property

        Public Sub New(items As System.Collections.IEnumerable, Optional selectionMode As MultiSelectMode = MultiSelectMode.Row)
            _items = items
            _SelectionMode = selectionMode
        End Sub

        ''' <summary>
        ''' Created once and exposed read-only, so selections must be added to and removed from this
        ''' same collection, never replaced.
        ''' </summary>
        Private _selectedItems As New ObservableCollection(Of Classes.ElnoLinFileTargetObject)
        Public ReadOnly Property SelectedItems As ObservableCollection(Of Classes.ElnoLinFileTargetObject)
            Get
                Return _selectedItems
            End Get
        End Property
    End Class
End Namespace
