' Feeds a data tile with command figures for one computer: how many commands have status 0, 1 or
' 2, how many have status 4 or -1, and the five most recently updated commands. All three figures
' are kept in dictionaries keyed by ObjectId, so one instance can hold values for several
' computers, and the bound properties show the entry that matches the current ObjectId. Values
' arrive by two paths. QueryAppensions supplies raw SQL whose result tables come back through
' SetPropertyValueByName, while SetProperties runs the same filters as LINQ queries through a unit
' of work. Both paths skip a computer that is already cached, except that SetProperties replaces
' cached entries when asked for new data.
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Classes
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class CommandsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

#Region "Backing Fields"
        ''' <summary>
        ''' Running counts per ObjectId; a missing key reads as 0 through
        ''' RunningRemoteCommandsCount.
        ''' </summary>
        <DataTileBackingField>
        Private _runningRemoteCommandsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        ''' <summary>
        ''' Up to five recent commands per ObjectId; a missing key makes RecentRemoteCommands return
        ''' Nothing rather than an empty list.
        ''' </summary>
        <DataTileBackingField>
        Private _recentRemoteCommandsLists As Dictionary(Of Integer, ObservableCollection(Of RemoteCommandViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of RemoteCommandViewModel))

        ''' <summary>
        ''' Failed counts per ObjectId, read as 0 when the key is absent.
        ''' </summary>
        <DataTileBackingField>
        Private _failedCommandsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
#End Region

#Region "Properties"
        ''' <summary>
        ''' Builds three SQL statements, each with ObjectId inserted at placeholder {0} and closed
        ''' by a semicolon; for ObjectId 7 the first ends with `ComputerID` = 7;. Each column alias
        ''' is built from a property name, the commands tile GUID and a field name, and
        ''' SetPropertyValueByName later uses the same parts to find the values in the returned
        ''' tables.
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Dim queryAppensionList As New List(Of String)

                '' RUNNING AND FAILED COMMAND COUNTS
                queryAppensionList.Add(String.Format("SELECT COUNT(*) AS `{1}` FROM `{2}` WHERE `{3}` IN ({4}, {5}, {6}) AND `{7}` = {0};",
                                                     ObjectId,
                                                     FullColumnName("RunningRemoteCommandsCount", IxbeDor.Classes.Constants.CommandsTileGUID, "Count"),
                                                     "Commands",
                                                     "Status",
                                                     0,
                                                     1,
                                                     2,
                                                     "ComputerID"))

                ' Counts rows with status 4 or -1, the same set GetFailedCommandsCount counts.
                queryAppensionList.Add(String.Format("SELECT COUNT(*) AS `{1}` FROM `{2}` WHERE `{3}` IN ({4}, {5}) AND `{6}` = {0};",
                                                     ObjectId,
                                                     FullColumnName("FailedCommandsCount", IxbeDor.Classes.Constants.CommandsTileGUID, "Count"),
                                                     "Commands",
                                                     "Status",
                                                     4,
                                                     -1,
                                                     "ComputerID"))

                ' Takes the five rows with the latest DateUpdated, matching the order and limit in
                ' GetRecentRemoteCommands.
                queryAppensionList.Add(String.Format("SELECT {1}, {2}, {3} FROM `{4}` WHERE `{5}` = {0} ORDER BY `{6}` DESC LIMIT 5;",
                                                     ObjectId,
                                                     QueryAppensionFieldAsSpecifier("RecentRemoteCommands", IxbeDor.Classes.Constants.CommandsTileGUID, "CmdID"),
                                                     QueryAppensionFieldAsSpecifier("RecentRemoteCommands", IxbeDor.Classes.Constants.CommandsTileGUID, "Command"),
                                                     QueryAppensionFieldAsSpecifier("RecentRemoteCommands", IxbeDor.Classes.Constants.CommandsTileGUID, "Status"),
                                                     "Commands",
                                                     "ComputerID",
                                                     "DateUpdated"))

                Return queryAppensionList
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property RunningRemoteCommandsCount As Integer
            Get
                ' Keyed by the current ObjectId, so changing ObjectId switches to that computer's
                ' cached count without running a query.
                If _runningRemoteCommandsCounts.ContainsKey(ObjectId) Then Return _runningRemoteCommandsCounts(ObjectId)
                Return 0
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property RecentRemoteCommands As ObservableCollection(Of RemoteCommandViewModel)
            Get
                ' Returns Nothing until one of the two loading paths has stored a list for this
                ' ObjectId.
                If _recentRemoteCommandsLists.ContainsKey(ObjectId) Then Return _recentRemoteCommandsLists(ObjectId)
                Return Nothing
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property FailedCommandsCount As Integer
            Get
                If _failedCommandsCounts.ContainsKey(ObjectId) Then Return _failedCommandsCounts(ObjectId)
                Return 0
            End Get
        End Property
#End Region

#Region "Constructors"
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
#End Region

#Region "Overrides"
        ''' <summary>
        ''' Receives one result table per property name. The name is compared lower-cased, so any
        ''' casing matches, and unknown names do nothing. Any exception, such as an empty table for
        ''' a count, is logged and the entry stays unset.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(PropertyName As String, DataTable As DataTable)
            Try
                Select Case PropertyName.ToLowerInvariant
                    Case "recentremotecommands"
                        ' Data already cached for this computer wins, so a second table for the
                        ' same ObjectId is ignored.
                        If _recentRemoteCommandsLists.ContainsKey(ObjectId) Then Exit Sub
                        ' The collection is registered before any rows are read, so if a row fails
                        ' part way, the rows added so far stay and later calls exit at the check
                        ' above.
                        _recentRemoteCommandsLists.Add(ObjectId, New ObservableCollection(Of RemoteCommandViewModel))
                        Dim [rem] As RemoteCommandViewModel

                        For Each row As DataRow In DataTable.Rows
                            [rem] = New RemoteCommandViewModel() With {.CommandId = GetColumnValue(row, PropertyName, "CmdID", IxbeDor.Classes.Constants.CommandsTileGUID),
                                                                       .RemoteCommandId = GetColumnValue(row, PropertyName, "Command", IxbeDor.Classes.Constants.CommandsTileGUID),
                                                                       .Status = GetColumnValue(row, PropertyName, "Status", IxbeDor.Classes.Constants.CommandsTileGUID)}
                            ' Name and status text are looked up from the raw codes after the
                            ' object is built, as GetRecentRemoteCommands also does.
                            [rem].RemoteCommandName = GetRemoteCommandNameFromId([rem].RemoteCommandId)
                            [rem].StatusText = GetRemoteCommandStatusFromId([rem].Status)

                            _recentRemoteCommandsLists(ObjectId).Add([rem])
                        Next
                        NotifyPropertyChanged("recentremotecommands")
                    Case "failedcommandscount"
                        If _failedCommandsCounts.ContainsKey(ObjectId) Then Exit Sub

                        Dim tempInt As Integer
                        ' COUNT(*) yields exactly one row, hence Rows(0). If the value does not
                        ' parse, TryParse leaves tempInt at 0, and 0 is stored.
                        Integer.TryParse(GetColumnValue(DataTable.Rows(0), PropertyName, "count", IxbeDor.Classes.Constants.CommandsTileGUID).ToString, tempInt)
                        _failedCommandsCounts.Add(ObjectId, tempInt)
                        NotifyPropertyChanged("failedcommandscount")

                    Case "runningremotecommandscount"
                        If _runningRemoteCommandsCounts.ContainsKey(ObjectId) Then Exit Sub

                        Dim tempInt As Integer
                        Integer.TryParse(GetColumnValue(DataTable.Rows(0), PropertyName, "count", IxbeDor.Classes.Constants.CommandsTileGUID).ToString, tempInt)
                        _runningRemoteCommandsCounts.Add(ObjectId, tempInt)
                        NotifyPropertyChanged("runningremotecommandscount")
                End Select
            Catch ex As Exception
                g_Logger.LogException(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Loads any figure missing for the current ObjectId, and when getNewData is True reloads
        ''' all three. ignoreThrottle is not read here.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before the queries run, so it records the attempt even when a query fails.
            DataAccessDate = DateTime.Now
            Try
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                ' Example: with a count already cached and getNewData False, no query runs and the
                ' cached value stays.
                If Not _runningRemoteCommandsCounts.ContainsKey(ObjectId) Then
                    _runningRemoteCommandsCounts.Add(ObjectId, Await GetRunningRemoteCommandsCount(unitOfWork))
                ElseIf getNewData Then
                    _runningRemoteCommandsCounts(ObjectId) = Await GetRunningRemoteCommandsCount(unitOfWork)
                End If

                ' On refresh the dictionary entry is replaced by a new collection, not edited in
                ' place; the view learns of the new instance through the notification in Finally.
                If Not _recentRemoteCommandsLists.ContainsKey(ObjectId) Then
                    _recentRemoteCommandsLists.Add(ObjectId, Await GetRecentRemoteCommands(unitOfWork))
                ElseIf getNewData Then
                    _recentRemoteCommandsLists(ObjectId) = Await GetRecentRemoteCommands(unitOfWork)
                End If

                If Not _failedCommandsCounts.ContainsKey(ObjectId) Then
                    _failedCommandsCounts.Add(ObjectId, Await GetFailedCommandsCount(unitOfWork))
                ElseIf getNewData Then
                    _failedCommandsCounts(ObjectId) = Await GetFailedCommandsCount(unitOfWork)
                End If

            Catch ex As Exception
                ' The queries run one after another, so an exception leaves every later figure
                ' unloaded. It is logged here and not rethrown.
                UtilityMethods.LogException("CommandsNormalTile.SetProperties", ex, False)
            Finally
                ' Runs on success and failure alike, so the view re-reads whatever values are
                ' cached.
                NotifyViewPropertiesChanged()
            End Try
        End Function
#End Region

#Region "Private Methods"
        Private Async Function GetRunningRemoteCommandsCount(unitOfWork As IUnitOfWork) As Task(Of Integer)
            ' Statuses 0, 1 and 2, the same set as the first SQL statement.
            Return Await unitOfWork.Commands.GetAll().Where(Function(rc) rc.ComputerID.Value = ObjectId AndAlso (rc.Status = 2 OrElse rc.Status = 1 OrElse rc.Status = 0)).CountAsync()
        End Function

        Private Async Function GetRecentRemoteCommands(unitOfWork As IUnitOfWork) As Task(Of ObservableCollection(Of RemoteCommandViewModel))
            ' Newest five by DateUpdated; fewer are returned when the computer has fewer commands.
            Dim commandList = Await unitOfWork.Commands.GetAll.Where(Function(c) c.ComputerID.Value = ObjectId).OrderByDescending(Function(c) c.DateUpdated).TakeAsync(5)
            Dim result = New ObservableCollection(Of RemoteCommandViewModel)(commandList.ToList.Select(Function(c) New RemoteCommandViewModel With {.RemoteCommandId = c.RemoteCommandCode,
                                                                                                                                                     .RemoteCommandName = GetRemoteCommandNameFromId(c.RemoteCommandCode),
                                                                                                                                                     .Status = c.Status,
                                                                                                                                                     .CommandId = c.CmdID}).ToList)

            ' Status text is filled in a second pass over the built models, from each model's
            ' Status.
            For Each [rem] In result
                [rem].StatusText = GetRemoteCommandStatusFromId([rem].Status)
            Next
            Return result
        End Function

        Private Async Function GetFailedCommandsCount(UnitOfWork As IUnitOfWork) As Task(Of Integer)
            ' Statuses 4 and -1, matching the second SQL statement.
            Return Await UnitOfWork.Commands.GetAll.Where(Function(rC) rC.ComputerID.Value = ObjectId AndAlso (rC.Status = 4 OrElse rC.Status = -1)).CountAsync()
        End Function
#End Region
    End Class

End Namespace
