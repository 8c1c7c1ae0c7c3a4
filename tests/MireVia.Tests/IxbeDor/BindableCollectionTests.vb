Imports System.Collections.Specialized
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports Xunit

Namespace IxbeDor
    ''' <summary>
    ''' The batch rules of BindableCollection that the context menus rest on: a batch is announced
    ''' once, a silent change not at all, and menu entries added in a batch or silently still learn
    ''' their parent.
    ''' </summary>
    Public Class BindableCollectionTests

        Private Shared Function Record(collection As BindableCollection(Of Integer)) As List(Of NotifyCollectionChangedAction)
            Dim actions As New List(Of NotifyCollectionChangedAction)
            AddHandler collection.CollectionChanged, Sub(s, e) actions.Add(e.Action)
            Return actions
        End Function

        <Fact>
        Public Sub AddRange_AnnouncesTheBatchOnceAsReset()
            Dim collection As New BindableCollection(Of Integer) From {1}
            Dim actions = Record(collection)

            collection.AddRange({2, 3, 4})

            Assert.Equal({1, 2, 3, 4}, collection.ToArray())
            Assert.Equal({NotifyCollectionChangedAction.Reset}, actions.ToArray())
        End Sub

        <Fact>
        Public Sub SilentChanges_AndSuppression_RaiseNothing()
            Dim collection As New BindableCollection(Of Integer)
            Dim actions = Record(collection)

            collection.Add(1, True)
            collection.AddRange({2, 3}, True)
            collection.SuppressCollectionChanged = True
            collection.Add(4)
            collection.ReplaceWith({5, 6})

            Assert.Empty(actions)
            Assert.Equal({5, 6}, collection.ToArray())

            collection.SuppressCollectionChanged = False
            collection.Add(7)
            Assert.Equal({NotifyCollectionChangedAction.Add}, actions.ToArray())

            collection.Clear(True)
            Assert.Empty(collection)
            Assert.Equal({NotifyCollectionChangedAction.Add}, actions.ToArray())
        End Sub

        <Fact>
        Public Sub MenuEntriesAddedInABatchOrSilently_GetTheirParent()
            Dim folder As New ContextMenuItem("Scripts", Nothing)
            Dim first As New ContextMenuItem("First", Nothing)
            Dim second As New ContextMenuItem("Second", Nothing)

            folder.Children.AddRange({first, second}, False)
            Dim third As New ContextMenuItem("Third", Nothing)
            folder.Children.Add(third, True)

            Assert.Same(folder, first.Parent)
            Assert.Same(folder, second.Parent)
            Assert.Same(folder, third.Parent)
        End Sub
    End Class
End Namespace
