' Provides two computer-screen data tiles: one shows script activity (running count, failures in
' the last day, the five latest completed runs) and one shows a count of collected SNMP objects.
' Each tile caches its values in dictionaries keyed by ObjectId, so returning to an earlier
' computer reuses its values. The caches fill in two ways: QueryAppensions supplies SQL whose
' column aliases carry the property name and tile GUID, and SetPropertyValueByName stores a result
' table under a given property name; SetProperties instead runs the queries itself and then raises
' property-change notifications. Bound getters return 0 or Nothing while InitialLoad is set or
' nothing is cached for the current ObjectId.
Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class ScriptsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        ''' <summary>
        ''' Format arguments are {0} tile GUID, {1} ObjectId and {2} property name, so the alias
        ''' reads like `RunningScriptsCount.&lt;guid&gt;`; ObjectId is placed into the text as a
        ''' number.
        ''' </summary>
        Private Const _runningScriptsFormat As String = "SELECT COUNT(`ComputerID`) AS `{2}.{0}` FROM `runningscripts` WHERE `Running` = 1 AND `ComputerID` = {1};"
        ''' <summary>
        ''' Counts history rows with ScriptStatus 1 whose HistoryDate falls within the last day for
        ''' the current computer.
        ''' </summary>
        Private Const _failed24HoursFormat As String = "SELECT COUNT(`ScriptID`) AS `{2}.{0}` FROM `h_scripts` WHERE `ScriptStatus` = 1 AND `HistoryDate` >= DATE_SUB(NOW(), INTERVAL 1 DAY) AND `ComputerID` = {1};"
        ''' <summary>
        ''' Excludes ScriptStatus 2 and keeps at most five rows, newest first. Column order (history
        ''' id, name, status) must match the positional reads in both row-mapping loops below. The
        ''' LEFT JOIN can yield a null name, which Convert.ToString turns into an empty string.
        ''' </summary>
        Private Const _lastFiveScriptsFormat As String = "SELECT `h_scripts`.`HisID` AS `{2}.HistoryID.{0}`, `lt_scripts`.`ScriptName` AS `{2}.ScriptName.{0}`, `ScriptStatus` AS `{2}.ScriptStatus.{0}` FROM `h_scripts` LEFT JOIN `lt_scripts` ON `h_scripts`.`ScriptID` = `lt_scripts`.`ScriptID` WHERE `ScriptStatus` != 2 AND `h_scripts`.`ComputerID` = {1} ORDER BY `h_scripts`.`HistoryDate` DESC LIMIT 5;"

        ''' <summary>
        ''' Derived from the property expressions so each name matches its property; the same
        ''' strings appear in the query aliases and act as the Select Case keys in
        ''' SetPropertyValueByName.
        ''' </summary>
        Private ReadOnly _runningScriptsName As String = UtilityMethods.GetPropertyName(Function() RunningScriptsCount)
        Private ReadOnly _failedScriptsName As String = UtilityMethods.GetPropertyName(Function() FailedScripts24HoursCount)
        Private ReadOnly _lastFiveScriptsName As String = UtilityMethods.GetPropertyName(Function() LastFiveCompletedScripts)

        ''' <summary>
        ''' ConcurrentDictionary is used because the ContinueWith callbacks in SetProperties may
        ''' write from thread-pool threads.
        ''' </summary>
        <DataTileBackingField>
        Private _runningScriptsCounts As IDictionary(Of Integer, Integer) = New ConcurrentDictionary(Of Integer, Integer)()

        <DataTileBackingField>
        Private _failedScripts24HoursCounts As IDictionary(Of Integer, Integer) = New ConcurrentDictionary(Of Integer, Integer)()

        ''' <summary>
        ''' Typed as ConcurrentDictionary rather than IDictionary so that AddOrUpdate is available.
        ''' </summary>
        <DataTileBackingField>
        Private _lastFiveScriptsCollections As ConcurrentDictionary(Of Integer, ObservableCollection(Of ScriptStateViewModel)) = New ConcurrentDictionary(Of Integer, ObservableCollection(Of ScriptStateViewModel))()

        Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.ScriptsTileGUID
            End Get
        End Property

        ''' <summary>
        ''' One statement per bound value, each built for the ObjectId current when this property is
        ''' read.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Return {
                           String.Format(_runningScriptsFormat, Guid, ObjectId, _runningScriptsName),
                           String.Format(_failed24HoursFormat, Guid, ObjectId, _failedScriptsName),
                           String.Format(_lastFiveScriptsFormat, Guid, ObjectId, _lastFiveScriptsName)
                       }
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property RunningScriptsCount As Integer
            Get
                ' Returns 0 both during the initial load and when nothing is cached, so a 0 on
                ' screen does not show whether data exists.
                If InitialLoad OrElse Not _runningScriptsCounts.ContainsKey(ObjectId) Then
                    Return 0
                End If

                Return _runningScriptsCounts(ObjectId)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property FailedScripts24HoursCount As Integer
            Get
                If InitialLoad OrElse Not _failedScripts24HoursCounts.ContainsKey(ObjectId) Then
                    Return 0
                End If

                Return _failedScripts24HoursCounts(ObjectId)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property LastFiveCompletedScripts As ObservableCollection(Of ScriptStateViewModel)
            Get
                Dim value As ObservableCollection(Of ScriptStateViewModel) = Nothing

                ' Nothing, not an empty collection, marks "not loaded"; SetPropertyValueByName and
                ' SetProperties both test for it.
                If Not InitialLoad AndAlso _lastFiveScriptsCollections.TryGetValue(ObjectId, value) Then
                    Return value
                End If

                Return Nothing
            End Get
        End Property

        Private Function GetRunningScriptsCount() As Task(Of Integer)
            Return AsyncHelpers.GetInt32Async(String.Format(_runningScriptsFormat, Guid, ObjectId, UtilityMethods.GetPropertyName(Function() RunningScriptsCount)))
        End Function

        Private Function GetFailedScripts24HoursCount() As Task(Of Integer)
            Return AsyncHelpers.GetInt32Async(String.Format(_failed24HoursFormat, Guid, ObjectId, UtilityMethods.GetPropertyName(Function() FailedScripts24HoursCount)))
        End Function

        ''' <summary>
        ''' Reads columns by position, relying on the column order of the last-five query.
        ''' </summary>
        Private Function GetLastFiveCompletedScriptsFromTable(data As DataTable) As ObservableCollection(Of ScriptStateViewModel)
            Dim result As New ObservableCollection(Of ScriptStateViewModel)()

            For Each current As DataRow In data.Rows
                result.Add(New ScriptStateViewModel() _
                               With {
                                    .RelevantIdentifier = Convert.ToInt32(current(0)),
                                    .ScriptName = Convert.ToString(current(1)),
                                    .ScriptStateText = Convert.ToString(current(2))
                               })
            Next

            Return result
        End Function

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                ' An empty result leaves the cache unchanged, so the getters keep returning 0 or
                ' Nothing.
                If dataTable.Rows.Count = 0 Then
                    Return
                End If

                Select Case propertyName
                    Case _runningScriptsName
                        ' Stores only the first value for each ObjectId; later batched results are
                        ' ignored, and refreshing is left to SetProperties with getNewData.
                        If Not _runningScriptsCounts.ContainsKey(ObjectId) Then _runningScriptsCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    Case _failedScriptsName
                        If Not _failedScripts24HoursCounts.ContainsKey(ObjectId) Then _failedScripts24HoursCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    Case _lastFiveScriptsName
                        ' Tested through the getter, so during InitialLoad it reads Nothing and
                        ' any cached list for this computer is replaced.
                        If LastFiveCompletedScripts Is Nothing Then
                            Dim scriptStates As ObservableCollection(Of ScriptStateViewModel) = Me.GetLastFiveCompletedScriptsFromTable(dataTable)
                            Me._lastFiveScriptsCollections.AddOrUpdate(Me.ObjectId, scriptStates, Function(id, oc) scriptStates)
                        End If
                End Select
            Catch ex As Exception
                ' Failures are logged and swallowed, leaving the cache as it was.
                UtilityMethods.LogException("ScriptsNormalTile.SetPropertyValueByName", ex)
            End Try
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' The access time is stamped before the queries start, not after they finish.
            DataAccessDate = Now

            Try
                Dim getTasks As New List(Of Task)()
                ' Captured so each continuation stores its result under the computer that was
                ' current when the fetch began, even if ObjectId changes meanwhile.
                Dim currentObjectId As Integer = ObjectId

                ' A value is fetched when none is cached or a refresh is requested. If the query
                ' faults, getTask.Result throws inside the continuation, that task faults, and
                ' WhenAll rethrows into the catch below.
                If Not _runningScriptsCounts.ContainsKey(currentObjectId) OrElse getNewData Then getTasks.Add(Me.GetRunningScriptsCount().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(_runningScriptsCounts, currentObjectId, getTask.Result)))
                If Not _failedScripts24HoursCounts.ContainsKey(currentObjectId) OrElse getNewData Then getTasks.Add(Me.GetFailedScripts24HoursCount().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(_failedScripts24HoursCounts, currentObjectId, getTask.Result)))
                ' Because the check goes through the getter, the list is always fetched while
                ' InitialLoad is set.
                If getNewData OrElse Me.LastFiveCompletedScripts Is Nothing Then getTasks.Add(GetLastFiveCompletedScripts().ContinueWith(Sub(getTask) UtilityMethods.AddReplace(_lastFiveScriptsCollections, currentObjectId, getTask.Result)))

                ' Waits for all fetches together; the Finally block notifies the view even if one
                ' of them failed.
                Await Task.WhenAll(getTasks.ToArray())
            Catch ex As Exception
                UtilityMethods.LogException("ScriptsNormalTile.SetProperties", ex)
            Finally
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' Returns an empty collection, not Nothing, when the data set has no rows, so an empty
        ''' result is cached and is not fetched again unless getNewData is set.
        ''' </summary>
        Private Async Function GetLastFiveCompletedScripts(Optional data As DataTable = Nothing) As Task(Of ObservableCollection(Of ScriptStateViewModel))
            Dim result As New ObservableCollection(Of ScriptStateViewModel)()

            Using ds As DataSet = Await AsyncHelpers.GetDataSetAsync(String.Format(_lastFiveScriptsFormat, Guid, ObjectId, _lastFiveScriptsName))
                If Not SqlHelper.IsDataSetPopulated(ds) Then
                    Return result
                End If

                For Each current As DataRow In ds.Tables(0).Rows
                    result.Add(New ScriptStateViewModel() _
                               With {
                                    .RelevantIdentifier = Convert.ToInt32(current(0)),
                                    .ScriptName = Convert.ToString(current(1)),
                                    .ScriptStateText = Convert.ToString(current(2))
                               })
                Next
            End Using

            Return result
        End Function
    End Class

    Partial Public Class SelfCollectionNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        ''' <summary>
        ''' A plain Dictionary; every write here happens in code that runs after an Await completes,
        ''' not in detached continuations.
        ''' </summary>
        <DataTileBackingField>
        Private _collectedObjectsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        Public Sub New(generalComputerInfo As Classes.GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.SelfCollectionTileGUID
            End Get
        End Property

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' Alias becomes `CollectedObjectsCount.<guid>`; only the one count is requested.
                Return {String.Format("SELECT COUNT(`ComputerID`) AS `CollectedObjectsCount.{0}` FROM `computercollectedsnmp` WHERE `ComputerID` = {1};", Guid, ObjectId)}
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property CollectedObjectsCount As Integer
            Get
                If InitialLoad OrElse Not _collectedObjectsCounts.ContainsKey(ObjectId) Then Return 0
                Return _collectedObjectsCounts(ObjectId)
            End Get
        End Property

        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            ' The name is matched without regard to case against a literal; all other names are
            ' ignored.
            Select Case propertyName.ToLowerInvariant()
                Case "collectedobjectscount"
                    Try
                        ' There is no check for an empty table, so an empty result throws at
                        ' Rows(0); the catch then logs the error and caches 0 for this computer.
                        If Not _collectedObjectsCounts.ContainsKey(Me.ObjectId) Then _collectedObjectsCounts.Add(Me.ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    Catch ex As Exception
                        modUtil.LogEvent(String.Format("Computer Screen: Self Collection: Normal: Couldn't get collected objects count ({0})", ex.Message))
                        _collectedObjectsCounts.Add(Me.ObjectId, 0)
                    End Try
            End Select
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            DataAccessDate = Now

            Try
                ' One unit of work is obtained and passed to whichever branch runs.
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                ' A cached value is replaced only when getNewData is set, and a missing value is
                ' always fetched; when a value is cached and no refresh is asked for, no query
                ' runs but the view is still notified.
                If Me._collectedObjectsCounts.ContainsKey(Me.ObjectId) AndAlso getNewData Then
                    Me._collectedObjectsCounts(Me.ObjectId) = Await Me.GetCollectedObjectsCount(unitOfWork)
                ElseIf Not Me._collectedObjectsCounts.ContainsKey(Me.ObjectId) Then
                    Me._collectedObjectsCounts.Add(Me.ObjectId, Await Me.GetCollectedObjectsCount(unitOfWork))
                End If
            Catch ex As Exception
                UtilityMethods.LogException("SelfCollectionNormalTile.SetProperties", ex)
            Finally
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
