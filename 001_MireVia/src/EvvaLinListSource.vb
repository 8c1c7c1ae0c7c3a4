' Adapts a supplied IListServer to DevExpress asynchronous server mode. GetList builds an
' AsyncListServerCore tied to the caller's SynchronizationContext, points its callbacks at the
' private handlers here, and returns the proxy wrapping that core as the bindable list. The core
' calls back to get the list server and to build type info from the server's item properties. It
' then converts rows between worker-thread and UI-thread forms through that type info. Freeing the
' server or calling Cleanup detaches every callback. The generic subclass also exposes
' IBindableCollection(Of T) by forwarding its properties and methods to a separate
' BindableCollection(Of T).
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Data.Async
Imports DevExpress.Data.Async.Helpers
Imports DevExpress.Data.Linq.Helpers
Imports IxbeDor.Classes

Public Class EvvaLinListSource
    Implements IListSource

    ''' <summary>
    ''' Server given at construction; GetListServer hands this same instance to the core each time
    ''' the core asks for one.
    ''' </summary>
    Private _listServer As IListServer
    ''' <summary>
    ''' Assigned only inside GetList, and Refresh dereferences it without a check, so Refresh must
    ''' not be called before GetList.
    ''' </summary>
    Private _proxy As AsyncListServer2DatacontrollerProxy
    ''' <summary>
    ''' Replaced with a new core on every GetList call and set to Nothing by Cleanup, so a second
    ''' GetList never reuses detached callbacks.
    ''' </summary>
    Private _asyncListServerCore As AsyncListServerCore

    Public Sub New(ls As IListServer)
        _listServer = ls
    End Sub

    ''' <summary>
    ''' False tells binding consumers that GetList returns the row list itself rather than a list of
    ''' lists.
    ''' </summary>
    Public ReadOnly Property ContainsListCollection As Boolean Implements IListSource.ContainsListCollection
        Get
            Return False
        End Get
    End Property

    Public Function GetList() As IList Implements IListSource.GetList


        ' SynchronizationContext.Current is read at this moment, so GetList should run on the
        ' thread whose context the core is meant to use for UI-side work.
        _asyncListServerCore = New AsyncListServerCore(Threading.SynchronizationContext.Current) 'Core part of proxy, it can be wrapped or inherited 

        'Handling listserver get/free
        _asyncListServerCore.ListServerGet = AddressOf GetListServer
        _asyncListServerCore.ListServerFree = AddressOf FreeListServer

        'Type/property info
        _asyncListServerCore.GetTypeInfo = AddressOf GetTypeInfo
        _asyncListServerCore.GetPropertyDescriptors = AddressOf GetPropertyDescriptors

        'Data
        _asyncListServerCore.GetWorkerThreadRowInfo = AddressOf GetWorkerThreadRowInfo
        _asyncListServerCore.GetUIThreadRow = AddressOf GetUIThreadRow

        ' The proxy owns the core and is the object data-bound controls actually see; keeping it
        ' in _proxy lets Refresh reach it later.
        _proxy = New AsyncListServer2DatacontrollerProxy(_asyncListServerCore)

        Return _proxy
    End Function

    Private Sub GetUIThreadRow(sender As Object, e As GetUIThreadRowEventArgs)
        ' The DirectCast needs the type info object produced by GetTypeInfo to be a TypeInfoBase;
        ' the same holds for the two handlers below.
        e.UIThreadRow = (DirectCast(e.TypeInfo, TypeInfoBase)).GetUIThreadRow(e.RowInfo)
    End Sub

    Private Sub GetWorkerThreadRowInfo(sender As Object, e As GetWorkerThreadRowInfoEventArgs)
        ' Turns a row fetched on the worker thread into row info that GetUIThreadRow later
        ' converts into the UI-side row.
        e.RowInfo = DirectCast(e.TypeInfo, TypeInfoBase).GetWorkerThreadRowInfo(e.WorkerThreadRow)
    End Sub

    Private Sub GetPropertyDescriptors(sender As Object, e As GetPropertyDescriptorsEventArgs)
        e.PropertyDescriptors = DirectCast(e.TypeInfo, TypeInfoBase).UIDescriptors
    End Sub

    Private Sub GetTypeInfo(sender As Object, e As GetTypeInfoEventArgs)
        ' Descriptors come from the list server's item properties via ListBindingHelper, and the
        ' resulting TypeInfoThreadSafe is the object the other handlers later cast.
        Dim props = Windows.Forms.ListBindingHelper.GetListItemProperties(e.ListServerSource)
        e.TypeInfo = New TypeInfoThreadSafe(props)
    End Sub

    Private Sub FreeListServer(sender As Object, e As ListServerGetOrFreeEventArgs)
        ' Cleanup clears every callback on the core, this one included, so once the server is
        ' freed the core no longer calls back into this instance until GetList wires a new core.
        If Not _asyncListServerCore Is Nothing Then
            Cleanup()
        End If

        e.ListServerSource = Nothing
    End Sub

    Private Delegate Sub GetListServerDelegate(sender As Object, e As ListServerGetOrFreeEventArgs)
    Private Sub GetListServer(sender As Object, e As ListServerGetOrFreeEventArgs)
        ' Always the constructor's server; no new server is created per request.
        e.ListServerSource = _listServer
    End Sub


    Public Sub Refresh()
        _proxy.Refresh()
    End Sub

    ''' <summary>
    ''' Cleanup can run more than once: after the first call the field is Nothing and the body is
    ''' skipped.
    ''' </summary>
    Public Sub Cleanup()
        If _asyncListServerCore IsNot Nothing Then
            _asyncListServerCore.ListServerGet = Nothing
            _asyncListServerCore.ListServerFree = Nothing
            _asyncListServerCore.GetTypeInfo = Nothing
            _asyncListServerCore.GetPropertyDescriptors = Nothing
            _asyncListServerCore.GetWorkerThreadRowInfo = Nothing
            _asyncListServerCore.GetUIThreadRow = Nothing
            _asyncListServerCore = Nothing

        End If

    End Sub
End Class


''' <summary>
''' Layers an IBindableCollection(Of T) surface over the server-mode source. Count, indexing,
''' enumeration and the edit methods all act on _dummyCollection, so they reflect items added
''' through this interface, not the rows the list server supplies.
''' </summary>
Public Class EvvaLinListSource(Of T)
    Inherits EvvaLinListSource
    Implements IxbeDor.Interfaces.IBindableCollection(Of T)

    Private ReadOnly _dummyCollection As IxbeDor.Interfaces.IBindableCollection(Of T)

    Public Sub New(server As IListServer)
        MyBase.New(server)
        ' Created empty for each instance and never replaced, so every forwarding member below can
        ' use it without a Nothing check.
        _dummyCollection = New BindableCollection(Of T)()
    End Sub

    Public ReadOnly Property Count As Integer Implements ICollection(Of T).Count
        Get
            Return _dummyCollection.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of T).IsReadOnly
        Get
            Return _dummyCollection.IsReadOnly
        End Get
    End Property

    Public Property Item(index As Integer) As T Implements IList(Of T).Item
        Get
            Return _dummyCollection.Item(index)
        End Get
        Set(value As T)
            _dummyCollection.Item(index) = value
        End Set
    End Property

    Public Property SuppressCollectionChanged As Boolean Implements IxbeDor.Interfaces.IBindableCollection.SuppressCollectionChanged
        Get
            Return _dummyCollection.SuppressCollectionChanged
        End Get
        Set(value As Boolean)
            _dummyCollection.SuppressCollectionChanged = value
        End Set
    End Property

    Public Event CollectionChanged As Specialized.NotifyCollectionChangedEventHandler Implements IxbeDor.Interfaces.IBindableCollection.CollectionChanged
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements IxbeDor.Interfaces.IBindableCollection.PropertyChanged


    Public Sub Add(item As T) Implements IxbeDor.Interfaces.IBindableCollection(Of T).Add
        _dummyCollection.Add(item)
    End Sub

    Public Sub Add(item As T, Optional silent As Boolean = False) Implements IxbeDor.Interfaces.IBindableCollection(Of T).Add
        _dummyCollection.Add(item, silent)
    End Sub

    Public Sub AddRange(items As IEnumerable(Of T), Optional silent As Boolean = False) Implements IxbeDor.Interfaces.IBindableCollection(Of T).AddRange
        _dummyCollection.AddRange(items)        
    End Sub

    Public Sub Clear() Implements ICollection(Of T).Clear
        _dummyCollection.Clear()
    End Sub
    Public Sub CopyTo(array() As T, arrayIndex As Integer) Implements ICollection(Of T).CopyTo
        _dummyCollection.CopyTo(array, arrayIndex)
    End Sub

    Public Sub Insert(index As Integer, item As T) Implements IList(Of T).Insert
        _dummyCollection.Insert(index, item)
    End Sub

    Public Sub Move(source As Integer, destination As Integer, Optional silent As Boolean = False) Implements IxbeDor.Interfaces.IBindableCollection(Of T).Move
        _dummyCollection.Move(source, destination)
    End Sub

    Public Sub RemoveAt(index As Integer) Implements IList(Of T).RemoveAt
        _dummyCollection.RemoveAt(index)
    End Sub

    Public Sub ReplaceWith(items As IEnumerable(Of T), Optional silent As Boolean = false) Implements IxbeDor.Interfaces.IBindableCollection(Of T).ReplaceWith
        _dummyCollection.ReplaceWith(items)
    End Sub

    Public Function Contains(item As T) As Boolean Implements ICollection(Of T).Contains
        Return _dummyCollection.Contains(item)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return _dummyCollection.GetEnumerator()
    End Function
    Public Function IndexOf(item As T) As Integer Implements IList(Of T).IndexOf
        Return _dummyCollection.IndexOf(item)
    End Function

    Public Function Remove(item As T) As Boolean Implements ICollection(Of T).Remove
        Return _dummyCollection.Remove(item)
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _dummyCollection.GetEnumerator()
    End Function

End Class
