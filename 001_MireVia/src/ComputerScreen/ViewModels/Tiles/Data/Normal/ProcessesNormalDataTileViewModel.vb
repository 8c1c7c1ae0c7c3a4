' Supplies a dashboard tile with three figures for one computer: its three processes with the
' highest CPUTime, its three with the highest MemSize, and a count of its processes that match
' active PROCESSLIST entries. Results are cached in dictionaries keyed by computer ID, and the
' view properties read the entry for the current ObjectId. The dictionaries are filled in two
' ways. SetProperties runs its own queries concurrently. SetPropertyValueByName is handed a
' DataTable built from the QueryAppensions SQL. Both skip an ID that already has an entry, except
' when SetProperties is called with getNewData.
#Region " Imports "

Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Classes.Constants
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.EvvaLinConnection
Imports IxbeDor.Services

#End Region

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class ProcessesNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        ''' <summary>
        ''' Embedded as {0} in each query's column aliases, for example
        ''' `TopThreeProcessesByCPU.Name.{0}`, and passed to GetColumnValue with the same prefix and
        ''' column name, so aliases and lookups must change together.
        ''' </summary>
        Private Shared Guid As Guid = ProcessesTileGUID

#Region " Constructor "

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
#End Region
#Region " Fields "

        ''' <summary>
        ''' Runs through String.Format, where only {1} (the computer ID) is used, so any literal
        ''' brace added to this SQL must be doubled. A '*' in a list entry becomes '%', which
        ''' matches any run of characters in LIKE: an ExeName of "app*" becomes the pattern
        ''' '%app%%'.
        ''' </summary>
        Private ReadOnly _blacklistedCountFormat As String = "
        -- create temp table with .exenames replaced
        CREATE TEMPORARY TABLE temp_wildcardProcesses 
	        SELECT CONCAT('%', REPLACE(pl.ExeName,'*','%'), '%') AS ProcPath, 
	        REPLACE(pl.ProcName, ""*"", ""%"") AS ProcName FROM PROCESSLIST pl 
	        WHERE pl.Status = 1 AND (pl.ExeName LIKE ""%*%"" OR pl.ProcName LIKE ""%*%"");
	        -- try again 
	
        -- create temp table with just the .exe names... 
        CREATE TEMPORARY TABLE temp_processNames 
	        SELECT p.ComputerID, p.Name, SUBSTRING_INDEX(SUBSTRING_INDEX(procpath, '\\', -1),""."",1) AS ProcPath FROM processes p 
	        WHERE p.ComputerID = {1} GROUP BY p.Name;
	
        CREATE TEMPORARY TABLE temp_processNames2 
	        SELECT * FROM temp_processNames;

        SELECT
        ((SELECT COUNT("""") FROM temp_ProcessNames2 tempProc
        JOIN temp_wildcardProcesses twe 
	        ON tempProc.ProcPath LIKE twe.ProcPath 
	        -- no need to add the %'s since we add them in tempWildcardProcess
	        AND tempProc.Name LIKE twe.ProcName)+	
        (SELECT COUNT("""") FROM temp_processNames tempProc
		        JOIN PROCESSLIST pl 
	        ON tempProc.ProcPath LIKE (CONCAT(""%"", pl.ExeName, ""%""))
	        -- no need to add the %'s since we stripped out all but the filename
	        AND tempProc.Name = pl.ProcName
        WHERE pl.Status = 1)) AS SUM FROM DUAL;
			
        DROP TABLE temp_wildcardProcesses;
        DROP TABLE temp_processNames;
        DROP TABLE temp_processNames2;"
#End Region
#Region " Query Appensions "

        ''' <summary>
        ''' Index order is relied on: GetTopThreeProcessesByCpu reads index 0 and
        ''' GetTopThreeProcessesByMemory reads index 1. A new array is built on each read, so
        ''' ObjectId is taken when the property is read, not at construction.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' LIMIT 3 after a descending sort yields fewer than three rows for a computer with
                ' fewer processes. In the blacklist entry the trailing argument 1 has no matching
                ' placeholder, and String.Format ignores it.
                Return New String() {
                    String.Format("SELECT `Name` AS `TopThreeProcessesByCPU.Name.{0}`, " &
                                    "`CPUTime` AS `TopThreeProcessesByCPU.CPUTime.{0}`, " &
                                    "`ProcessID` AS `TopThreeProcessesByCPU.ProcessID.{0}` " &
                                    "FROM `processes` WHERE `ComputerID` = {1} " &
                                    "ORDER BY `CPUTime` DESC LIMIT 3;", Guid, ObjectId),
                    String.Format("SELECT `Name` AS `TopThreeProcessesByMemory.Name.{0}`, " &
                                    "`MemSize` AS `TopThreeProcessesByMemory.MemSize.{0}`, " &
                                    "`ProcessID` AS `TopThreeProcessesByMemory.ProcessID.{0}` " &
                                    "FROM `processes` WHERE `ComputerID` = {1} " &
                                    "ORDER BY `MemSize` DESC LIMIT 3;", Guid, ObjectId),
                    String.Format(_blacklistedCountFormat, Guid, ObjectId, 1)
                    }
            End Get
        End Property

#End Region
#Region " View Backing Fields "

#Region " Top Three "

        ''' <summary>
        ''' Keyed by computer ID, so entries for computers other than the current ObjectId stay
        ''' cached until replaced.
        ''' </summary>
        <DataTileBackingField>
        Private _topThreeByCpuLists As IDictionary(Of Integer, ObservableCollection(Of ProcessViewModel)) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, ObservableCollection(Of ProcessViewModel))

        <DataTileBackingField>
        Private _topThreeByMemoryLists As IDictionary(Of Integer, ObservableCollection(Of ProcessViewModel)) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, ObservableCollection(Of ProcessViewModel))

#End Region
#Region " Blacklisted Processes "

        <DataTileBackingField()>
        Private _blacklistedProcessesCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)

#End Region

#End Region
#Region " View Properties "

        <DataboundViewProperty>
        Public ReadOnly Property TopThreeProcessesByCPU As ObservableCollection(Of ProcessViewModel)
            Get
                ' Nothing, rather than an empty collection, means no load has stored an entry for
                ' this computer. An empty collection means a query ran and returned no rows.
                Return If(_topThreeByCpuLists.ContainsKey(ObjectId),
                          _topThreeByCpuLists(ObjectId),
                          Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property TopThreeProcessesByMemory As ObservableCollection(Of ProcessViewModel)
            Get
                Return If(_topThreeByMemoryLists.ContainsKey(ObjectId),
                          _topThreeByMemoryLists(ObjectId),
                          Nothing)
            End Get
        End Property

        <DataboundViewProperty()>
        Public ReadOnly Property BlacklistedProcessesCount As Integer
            Get
                ' A missing entry also reads as 0, so the view cannot tell "not loaded yet" from a
                ' real count of zero.
                Return If(_blacklistedProcessesCounts.ContainsKey(ObjectId),
                          _blacklistedProcessesCounts(ObjectId),
                          0)
            End Get
        End Property

#End Region
#Region " Property Setters "

        ''' <summary>
        ''' Fills a cache entry from a DataTable whose columns carry the aliased names from
        ''' QueryAppensions, matching the property name case-insensitively. An existing entry for
        ''' ObjectId is never overwritten here, so the first table delivered wins until
        ''' SetProperties runs with getNewData.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                Select Case propertyName.ToLowerInvariant()
                    Case "topthreeprocessesbycpu"
                        If Not _topThreeByCpuLists.ContainsKey(ObjectId) Then

                            ' The empty collection is added before the rows. If a conversion
                            ' throws partway, the entry keeps the rows added so far. Because the
                            ' key now exists, neither this method nor SetProperties without
                            ' getNewData refills it.
                            _topThreeByCpuLists.Add(ObjectId, New ObservableCollection(Of ProcessViewModel))

                            For Each row As DataRow In dataTable.Rows
                                ' Convert accepts any numeric column type, unlike the exact-type
                                ' Field(Of T) reads in GetTopThreeProcessesByCpu.
                                _topThreeByCpuLists(ObjectId).Add(
                                    New ProcessViewModel() With {.ProcessName = GetColumnValue(row, "TopThreeProcessesByCPU", "Name", Guid).ToString(),
                                                                 .CPUPercent = Convert.ToInt32(GetColumnValue(row, "TopThreeProcessesByCPU", "CPUTime", Guid)),
                                                                 .ProcessId = Convert.ToInt64(GetColumnValue(row, "TopThreeProcessesByCPU", "ProcessID", Guid))})
                            Next
                        End If
                    Case "topthreeprocessesbymemory"
                        If Not _topThreeByMemoryLists.ContainsKey(ObjectId) Then

                            _topThreeByMemoryLists.Add(ObjectId, New ObservableCollection(Of ProcessViewModel))

                            For Each row As DataRow In dataTable.Rows
                                ' MemSize is integer-divided by 1024, as in
                                ' GetTopThreeProcessesByMemory: 524288 becomes 512, 1500 becomes
                                ' 1, and anything under 1024 becomes 0.
                                _topThreeByMemoryLists(ObjectId).Add(
                                    New ProcessViewModel() With {.ProcessName = GetColumnValue(row, "TopThreeProcessesByMemory", "Name", Guid).ToString(),
                                                                 .MemoryUsage = Convert.ToInt64(GetColumnValue(row, "TopThreeProcessesByMemory", "MemSize", Guid)) \ 1024,
                                                                 .ProcessId = Convert.ToInt64(GetColumnValue(row, "TopThreeProcessesByMemory", "ProcessID", Guid))})
                            Next
                        End If
                    Case "blacklistedprocessescount"
                        ' Only a single-row result is accepted, and its first cell is the SUM
                        ' column of the blacklist query. Zero rows or several rows leave the entry
                        ' absent.
                        If Not _blacklistedProcessesCounts.ContainsKey(ObjectId) AndAlso dataTable.Rows.Count = 1 Then
                            _blacklistedProcessesCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                        End If
                End Select
            Catch ex As Exception
                ' Exceptions are logged and swallowed, so a bad table leaves the tile showing
                ' whatever the dictionaries already hold.
                UtilityMethods.LogException("ProcessesNormalTile.SetPropertyValueByName", ex, False)
            End Try

        End Sub

#End Region
#Region " Get Properties "

        ''' <summary>
        ''' Fetches each entry missing for ObjectId, or all three when getNewData is True. The
        ''' fetches run concurrently, and each result is stored with AddReplace as soon as it
        ''' arrives.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                                         Optional ignoreThrottle As Boolean = False) As Task
            ' Set before any query runs, so it records when the load started even if every query
            ' fails.
            DataAccessDate = DateTime.Now
            Try
                Dim uow As IUnitOfWork = GetUnitOfWork()
                Dim tasks = New List(Of Task)()
                ' Captured so each continuation stores its result under the ID that was current
                ' when the load began, even if ObjectId changes before the query finishes.
                Dim computerId = ObjectId

                If Not _topThreeByCpuLists.ContainsKey(ObjectId) OrElse getNewData Then
                    ' If the fetch faults, getTask.Result rethrows inside the continuation and
                    ' faults it. Task.WhenAll then throws into the Catch below, while results from
                    ' the other continuations are still stored.
                    tasks.Add(GetTopThreeProcessesByCpu(uow) _
                        .ContinueWith(Sub(getTask) _
                                          UtilityMethods.AddReplace(_topThreeByCpuLists, computerId, getTask.Result)))
                End If

                If Not _topThreeByMemoryLists.ContainsKey(ObjectId) OrElse getNewData Then
                    tasks.Add(GetTopThreeProcessesByMemory(uow) _
                        .ContinueWith(Sub(getTask) _
                                          UtilityMethods.AddReplace(_topThreeByMemoryLists, computerId, getTask.Result)))
                End If

                If Not _blacklistedProcessesCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    tasks.Add(GetBlacklistedProcessCount() _
                        .ContinueWith(Sub(getTask) _
                                        UtilityMethods.AddReplace(_blacklistedProcessesCounts, computerId, getTask.Result)))
                End If

                Await Task.WhenAll(tasks.ToArray())
            Catch ex As Exception
                UtilityMethods.LogException("ProcessesNormalTile.SetProperties", ex, False)
            Finally
                ' Runs after success and failure alike, so bound views re-read all three view
                ' properties after every attempt.
                NotifyViewPropertiesChanged()
            End Try
        End Function

#End Region
#Region " Sub-Routines "

        ''' <summary>
        ''' Opens its own connection from objConfig and reads columns by position, so the SELECT
        ''' order Name, CPUTime, ProcessID must not change. Field(Of T) casts rather than converts,
        ''' so CPUTime must arrive as Int32 and ProcessID as Int64.
        ''' </summary>
        Private Async Function GetTopThreeProcessesByCpu(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProcessViewModel))
            Dim ds As DataSet = Nothing

            Using connection As IEvvaLinConnection = New EvvaLinConnectionFactory().CreateConnection(objConfig)
                Dim paramSqlQuery As ParameterizedQuery = New ParameterizedQuery() With
                                    {
                                        .Query = QueryAppensions.ElementAt(0)
                                    }
                Dim processes As New List(Of ProcessViewModel)()
                Try
                    ds = Await connection.ExecuteQueryAsync(paramSqlQuery)

                    ' An unpopulated DataSet yields an empty collection, not Nothing. The cache
                    ' entry is still created, and the computer then counts as loaded.
                    If Not SqlHelper.IsDataSetPopulated(ds) Then
                        Return New ObservableCollection(Of ProcessViewModel)(processes)
                    End If

                    For Each row As DataRow In ds.Tables(0).Rows
                        processes.Add(New ProcessViewModel() With {
                                                       .ProcessName = row.Field(Of String)(0),
                                                       .CPUPercent = row.Field(Of Integer)(1),
                                                       .ProcessId = row.Field(Of Long)(2)
                                                       })
                    Next
                    Return New ObservableCollection(Of ProcessViewModel)(processes)
                Finally
                    ' Also runs on the early return and on exceptions, so the DataSet is disposed
                    ' on every path before the Using block disposes the connection.
                    If ds IsNot Nothing Then
                        ds.Dispose()
                    End If
                End Try

            End Using
        End Function

        ''' <summary>
        ''' Same pattern as the CPU query but reads index 1, by position: Name, MemSize and
        ''' ProcessID, with MemSize and ProcessID both as exact Int64.
        ''' </summary>
        Private Async Function GetTopThreeProcessesByMemory(uow As IUnitOfWork) As Task(Of ObservableCollection(Of ProcessViewModel))
            Dim ds As DataSet = Nothing

            Using connection As IEvvaLinConnection = New EvvaLinConnectionFactory().CreateConnection(objConfig)
                Dim paramSqlQuery As ParameterizedQuery = New ParameterizedQuery() With
                                    {
                                        .Query = QueryAppensions.ElementAt(1)
                                    }
                Dim processes As New List(Of ProcessViewModel)()
                Try
                    ds = Await connection.ExecuteQueryAsync(paramSqlQuery)

                    If Not SqlHelper.IsDataSetPopulated(ds) Then
                        Return New ObservableCollection(Of ProcessViewModel)(processes)
                    End If

                    For Each row As DataRow In ds.Tables(0).Rows
                        processes.Add(New ProcessViewModel() With {
                                                       .ProcessName = row.Field(Of String)(0),
                                                       .MemoryUsage = row.Field(Of Long)(1) \ 1024, 'convert to megs
                                                       .ProcessId = row.Field(Of Long)(2)
                                                       })
                    Next
                    Return New ObservableCollection(Of ProcessViewModel)(processes)
                Finally
                    If ds IsNot Nothing Then
                        ds.Dispose()
                    End If
                End Try

            End Using
        End Function

        ''' <summary>
        ''' Contains no Await, so the query runs synchronously on the calling thread and the
        ''' returned task is already complete. Unlike the top-three methods, it goes through
        ''' modMain.objdbfrm rather than a new connection.
        ''' </summary>
        Private Async Function GetBlacklistedProcessCount() As Task(Of Integer)

            ' If GetValue's text is not an integer, TryParse leaves this at 0, so a failed lookup
            ' shows as no blacklisted processes.
            Dim processesCount As Integer = 0
            ' The SQL builds a table of wildcard PROCESSLIST patterns and a table of this
            ' computer's process names with only the executable's base name kept. SUBSTRING_INDEX
            ' takes the text after the last backslash, then the text before the first dot, so
            ' C:\Tools\app.exe becomes app. The wildcard matches and the exact matches (Name
            ' equals ProcName and the base name contains ExeName) are summed. temp_processNames2
            ' is a copy because MySQL cannot open one temporary table twice in one query.
            Integer.TryParse(modMain.objdbfrm.GetValue(String.Format(_blacklistedCountFormat, Guid, ObjectId, 1), String.Empty, False),
                             processesCount)
            Return processesCount

        End Function

#End Region
    End Class
End Namespace
