Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Repositories
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers.Exceptions
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports MireVia.MessagingService

''' <summary>
''' This is a virtual list for DevExpress server mode. _currentOrder holds the matching keys in sort
''' order and _itemList has one slot per key, which is Nothing until the row is loaded.
''' _allKnownItems caches loaded rows by key across filter and sort changes.
''' </summary>
Public MustInherit Class EvvaLinListServerBaseClass(Of T)
    Implements IListServer,
               ITypedList

    Public Sub New()
        ' The properties are sorted by name once. The same collection is handed to the grid by
        ' GetItemProperties.
        _pdc = TypeDescriptor.GetProperties(GetType(T))
        _pdc = _pdc.Sort()

        _allKnownItems = New Dictionary(Of Object, T)
        _itemList = New List(Of T)
        _currentOrder = New List(Of Object)
    End Sub

    Private _lockObject As New Object
    Private _pdc As PropertyDescriptorCollection
    Friend _itemList As List(Of T)

    Private _lastCriteria As String = Nothing
    Private _lastSort As String = Nothing

#Region "IListServer Methods"

    Private _currentSnapshotKey As String
    Private _currentCriteria As EvvaLinCriteria
    Private _currentSortOrder As EvvaLinCriteria
    Private _allKnownItems As Dictionary(Of Object, T)
    Private _currentOrder As List(Of Object)

    Private _sureHaveAllKeys As Boolean
    Protected AliasDictionary As New Dictionary(Of String, String)
    Protected SecretDictionary As New Dictionary(Of String, String)

    ''' <summary>
    ''' The same list instance is always returned and it is refilled on each key fetch, so holders
    ''' of the reference see the new keys.
    ''' </summary>
    Private ReadOnly _currentKeys As List(Of Object) = New List(Of Object)
    Public ReadOnly Property CurrentKeys As IList(Of Object)
        Get
            Return _currentKeys
        End Get
    End Property

    Public Sub Apply(filterCriteria As CriteriaOperator,
                     sortInfo As ICollection(Of ServerModeOrderDescriptor),
                     groupCount As Integer,
                     groupSummaryInfo As ICollection(Of ServerModeSummaryDescriptor),
                     totalSummaryInfo As ICollection(Of ServerModeSummaryDescriptor)) Implements IListServer.Apply

        Dim criteriaOperatorHasChanged As Boolean = False
        Dim sortOperatorHasChanged As Boolean = False

        Dim filterCriteriaOperator As EvvaLinCriteria
        If filterCriteria Is Nothing Then
            filterCriteriaOperator = New EvvaLinCriteria
            filterCriteriaOperator.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty
        Else
            filterCriteriaOperator = ListSourceHelpers.ConvertDevExpressCriteriaToEvvaLinCriteria(filterCriteria,
                                                                                                  AliasDictionary,
                                                                                                  SecretDictionary)
        End If

        'you must only apply sorts that are not overridden by other categories; therefore the conditional must be based on the "orders" of sort
        Dim sortOrderOperator As EvvaLinCriteria
        If sortInfo Is Nothing Then
            sortOrderOperator = New EvvaLinCriteria
            sortOrderOperator.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.Empty
        Else
            sortOrderOperator = New EvvaLinCriteria
            sortOrderOperator.CriteriaOperator = EvvaLinCriteria.CriteriaOperators.CriteriaAnd

            For Each sorter As ServerModeOrderDescriptor In sortInfo
                ' Only plain property sort expressions are used. Any other sort expression is
                ' ignored.
                If sorter.SortExpression.GetType Is GetType(OperandProperty) Then
                    Dim sortProp As String = DirectCast(sorter.SortExpression, OperandProperty).PropertyName


                    ' Grid column names are mapped to their aliased names before they are put in
                    ' the sort criteria.
                    If AliasDictionary.ContainsKey(sortProp) Then
                        sortProp = AliasDictionary(sortProp)
                    End If

                    ' The sort direction is passed as a criteria per property: IsNotBlank for
                    ' descending, IsBlank for ascending, all joined with And.
                    If sorter.IsDesc Then
                        sortOrderOperator.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaIsNotBlank(EvvaLinCriteria.CreateCriteriaIdentifier(sortProp)))
                    Else
                        sortOrderOperator.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaIsBlank(EvvaLinCriteria.CreateCriteriaIdentifier(sortProp)))
                    End If
                End If
            Next
        End If

        ' Filters are compared by their converted expression text. The first call always counts as
        ' a change because nothing has been stored yet.
        If _lastCriteria Is Nothing OrElse Not (filterCriteriaOperator.ConvertToExpression = _lastCriteria) Then
            criteriaOperatorHasChanged = True
            _lastCriteria = filterCriteriaOperator.ConvertToExpression
        End If

        If _lastSort Is Nothing OrElse Not (sortOrderOperator.ConvertToExpression = _lastSort) Then
            sortOperatorHasChanged = True
            _lastSort = sortOrderOperator.ConvertToExpression
        End If

        ' Keys are fetched again only when the filter or the sort differs from the last call. A
        ' repeated Apply with the same settings leaves the list and the cache untouched.
        If criteriaOperatorHasChanged OrElse
           sortOperatorHasChanged Then
            SyncLock _lockObject
                If EmptyCacheOnDisplayChangeAction Then
                    _allKnownItems.Clear()
                End If

                Select Case KeyRetrievalMode
                    Case KeyRetrievalModes.AllAtOnce

                        _currentOrder = GetKeysBasedOnCriteria(filterCriteriaOperator, sortOrderOperator)

                        ' When the filter is the same and the key count matches, slots are
                        ' overwritten in place so the list keeps its length. Otherwise the list is
                        ' rebuilt with one slot per key.
                        If criteriaOperatorHasChanged OrElse Not _currentOrder.Count = _itemList.Count Then

                            ' A changed count under an unchanged filter means the source itself
                            ' changed between fetches. This is only signalled in AllAtOnce mode.
                            If Not criteriaOperatorHasChanged AndAlso
                               _currentOrder.Count > 0 AndAlso
                               _itemList.Count > 0 AndAlso
                               Not _currentOrder.Count = _itemList.Count Then
                                'There may be changes behind the scenes that would cause this!
                                IndicateSourceDataMayHaveChanged()
                            End If

                            ' Rows already in the cache are reused. Every other slot stays Nothing
                            ' until it is first read.
                            _itemList.Clear()
                            For Each key As Object In _currentOrder
                                If _allKnownItems.ContainsKey(key) Then
                                    _itemList.Add(_allKnownItems(key))
                                Else
                                    _itemList.Add(Nothing)
                                End If
                            Next
                        Else
                            Dim index As Integer = 0
                            For Each key As Object In _currentOrder
                                If _allKnownItems.ContainsKey(key) Then
                                    _itemList(index) = _allKnownItems(key)
                                Else
                                    _itemList(index) = Nothing
                                End If
                                index += 1
                            Next
                        End If

                    Case KeyRetrievalModes.DoublePageSize

                        ' Only the first 2 * PageSize keys are fetched here. The rest are fetched
                        ' on demand in FillListPageBasedOnIndex.
                        _currentOrder = GetKeysBasedOnCriteria(filterCriteriaOperator, sortOrderOperator, 2 * PageSize)

                        If criteriaOperatorHasChanged OrElse Not _currentOrder.Count = _itemList.Count Then
                            _itemList.Clear()
                            For Each key As Object In _currentOrder
                                If _allKnownItems.ContainsKey(key) Then
                                    _itemList.Add(_allKnownItems(key))
                                Else
                                    _itemList.Add(Nothing)
                                End If
                            Next
                        Else
                            Dim index As Integer = 0
                            For Each key As Object In _currentOrder
                                If _allKnownItems.ContainsKey(key) Then
                                    _itemList(index) = _allKnownItems(key)
                                Else
                                    _itemList(index) = Nothing
                                End If
                                index += 1
                            Next
                        End If

                        ' Fewer keys than the limit means the query returned all of them. With
                        ' PageSize 50 the limit is 100: 73 keys sets this to True, exactly 100
                        ' leaves it False. A later access past the first page then fetches the
                        ' full key list.
                        _sureHaveAllKeys = _currentOrder.Count < (2 * PageSize)
                End Select
            End SyncLock

            ' These are stored for later page and key fetches in FillListPageBasedOnIndex.
            _currentCriteria = filterCriteriaOperator
            _currentSortOrder = sortOrderOperator
        End If


    End Sub

    Public Event ExceptionThrown As EventHandler(Of ServerModeExceptionThrownEventArgs) Implements IListServer.ExceptionThrown

    ''' <summary>
    ''' HOW IS THIS DIFFERENT FROM LOCATE BY VALUE??????????????????????????????????????
    ''' </summary>
    ''' <param name="expression">The criteria object. The property name is stored in its PropertyName property.</param>
    ''' <param name="value">The incremental search value.</param>
    ''' <param name="startIndex">The current row index.</param>
    ''' <param name="searchUp">true if searching up; false for an incremental search down.</param>
    ''' <param name="ignoreStartRow">true if the start row should be excluded from a search scope; otherwise, false.</param>
    ''' <param name="allowLoop">true if the end (top) of the data shape should connect with its beginning (for the VisualRange see below). Otherwise false.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindIncremental(expression As CriteriaOperator,
                                    value As String,
                                    startIndex As Integer,
                                    searchUp As Boolean,
                                    ignoreStartRow As Boolean,
                                    allowLoop As Boolean) As Integer Implements IListServer.FindIncremental
        ' Not implemented: IListServer requires this member for other data sources, but these
        ' list sources are never searched this way, so it throws.
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Unloaded slots are skipped, so the result can be shorter than Count.
    ''' </summary>
    Public Function GetAllFilteredAndSortedRows() As IList Implements IListServer.GetAllFilteredAndSortedRows
        Dim result As New List(Of T)
        For Each item As T In _itemList
            If item IsNot Nothing Then
                result.Add(item)
            End If
        Next
        Return result
    End Function

    'This is not meant to be a treeview **yet**
    Public Function GetGroupInfo(parentGroup As ListSourceGroupInfo) As List(Of ListSourceGroupInfo) Implements IListServer.GetGroupInfo
        Return Nothing
    End Function

    'WARNING: This has a dependency on the GetItemKey location
    Public Function GetRowIndexByKey(key As Object) As Integer Implements IListServer.GetRowIndexByKey
        SyncLock (_lockObject)
            For i As Integer = 0 To _itemList.Count - 1
                If Not _itemList(i) Is Nothing AndAlso
                   GetItemKey(_itemList(i)).Equals(key) Then
                    Return i
                End If
            Next
            Dim orderIndex As Integer = _currentOrder.IndexOf(key)
            If orderIndex >= 0 AndAlso orderIndex < _itemList.Count Then
                Return orderIndex
            End If
        End SyncLock

        Return -1
    End Function

    'WARNING: This has a dependency on the GetItemKey location
    Public Function GetRowKey(index As Integer) As Object Implements IListServer.GetRowKey
        ' An unloaded row is loaded first, because the key is read from the item itself. An index
        ' at or past Count returns Nothing.
        SyncLock (_lockObject)
            If index < _itemList.Count Then
                If _itemList(index) Is Nothing Then
                    FillListPageBasedOnIndex(index)
                End If
                Return GetItemKey(_itemList(index))
            End If
        End SyncLock
        Return Nothing
    End Function

    Public Function GetTotalSummary() As List(Of Object) Implements IListServer.GetTotalSummary
        'This should be the number of records
        Dim ret As New List(Of Object)
        ' The record count is returned as a string, as the only element of the list.
        ret.Add(_itemList.Count.ToString)
        Return ret
    End Function

    '???? There are time ocnstraints .. BUT, really the design of this was not
    '       anticipated to make excel functions like unique returns.
    Public Function GetUniqueColumnValues(expression As CriteriaOperator,
                                          maxCount As Integer,
                                          includeFilteredOut As Boolean) As Object() Implements IListServer.GetUniqueColumnValues
        Dim ret As New List(Of String)

        Dim listEnumerator As IEnumerator
        listEnumerator = _pdc.GetEnumerator

        Try
            Dim listpropertyDescriptor As PropertyDescriptor
            Do While listEnumerator.MoveNext

                listPropertyDescriptor = listEnumerator.Current

            Loop
        Finally
            If TypeOf listEnumerator Is IDisposable Then
                DirectCast(listEnumerator, IDisposable).Dispose()
            End If
        End Try

        Return ret.ToArray
    End Function

    Public Event InconsistencyDetected As EventHandler(Of ServerModeInconsistencyDetectedEventArgs) Implements IListServer.InconsistencyDetected

    ''' <summary>
    ''' HOW IS THIS DIFFERENT FROM INCREMENTAL SEARCH??????????????????????????????????????
    ''' </summary>
    ''' <param name="expression">The criteria object. The property name is stored in its PropertyName property.</param>
    ''' <param name="value">The value to locate.</param>
    ''' <param name="startIndex">The current row index.</param>
    ''' <param name="searchUp">true if searching up; false for an incremental search down.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LocateByValue(expression As CriteriaOperator,
                                  value As Object,
                                  startIndex As Integer,
                                  searchUp As Boolean) As Integer Implements IListServer.LocateByValue
        ' Not implemented: IListServer requires this member for other data sources, but these
        ' list sources are never searched this way, so it throws.
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' I think that this one is provided if you want to control the record retrieval yourself
    ''' but you need a good plan in place for proper assessemnt for the way most of these work
    ''' besides, we need everything to be async anyway and the glue you would need to add for
    ''' this is less due the time comsumption than not understanding it or knowing for sure what
    ''' to ask ... so I am punting it for now.
    ''' </summary>
    ''' <param name="groupsToPrefetch">The groups, for which to retrieve rows.</param>
    ''' <param name="cancellationToken">An object that can propagate notifications to cancel an operation.</param>
    ''' <returns></returns>
    ''' <remarks>The groups can be identified by their ListSourceGroupInfo.PageSize property.
    ''' The PrefetchRows method should run on a thread other than the user interface thread,
    ''' because it should be able to have long execution times without interrupting user activity.
    ''' These long execution times will also make it possible to pass the cancellationToken.IsCancellationRequested
    ''' property value to the server’s GetPageRowsAsync() method.</remarks>
    Public Function PrefetchRows(groupsToPrefetch() As ListSourceGroupInfo, cancellationToken As Threading.CancellationToken) As Boolean Implements IListServer.PrefetchRows
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' This is not the same as apply.... so this is meant to refresh only¿¿¿¿
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Refresh() Implements IListServer.Refresh
        ' The cached rows are dropped and every slot is blanked, but the key list and the length
        ' stay the same. Rows load again on their next access, and the keys are not fetched again.
        SyncLock _lockObject
            _allKnownItems.Clear()
            For i As Integer = 0 To _itemList.Count - 1
                _itemList(i) = Nothing
            Next
        End SyncLock
    End Sub
#End Region

#Region "ITypedList Methods"
    ''' <summary>
    ''' This Method is not needed since we cannot easily convert into an array.
    ''' This is the "constraint" can be worked out (an ArrayList maybe ?) but that
    ''' has a performance cost and has so far (considering on 10,000 records has
    ''' been addressed) no one has had that issue.
    ''' </summary>
    ''' <param name="array"></param>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' This is provided to retrun the curent "count" and IMHO is a BAD idea. In this function 
    '''   count is the returned value freezing the underlying dataset and allowing sort in 
    '''   place without updating the total displayed. If you use the count of the List returned
    '''   during a Net queery on the data you will get the whole of the set actually being 
    '''   provided when you thought you were getting a pseudo page. I suggest that you use
    '''   a virtual coun returned for the source (or provide this based on the real count for
    '''   acurate sort that do not freeze the set count) rather than use this with the current
    '''   paging designs.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            'Following the warning example, return the current filtered count
            '   as this is generally expected to be the total count for the grid
            Return _itemList.Count
        End Get
    End Property

    ''' <remarks>This property is intended to continue to return false, it is not a 
    ''' consideration here, but it exsists because we need to implement Is Snychronized
    ''' becasue it is part of the IList "implements". So we have that interaction only.
    ''' </remarks>
    'Default returns false
    Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
        Get
            Throw New NotImplementedException
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _itemList.GetEnumerator
    End Function

    ''' <summary>
    ''' This does not seem to be important we can eithe break the conrtact
    '''  as we have done with the threw an not implemented exception or try to 
    '''  work on it if there is some benefit
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(value As Object) As Integer Implements IList.Add
        Throw New NotImplementedException
    End Function

    Public Sub Clear() Implements IList.Clear
        Throw New NotImplementedException
    End Sub

    Public Function Contains(value As Object) As Boolean Implements IList.Contains
        Throw New NotImplementedException
    End Function

    Public Function IndexOf(value As Object) As Integer Implements IList.IndexOf
        Throw New NotImplementedException
    End Function

    Public Sub Insert(index As Integer, value As Object) Implements IList.Insert
        Throw New NotImplementedException
    End Sub

    'Default returns false
    Public ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
        Get
            Return False
        End Get
    End Property

    'Default true
    Public ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
        Get

            Return IsListReadOnly
        End Get
    End Property

    ''' <summary>
    ''' Makes sure the row at index and the rows after it are loaded. In DoublePageSize mode, if the
    ''' key list may be incomplete and index is past the first page, all keys are fetched without a
    ''' limit first. The slot list is then rebuilt from them, so the index can be reached.
    ''' </summary>
    Private Sub FillListPageBasedOnIndex(index As Integer)
        If KeyRetrievalMode = KeyRetrievalModes.DoublePageSize AndAlso
           Not _sureHaveAllKeys AndAlso
           index >= PageSize Then
            SyncLock _lockObject
                _currentOrder = GetKeysBasedOnCriteria(_currentCriteria, _currentSortOrder)

                _itemList.Clear()
                For Each key As Object In _currentOrder
                    If _allKnownItems.ContainsKey(key) Then
                        _itemList.Add(_allKnownItems(key))
                    Else
                        _itemList.Add(Nothing)
                    End If
                Next

                _sureHaveAllKeys = True
            End SyncLock

        End If

        Dim keysNeeded As New List(Of Object)
        Dim indexesNeeded As New List(Of Integer)

        Dim currentNumber As Integer = index
        ' Collects up to PageSize keys that are not cached, starting at index. Cached keys are
        ' skipped without counting, so the scan can run past PageSize rows. With PageSize 50 and
        ' index 120, it stops after 50 missing keys or at the end of the list.
        While currentNumber < _currentOrder.Count AndAlso
              keysNeeded.Count < PageSize AndAlso
            currentNumber < _itemList.Count

            If Not _allKnownItems.ContainsKey(_currentOrder(currentNumber)) Then
                keysNeeded.Add(_currentOrder(currentNumber))
                indexesNeeded.Add(currentNumber)
            End If

            currentNumber += 1
        End While

        ' Rows are fetched outside the lock. Keys that were asked for but not returned get the
        ' record from GetNoDataRecord, so their slot is no longer Nothing and is not fetched again
        ' on every access.
        If keysNeeded.Count > 0 Then

            Dim filledItems As Dictionary(Of Object, T) = GetPageRowsByKeysBasedOnCriteria(_currentCriteria, keysNeeded)

            SyncLock _lockObject
                For Each key As Object In filledItems.Keys
                    If _allKnownItems.ContainsKey(key) Then
                        _allKnownItems(key) = filledItems(key)
                    Else
                        _allKnownItems.Add(key, filledItems(key))
                    End If
                Next

                For Each indexInUse As Integer In indexesNeeded
                    ' The slot list can be rebuilt while the rows are fetched outside the lock, so
                    ' each index is checked against both lists before it is written.
                    If indexInUse < _itemList.Count AndAlso indexInUse < _currentOrder.Count Then
                        Dim key As Object = _currentOrder(indexInUse)
                        If _allKnownItems.ContainsKey(key) Then
                            _itemList(indexInUse) = _allKnownItems(key)
                        Else
                            _itemList(indexInUse) = GetNoDataRecord(key)
                        End If
                    End If
                Next
            End SyncLock

        Else
            ' Every key from index onward is already cached, so only the requested slot is filled,
            ' from the cache or with a no-data record.
            SyncLock _lockObject
                If index < _itemList.Count AndAlso index < _currentOrder.Count Then
                    Dim key As Object = _currentOrder(index)
                    If _allKnownItems.ContainsKey(key) Then
                        _itemList(index) = _allKnownItems(key)
                    Else
                        _itemList(index) = GetNoDataRecord(key)
                    End If
                End If
            End SyncLock
        End If

    End Sub

    ''' <summary>
    ''' An empty slot is first filled from the cache when its key is there, with no fetch and no
    ''' message. Otherwise a page is loaded and a GridItemsAddedEventMessage is published for this
    ''' row. An index at or past Count returns Nothing.
    ''' </summary>
    Default Public Property Item(index As Integer) As Object Implements IList.Item
        Get
            If index < _itemList.Count Then
                If _itemList(index) Is Nothing Then

                    If index < _currentOrder.Count AndAlso
                        _allKnownItems.ContainsKey(_currentOrder(index)) Then
                        _itemList(index) = _allKnownItems(_currentOrder(index))
                        Return _itemList(index)
                    End If

                    FillListPageBasedOnIndex(index)

                    MessagingService.MessagingService.Instance.Publish(Of GridItemsAddedEventMessage(Of T))(New GridItemsAddedEventMessage(Of T)(_itemList(index), Nothing))
                End If

                Return _itemList(index)
            End If
            Return Nothing
        End Get
        Set(value As Object)
            Throw New NotImplementedException
        End Set
    End Property

    Public Sub Remove(value As Object) Implements IList.Remove
        Throw New NotImplementedException
    End Sub

    Public Sub RemoveAt(index As Integer) Implements IList.RemoveAt
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' From the SQL Site MSDN(http://www.sqlstream.com/schemas/docs/html/T_System_ComponentModel_ITypedList.htm)
    ''' This Method is called after a GetItemProperties method is called. The GetListName method should return 
    '''  values depending upon 
    '''  true:
    ''' The name of the list or collection when listAccessors is an empty array.
    ''' The name of a related list when listAccessors is not an empty array. For example, if two tables in a DataSet are related, 
    ''' a call to GetListName with an array containing a single DataTable would return the name of the DataTable related to it.
    ''' 
    ''' We are permitting EMPTY Collections (meaning Nothing will appear in the database if that is acurate) and so we return
    ''' our class name, we will NEVER come close to a FK property and so do not resolve issues involving it.
    ''' </summary>
    ''' <param name="listAccessors"></param>
    ''' <returns>NOT nothing</returns>
    ''' <remarks></remarks>
    Public Function GetItemProperties(listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
        Return _pdc
    End Function

    'Default 
    Public Function GetListName(listAccessors() As PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
        Dim objType As Type = GetType(T)
        Return objType.Name
    End Function


#End Region

    Public MustOverride Function GetCriteriaInformation(ltc As EvvaLinCriteria) As ViewModelSummaryInformation

    Public MustOverride Function GetPageRows(relevantIndex As Integer, currentKey As String, ltc As EvvaLinCriteria) As Dictionary(Of Integer, T)

    Public MustOverride Function GetItemKey(item As T) As Object

    ''' <summary>
    ''' Callers that pass no limit use -1. CurrentKeys is cleared and refilled with the result on
    ''' every call.
    ''' </summary>
    Private Function GetKeysBasedOnCriteria(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)
        RaiseEvent DataRequest(True, True)

        Dim res As List(Of Object) = GetAllKeys(searchCriteria, sortOrder, CountLimit)
        _currentKeys.Clear()
        _currentKeys.AddRange(res)

        RaiseEvent DataRequest(False, True)
        ' In DoublePageSize mode this count can be the fetch limit rather than the number of
        ' matching records.
        RaiseEvent RelevantKeysObtained(res.Count)

        Return res
    End Function

    Private Function GetPageRowsByKeysBasedOnCriteria(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, T)
        RaiseEvent DataRequest(True, False)

        Dim res As Dictionary(Of Object, T) = GetPageRowsByKeys(ltcFilter, keys)

        RaiseEvent DataRequest(False, False)

        Return res
    End Function

    Private Sub IndicateSourceDataMayHaveChanged()
        RaiseEvent SourceDataMayHaveChanged()
    End Sub

    Public Event DataRequest(started As Boolean, gettingKeys As Boolean)

    Public Event RelevantKeysObtained(value As Integer)

    Public Event SourceDataMayHaveChanged()

    Public Enum KeyRetrievalModes
        AllAtOnce
        DoublePageSize
    End Enum

    ''' <summary>
    ''' This is the number of keys fetched per row request. In DoublePageSize mode the first key
    ''' fetch is limited to twice this value, which is 100 by default.
    ''' </summary>
    Public Property PageSize As Integer = 50

    Protected Property IsListReadOnly As Boolean = True
    Protected Property KeyRetrievalMode As KeyRetrievalModes = KeyRetrievalModes.AllAtOnce

    Public Overridable Function GetTotalCountAsync() As Task(Of Integer)
        Return Task.FromResult(0)
    End Function

    Public MustOverride Function GetPageRows(relevantIndex As Integer, ltcFilter As EvvaLinCriteria, ltcSort As EvvaLinCriteria) As Dictionary(Of Object, T)

    Public MustOverride Function GetAllKeys(searchCriteria As EvvaLinCriteria, sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As List(Of Object)

    Public MustOverride Function GetPageRowsByKeys(ltcFilter As EvvaLinCriteria, keys As List(Of Object)) As Dictionary(Of Object, T)

    Public MustOverride Function GetNoDataRecord(objectKey As Object) As T

    ''' <summary>
    ''' When this is True, a filter or sort change discards every cached row. By default, rows that
    ''' were already loaded reappear without a fetch.
    ''' </summary>
    Public Property EmptyCacheOnDisplayChangeAction As Boolean = False

    Public Property TargetId() As Integer
    Public Property TargetType() As EvvaLin.Interfaces.ManagedType

    Protected Overridable Function GetExpressionForManagedType(targetType As EvvaLin.Interfaces.ManagedType) As Expression
        Select Case targetType
            Case EvvaLin.Interfaces.ManagedType.Computer
                Return Expression.Create($"client.id eq {TargetId}")
            Case EvvaLin.Interfaces.ManagedType.Location
                Return Expression.Create($"location.id eq {TargetId}")
            Case EvvaLin.Interfaces.ManagedType.Site
                Return Expression.Create($"id eq {TargetId}")
            Case Else
                Throw New InvalidTargetTypeException(targetType)
        End Select
    End Function

    Protected Overridable Function CreateContextualExpression(ltc As EvvaLinCriteria) As Expression
        Dim expr As Expression = CriteriaConverter.ConvertEvvaLinCriteriaToExpression(ltc)
        Dim contextualExpr As Expression = Nothing
        ' TargetId is used as a Boolean here, so 0 adds no restriction and any other value does.
        ' For example, TargetId 42 with Location gives "location.id eq 42", which is combined with
        ' the filter by And.
        If TargetId Then
            contextualExpr = GetExpressionForManagedType(TargetType)
        End If

        ' With no filter expression the target restriction is used on its own. That can also be
        ' Nothing when TargetId is 0.
        If expr Is Nothing Then
            expr = contextualExpr
        Else
            If contextualExpr IsNot Nothing Then
                expr = New BinaryExpression(expr, contextualExpr, Expression.OperationType.And)
            End If
        End If

        Return expr
    End Function

    Protected Overridable Function GenerateDummyRecordName(objectKey As Object) As String
        ' For key 17 this gives "17 no longer available. Please hit refresh".
        Return $"{objectKey} no longer available. Please hit refresh"
    End Function
End Class
