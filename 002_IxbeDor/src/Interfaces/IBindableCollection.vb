Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace Interfaces
    ''' <summary>
    ''' A list that bound views watch. While SuppressCollectionChanged is True it raises no
    ''' CollectionChanged, so a batch of changes can be announced once.
    ''' </summary>
    Public Interface IBindableCollection
        Inherits INotifyCollectionChanged, INotifyPropertyChanged

        Property SuppressCollectionChanged As Boolean
    End Interface

    ''' <summary>
    ''' silent = True makes the change without telling bound views about it.
    ''' </summary>
    Public Interface IBindableCollection(Of T)
        Inherits IList(Of T), IBindableCollection

        Overloads Sub Add(item As T, Optional silent As Boolean = False)
        Sub AddRange(items As IEnumerable(Of T), Optional silent As Boolean = False)
        Sub Move(source As Integer, destination As Integer, Optional silent As Boolean = False)
        Sub ReplaceWith(items As IEnumerable(Of T), Optional silent As Boolean = False)
    End Interface
End Namespace
