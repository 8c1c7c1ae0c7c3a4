' Stand-in for DevExpress.Data server mode (DevExpress Data library): IListServer and its
' descriptor/event types, ColumnSortOrder, NotLoadedObject, and the DevExpress.Data.Async.Helpers
' proxy that hands an IListServer's rows to a grid. The proxy here fetches rows on the calling
' thread (no worker thread) but goes through the same get/free, type-info and row handlers.
' Written from the callers in MireVia (EvvaLinListServerBaseClass, EvvaLinListSource).

Imports System.Threading
Imports DevExpress.Data.Filtering

Namespace DevExpress.Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    ''' <summary>Marks a row that a server-mode list has not loaded yet.</summary>
    Public NotInheritable Class NotLoadedObject
        Private Sub New()
        End Sub
    End Class

    Public Class ServerModeOrderDescriptor
        Public Sub New(sortExpression As CriteriaOperator, isDesc As Boolean)
            Me.SortExpression = sortExpression
            Me.IsDesc = isDesc
        End Sub

        Public ReadOnly Property SortExpression As CriteriaOperator
        Public ReadOnly Property IsDesc As Boolean
    End Class

    Public Class ServerModeSummaryDescriptor
    End Class

    Public Class ListSourceGroupInfo
    End Class

    Public Class ServerModeExceptionThrownEventArgs
        Inherits EventArgs
    End Class

    Public Class ServerModeInconsistencyDetectedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A list that filters, sorts and loads its rows itself (server mode).</summary>
    Public Interface IListServer
        Inherits IList

        Sub Apply(filterCriteria As CriteriaOperator, sortInfo As ICollection(Of ServerModeOrderDescriptor), groupCount As Integer, groupSummaryInfo As ICollection(Of ServerModeSummaryDescriptor), totalSummaryInfo As ICollection(Of ServerModeSummaryDescriptor))
        Event ExceptionThrown As EventHandler(Of ServerModeExceptionThrownEventArgs)
        Event InconsistencyDetected As EventHandler(Of ServerModeInconsistencyDetectedEventArgs)
        Function FindIncremental(expression As CriteriaOperator, value As String, startIndex As Integer, searchUp As Boolean, ignoreStartRow As Boolean, allowLoop As Boolean) As Integer
        Function GetAllFilteredAndSortedRows() As IList
        Function GetGroupInfo(parentGroup As ListSourceGroupInfo) As List(Of ListSourceGroupInfo)
        Function GetRowIndexByKey(key As Object) As Integer
        Function GetRowKey(index As Integer) As Object
        Function GetTotalSummary() As List(Of Object)
        Function GetUniqueColumnValues(expression As CriteriaOperator, maxCount As Integer, includeFilteredOut As Boolean) As Object()
        Function LocateByValue(expression As CriteriaOperator, value As Object, startIndex As Integer, searchUp As Boolean) As Integer
        Function PrefetchRows(groupsToPrefetch() As ListSourceGroupInfo, cancellationToken As CancellationToken) As Boolean
        Sub Refresh()
    End Interface

End Namespace

Namespace DevExpress.Data.Async.Helpers

    Public Class ListServerGetOrFreeEventArgs
        Inherits EventArgs

        Public Property ListServerSource As Object
    End Class

    Public Class GetTypeInfoEventArgs
        Inherits EventArgs

        Public Sub New(listServerSource As Object)
            Me.ListServerSource = listServerSource
        End Sub

        Public ReadOnly Property ListServerSource As Object
        Public Property TypeInfo As Object
    End Class

    Public Class GetPropertyDescriptorsEventArgs
        Inherits EventArgs

        Public Sub New(typeInfo As Object)
            Me.TypeInfo = typeInfo
        End Sub

        Public ReadOnly Property TypeInfo As Object
        Public Property PropertyDescriptors As PropertyDescriptorCollection
    End Class

    Public Class GetWorkerThreadRowInfoEventArgs
        Inherits EventArgs

        Public Sub New(typeInfo As Object, workerThreadRow As Object)
            Me.TypeInfo = typeInfo
            Me.WorkerThreadRow = workerThreadRow
        End Sub

        Public ReadOnly Property TypeInfo As Object
        Public ReadOnly Property WorkerThreadRow As Object
        Public Property RowInfo As Object
    End Class

    Public Class GetUIThreadRowEventArgs
        Inherits EventArgs

        Public Sub New(typeInfo As Object, rowInfo As Object)
            Me.TypeInfo = typeInfo
            Me.RowInfo = rowInfo
        End Sub

        Public ReadOnly Property TypeInfo As Object
        Public ReadOnly Property RowInfo As Object
        Public Property UIThreadRow As Object
    End Class

    ''' <summary>A read-only copy of a row's values, taken where the row was loaded.</summary>
    Public Class ReadonlyThreadSafeProxyForObjectFromAnotherThread
        Friend Sub New(originalRow As Object, content() As Object)
            Me.OriginalRow = originalRow
            Me.Content = content
        End Sub

        Public ReadOnly Property OriginalRow As Object
        Friend ReadOnly Property Content As Object()
    End Class

    ''' <summary>Turns rows into copies of their values and back into rows the grid can read.</summary>
    Public MustInherit Class TypeInfoBase
        Public MustOverride ReadOnly Property UIDescriptors As PropertyDescriptorCollection
        Public MustOverride Function GetWorkerThreadRowInfo(workerThreadRow As Object) As Object
        Public MustOverride Function GetUIThreadRow(rowInfo As Object) As Object
    End Class

    Public Class TypeInfoThreadSafe
        Inherits TypeInfoBase

        Private ReadOnly _source As PropertyDescriptorCollection
        Private ReadOnly _ui As PropertyDescriptorCollection

        Public Sub New(sourceDescriptors As PropertyDescriptorCollection)
            _source = sourceDescriptors
            Dim list As New List(Of PropertyDescriptor)
            For i = 0 To sourceDescriptors.Count - 1
                list.Add(New ProxyPropertyDescriptor(sourceDescriptors(i), i))
            Next
            _ui = New PropertyDescriptorCollection(list.ToArray(), True)
        End Sub

        Public Overrides ReadOnly Property UIDescriptors As PropertyDescriptorCollection
            Get
                Return _ui
            End Get
        End Property

        Public Overrides Function GetWorkerThreadRowInfo(workerThreadRow As Object) As Object
            If workerThreadRow Is Nothing Then Return Nothing
            Dim values(_source.Count - 1) As Object
            For i = 0 To _source.Count - 1
                Try
                    values(i) = _source(i).GetValue(workerThreadRow)
                Catch ex As Exception
                    values(i) = Nothing
                End Try
            Next
            Return New ReadonlyThreadSafeProxyForObjectFromAnotherThread(workerThreadRow, values)
        End Function

        Public Overrides Function GetUIThreadRow(rowInfo As Object) As Object
            Return rowInfo
        End Function

        Private Class ProxyPropertyDescriptor
            Inherits PropertyDescriptor

            Private ReadOnly _inner As PropertyDescriptor
            Private ReadOnly _index As Integer

            Public Sub New(inner As PropertyDescriptor, index As Integer)
                MyBase.New(inner.Name, Nothing)
                _inner = inner
                _index = index
            End Sub

            Public Overrides ReadOnly Property ComponentType As Type
                Get
                    Return GetType(ReadonlyThreadSafeProxyForObjectFromAnotherThread)
                End Get
            End Property

            Public Overrides ReadOnly Property IsReadOnly As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides ReadOnly Property PropertyType As Type
                Get
                    Return _inner.PropertyType
                End Get
            End Property

            Public Overrides Function GetValue(component As Object) As Object
                Dim p = TryCast(component, ReadonlyThreadSafeProxyForObjectFromAnotherThread)
                If p Is Nothing Then Return Nothing
                Return p.Content(_index)
            End Function

            Public Overrides Sub SetValue(component As Object, value As Object)
                Throw New NotSupportedException("The row copy is read-only.")
            End Sub

            Public Overrides Function CanResetValue(component As Object) As Boolean
                Return False
            End Function

            Public Overrides Sub ResetValue(component As Object)
            End Sub

            Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
                Return False
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Holds the handlers through which the proxy gets and frees the list server, learns its
    ''' columns and turns its rows into rows for the grid.
    ''' </summary>
    Public Class AsyncListServerCore
        Public Sub New(context As SynchronizationContext)
            Me.Context = context
        End Sub

        Private ReadOnly Property Context As SynchronizationContext
        Public Property ListServerGet As EventHandler(Of ListServerGetOrFreeEventArgs)
        Public Property ListServerFree As EventHandler(Of ListServerGetOrFreeEventArgs)
        Public Property GetTypeInfo As EventHandler(Of GetTypeInfoEventArgs)
        Public Property GetPropertyDescriptors As EventHandler(Of GetPropertyDescriptorsEventArgs)
        Public Property GetWorkerThreadRowInfo As EventHandler(Of GetWorkerThreadRowInfoEventArgs)
        Public Property GetUIThreadRow As EventHandler(Of GetUIThreadRowEventArgs)
    End Class

    ''' <summary>
    ''' The list a grid binds to: it asks the core for the list server, applies the filter and
    ''' sort the grid sets, and gives each row back through the core's row handlers.
    ''' </summary>
    Public Class AsyncListServer2DatacontrollerProxy
        Implements IList, ITypedList

        Private ReadOnly _core As AsyncListServerCore
        Private _server As DevExpress.Data.IListServer
        Private _typeInfo As Object
        Private _descriptors As PropertyDescriptorCollection
        Private _applied As Boolean
        Private ReadOnly _rows As New Dictionary(Of Integer, Object)

        Public Sub New(core As AsyncListServerCore)
            _core = core
        End Sub

        Private Function Server() As DevExpress.Data.IListServer
            If _server Is Nothing AndAlso _core.ListServerGet IsNot Nothing Then
                Dim e As New ListServerGetOrFreeEventArgs()
                _core.ListServerGet.Invoke(Me, e)
                _server = TryCast(e.ListServerSource, DevExpress.Data.IListServer)
                If _server IsNot Nothing AndAlso _core.GetTypeInfo IsNot Nothing Then
                    Dim ti As New GetTypeInfoEventArgs(_server)
                    _core.GetTypeInfo.Invoke(Me, ti)
                    _typeInfo = ti.TypeInfo
                    If _core.GetPropertyDescriptors IsNot Nothing Then
                        Dim pd As New GetPropertyDescriptorsEventArgs(_typeInfo)
                        _core.GetPropertyDescriptors.Invoke(Me, pd)
                        _descriptors = pd.PropertyDescriptors
                    End If
                End If
            End If
            If _server IsNot Nothing AndAlso Not _applied Then
                _applied = True
                _server.Apply(Nothing, Nothing, 0, Nothing, Nothing)
            End If
            Return _server
        End Function

        ''' <summary>Drops the loaded rows; they are read again from the list server.</summary>
        Public Sub Refresh()
            If _server IsNot Nothing Then _server.Refresh()
            _rows.Clear()
        End Sub

        Default Public Property Item(index As Integer) As Object Implements IList.Item
            Get
                Dim row As Object = Nothing
                If _rows.TryGetValue(index, row) Then Return row
                Dim s = Server()
                If s Is Nothing OrElse index < 0 OrElse index >= s.Count Then Return Nothing
                row = s(index)
                If _core.GetWorkerThreadRowInfo IsNot Nothing AndAlso _core.GetUIThreadRow IsNot Nothing Then
                    Dim w As New GetWorkerThreadRowInfoEventArgs(_typeInfo, row)
                    _core.GetWorkerThreadRowInfo.Invoke(Me, w)
                    Dim u As New GetUIThreadRowEventArgs(_typeInfo, w.RowInfo)
                    _core.GetUIThreadRow.Invoke(Me, u)
                    row = u.UIThreadRow
                End If
                _rows(index) = row
                Return row
            End Get
            Set(value As Object)
                Throw New NotSupportedException("The list is read-only.")
            End Set
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Dim s = Server()
                Return If(s Is Nothing, 0, s.Count)
            End Get
        End Property

        Public Function GetItemProperties(listAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
            Server()
            Return If(_descriptors, New PropertyDescriptorCollection(Nothing))
        End Function

        Public Function GetListName(listAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
            Return ""
        End Function

        Public ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property

        Public Function Add(value As Object) As Integer Implements IList.Add
            Throw New NotSupportedException("The list is read-only.")
        End Function

        Public Sub Clear() Implements IList.Clear
            Throw New NotSupportedException("The list is read-only.")
        End Sub

        Public Function Contains(value As Object) As Boolean Implements IList.Contains
            Return IndexOf(value) >= 0
        End Function

        Public Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            For i = 0 To Count - 1
                If Object.Equals(Item(i), value) Then Return i
            Next
            Return -1
        End Function

        Public Sub Insert(index As Integer, value As Object) Implements IList.Insert
            Throw New NotSupportedException("The list is read-only.")
        End Sub

        Public Sub Remove(value As Object) Implements IList.Remove
            Throw New NotSupportedException("The list is read-only.")
        End Sub

        Public Sub RemoveAt(index As Integer) Implements IList.RemoveAt
            Throw New NotSupportedException("The list is read-only.")
        End Sub

        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            For i = 0 To Count - 1
                array.SetValue(Item(i), index + i)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(0, Count).Select(Function(i) Item(i)).GetEnumerator()
        End Function
    End Class

End Namespace
