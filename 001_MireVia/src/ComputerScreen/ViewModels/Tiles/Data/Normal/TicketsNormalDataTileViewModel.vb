' Loads and caches four ticket counts for the computer on screen: new, open, created in the past
' seven days, and closed in the past seven days. Each count lives in its own concurrent dictionary
' keyed by ObjectId. Counts arrive by two routes. QueryAppensions supplies SQL whose result
' columns SetPropertyValueByName later reads from a DataTable, while SetProperties runs the
' separate count loaders and stores their results. The bound read-only properties only read the
' dictionaries and return 0 for a computer with no entry yet. SetPropertyValueByName never
' overwrites a stored count, whereas SetProperties replaces counts when asked for new data.
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class TicketsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase
        ' ReSharper disable InconsistentNaming
        <DataTileBackingField()>
        Private _newTicketsCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)
        ''' <summary>
        ''' Like the other count caches, this maps a computer's ObjectId to one ticket count; a
        ''' missing key means the count has not been loaded, which the getters show as 0.
        ''' </summary>
        <DataTileBackingField()>
        Private _openTicketsCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)
        <DataTileBackingField()>
        Private _closedTicketsPastSevenDaysCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)
        <DataTileBackingField()>
        Private _createdTicketsPastSevenDaysCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)
        ' ReSharper restore InconsistentNaming

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        ''' <summary>
        ''' Each statement aliases its COUNT column with FullColumnName, built from the property
        ''' name, the tickets tile GUID and the "count" suffix, so SetPropertyValueByName can find
        ''' the value from the same three parts; every query filters on the current ObjectId.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' The seven-day counts compare against DATE_SUB(NOW(), INTERVAL 7 DAY), a rolling
                ' window on the database clock; the created count also requires Status = 1, and
                ' the closed count comes from ticketdata rows with DataType = 6 joined on
                ' TicketID.
                Return New List(Of String) From {
                    $"SELECT COUNT(`TicketID`) AS `{FullColumnName("NewTicketsCount", IxbeDor.Classes.Constants.TicketsTileGUID, "count")}` FROM `tickets` WHERE `Status` = 1 AND `ComputerID` = {ObjectId};",
                    $"SELECT COUNT(`TicketID`) AS `{FullColumnName("OpenTicketsCount", IxbeDor.Classes.Constants.TicketsTileGUID, "count")}` FROM `tickets` WHERE `Status` = 2 AND `ComputerID` = {ObjectId};",
                    $"SELECT COUNT(`TicketID`) AS `{FullColumnName("CreatedTicketsPastSevenDaysCount", IxbeDor.Classes.Constants.TicketsTileGUID, "count")}` FROM `tickets` WHERE `StartedDate` >= DATE_SUB(NOW(), INTERVAL 7 DAY) AND `Status` = 1 AND `ComputerID` = {ObjectId};",
                    $"SELECT COUNT(`TicketID`) AS `{FullColumnName("ClosedTicketsPastSevenDaysCount", IxbeDor.Classes.Constants.TicketsTileGUID, "count")}` FROM `tickets` LEFT JOIN `ticketdata` USING(`TicketID`) WHERE `DataType` = 6 AND `UpdateDate` >= DATE_SUB(NOW(), INTERVAL 7 DAY) AND `ComputerID` = {ObjectId};"
                }
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property NewTicketsCount As Integer
            Get
                ' Returns Nothing, which an Integer property yields as 0, when no count is stored
                ' for this computer, so the view shows 0 both before loading and for a real zero.
                Return If(_newTicketsCounts.ContainsKey(ObjectId), _newTicketsCounts(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property OpenTicketsCount As Integer
            Get
                Return If(_openTicketsCounts.ContainsKey(ObjectId), _openTicketsCounts(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ClosedTicketsPastSevenDaysCount As Integer
            Get
                Return If(_closedTicketsPastSevenDaysCounts.ContainsKey(ObjectId), _closedTicketsPastSevenDaysCounts(ObjectId), Nothing)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property CreatedTicketsPastSevenDaysCount As Integer
            Get
                Return If(_createdTicketsPastSevenDaysCounts.ContainsKey(ObjectId), _createdTicketsPastSevenDaysCounts(ObjectId), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Fills a count from the combined query result only when its key is not cached yet, so a
        ''' count already stored, for example by SetProperties, is never replaced here.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                ' propertyName is matched case-insensitively against the lowered property names; a
                ' name not listed falls through with no effect.
                Select Case propertyName.ToLowerInvariant
                    Case "newticketscount"
                        If Not _newTicketsCounts.ContainsKey(ObjectId) Then
                            Dim tempValue As Integer
                            ' Reads row 0, the single row a COUNT query returns, passing the same
                            ' name, suffix and GUID used to build the alias; if the text does not
                            ' parse, TryParse leaves tempValue at 0, so 0 is stored rather than
                            ' the key staying empty.
                            Integer.TryParse(GetColumnValue(dataTable.Rows(0), propertyName, "count", IxbeDor.Classes.Constants.TicketsTileGUID).ToString(), tempValue)
                            _newTicketsCounts.Add(ObjectId, tempValue)
                        End If
                    Case "openticketscount"
                        If Not _openTicketsCounts.ContainsKey(ObjectId) Then
                            Dim tempValue As Integer
                            Integer.TryParse(GetColumnValue(dataTable.Rows(0), propertyName, "count", IxbeDor.Classes.Constants.TicketsTileGUID).ToString(), tempValue)
                            _openTicketsCounts.Add(ObjectId, tempValue)
                        End If
                    Case "createdticketspastsevendayscount"
                        If Not _createdTicketsPastSevenDaysCounts.ContainsKey(ObjectId) Then
                            Dim tempValue As Integer
                            Integer.TryParse(GetColumnValue(dataTable.Rows(0), propertyName, "count", IxbeDor.Classes.Constants.TicketsTileGUID).ToString(), tempValue)
                            _createdTicketsPastSevenDaysCounts.Add(ObjectId, tempValue)
                        End If
                    Case "closedticketspastsevendayscount"
                        If Not _closedTicketsPastSevenDaysCounts.ContainsKey(ObjectId) Then
                            Dim tempValue As Integer
                            Integer.TryParse(GetColumnValue(dataTable.Rows(0), propertyName, "count", IxbeDor.Classes.Constants.TicketsTileGUID).ToString(), tempValue)
                            _closedTicketsPastSevenDaysCounts.Add(ObjectId, tempValue)
                        End If
                End Select

            Catch ex As Exception
                ' Any failure, such as an empty table making Rows(0) throw, is only logged; that
                ' count stays unset and its property keeps reporting 0.
                modUtil.LogEvent($"Computer Screen: Unable to perform initial load on tickets datatile. Error Message: {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Loads each count that is not cached yet, or every count when getNewData is True, running
        ''' the loaders concurrently on one shared unit of work; ignoreThrottle is not read here.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before loading starts, so it records the attempt time even when a loader
            ' fails.
            DataAccessDate = DateTime.Now
            Try
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                Dim loadingTasks = New List(Of Task)
                ' Captured once so each continuation stores its result under the computer the load
                ' started for, even if ObjectId changes before the task finishes.
                Dim computerId = ObjectId
                If Not _newTicketsCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    ' The continuation reads getTask.Result, so a faulted loader rethrows there as
                    ' an AggregateException, faulting the continuation, which WhenAll then raises
                    ' into the catch below; AddReplace is needed because with getNewData the key
                    ' may already exist.
                    loadingTasks.Add(GetNewTicketsCount(unitOfWork).ContinueWith(Sub(getTask As Task(Of Integer)) UtilityMethods.AddReplace(_newTicketsCounts, computerId, getTask.Result)))
                End If
                If Not _openTicketsCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    loadingTasks.Add(GetOpenTicketsCount(unitOfWork).ContinueWith(Sub(getTask As Task(Of Integer)) UtilityMethods.AddReplace(_openTicketsCounts, computerId, getTask.Result)))
                End If
                If Not _closedTicketsPastSevenDaysCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    loadingTasks.Add(GetClosedTicketsInPastSevenDaysCount(unitOfWork).ContinueWith(Sub(getTask As Task(Of Integer)) UtilityMethods.AddReplace(_closedTicketsPastSevenDaysCounts, computerId, getTask.Result)))

                End If
                If Not _createdTicketsPastSevenDaysCounts.ContainsKey(ObjectId) OrElse getNewData Then
                    loadingTasks.Add(GetCreatedTicketsInPastSevenDaysCount(unitOfWork).ContinueWith(Sub(getTask As Task(Of Integer)) UtilityMethods.AddReplace(_createdTicketsPastSevenDaysCounts, computerId, getTask.Result)))

                End If
                ' Waits for every load started above; if none started (all counts cached and
                ' getNewData False), WhenAll completes at once.
                Await Task.WhenAll(loadingTasks.ToArray())
            Catch ex As Exception
                UtilityMethods.LogException("TicketsNormalTile.SetProperties", ex, False)
            Finally
                ' Runs on success and failure alike, so the view re-reads the properties and shows
                ' whichever counts did get stored.
                NotifyViewPropertiesChanged()
            End Try
        End Function
    End Class
End Namespace
