Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports IxbeDor.Interfaces

Namespace Classes
    ''' <summary>
    ''' ObservableCollection that can add, move and replace in batches. A batch raises one Reset
    ''' when it is done (none when silent), and nothing while SuppressCollectionChanged is True.
    ''' </summary>
    Public Class BindableCollection(Of T)
        Inherits ObservableCollection(Of T)
        Implements IBindableCollection(Of T)

        Public Sub New()
        End Sub

        Public Sub New(items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub

        ''' <summary>
        ''' itemAdded runs for every item that enters the collection, silent or not (the parent
        ''' of menu entries and tree nodes is set through it).
        ''' </summary>
        Friend Sub New(itemAdded As Action(Of T))
            _itemAdded = itemAdded
        End Sub
        Private ReadOnly _itemAdded As Action(Of T)

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If _itemAdded IsNot Nothing Then _itemAdded(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            If _itemAdded IsNot Nothing Then _itemAdded(item)
        End Sub

        Public Property SuppressCollectionChanged As Boolean Implements IBindableCollection.SuppressCollectionChanged

        Public Overloads Sub Add(item As T, Optional silent As Boolean = False) Implements IBindableCollection(Of T).Add
            RunBatch(Sub() MyBase.Add(item), silent, False)
        End Sub

        Public Sub AddRange(items As IEnumerable(Of T), Optional silent As Boolean = False) Implements IBindableCollection(Of T).AddRange
            If items Is Nothing Then Return
            ' The items are copied first, so a range taken from this very collection is safe.
            Dim toAdd = items.ToList()
            RunBatch(Sub()
                         For Each entry In toAdd
                             MyBase.Add(entry)
                         Next
                     End Sub, silent, True)
        End Sub

        Public Overloads Sub Move(source As Integer, destination As Integer, Optional silent As Boolean = False) Implements IBindableCollection(Of T).Move
            RunBatch(Sub() MyBase.Move(source, destination), silent, False)
        End Sub

        Public Overloads Sub Clear(silent As Boolean)
            RunBatch(Sub() MyBase.Clear(), silent, False)
        End Sub

        Public Sub ReplaceWith(items As IEnumerable(Of T), Optional silent As Boolean = False) Implements IBindableCollection(Of T).ReplaceWith
            Dim toAdd = If(items Is Nothing, New List(Of T), items.ToList())
            RunBatch(Sub()
                         MyBase.Clear()
                         For Each entry In toAdd
                             MyBase.Add(entry)
                         Next
                     End Sub, silent, True)
        End Sub

        ''' <summary>
        ''' Runs a change with notifications held back. A batch ends with one Reset unless it is
        ''' silent or the caller keeps notifications suppressed; a single change is raised as such.
        ''' </summary>
        Private Sub RunBatch(change As Action, silent As Boolean, isBatch As Boolean)
            If Not silent AndAlso Not isBatch Then
                change()
                Return
            End If
            Dim wasSuppressed = SuppressCollectionChanged
            SuppressCollectionChanged = True
            Try
                change()
            Finally
                SuppressCollectionChanged = wasSuppressed
            End Try
            If Not silent AndAlso Not wasSuppressed Then
                OnPropertyChanged(New PropertyChangedEventArgs("Count"))
                OnPropertyChanged(New PropertyChangedEventArgs("Item[]"))
                OnCollectionChanged(New NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset))
            End If
        End Sub

        Protected Overrides Sub OnCollectionChanged(e As NotifyCollectionChangedEventArgs)
            If SuppressCollectionChanged Then Return
            MyBase.OnCollectionChanged(e)
        End Sub

        Protected Overrides Sub OnPropertyChanged(e As PropertyChangedEventArgs)
            If SuppressCollectionChanged AndAlso (e.PropertyName = "Count" OrElse e.PropertyName = "Item[]") Then Return
            MyBase.OnPropertyChanged(e)
        End Sub
    End Class
End Namespace
