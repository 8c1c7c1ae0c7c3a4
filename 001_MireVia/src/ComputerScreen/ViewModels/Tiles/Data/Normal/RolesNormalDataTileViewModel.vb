' Keeps per-computer counts of active, undetected and ignored roles in three dictionaries keyed by
' ObjectId, and exposes them as bound properties that read 0 when no entry exists. Counts arrive
' by two routes. QueryAppensions supplies SELECT statements whose aliased count columns
' SetPropertyValueByName reads back by name, storing a count only if none is cached yet.
' SetProperties awaits count tasks on a unit of work and overwrites entries when getNewData is
' set, and the refresh command forces that path through Load(True, False).
Imports System.Runtime.CompilerServices
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLin.Repositories.Interfaces
Imports IxbeDor.Classes
Imports EvvaLin.Models
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Attributes

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class RolesNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

#Region " Data-bound Variables "
        ''' <summary>
        ''' Keying by ObjectId lets one instance hold counts for several computers; nothing here
        ''' removes entries, so a cached count stays until SetProperties is asked for new data.
        ''' </summary>
        <DataTileBackingField>
        Private _activeRolesCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)

        <DataTileBackingField>
        Private _undetectedRolesCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)

        <DataTileBackingField>
        Private _ignoredRolesCounts As IDictionary(Of Integer, Integer) = New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)

        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)

        ''' <summary>
        ''' Gets the SQL queries that load the roles counts.
        ''' </summary>
        ''' <returns> The SELECT queries for the active, ignored and undetected roles counts.</returns>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Dim Returnables As New List(Of String)

                ' Active means every Type 1 row regardless of detection, plus Type 0 rows only
                ' while detected; e.g. Type 0 detected, Type 0 undetected and Type 1 undetected
                ' give 2.
                Returnables.Add($"SELECT COUNT(`ComputerID`) AS `{FullColumnName("ActiveDetectedRolesCount", IxbeDor.Classes.Constants.RolesTileGUID, "Count")}` FROM `computerroledefinitions` WHERE `ComputerID` = {Me.ObjectId} AND (`Type` = 1 OR (`CurrentlyDetected` = 1 AND `Type` = 0));")
                ' Ignored counts every Type 2 row whether or not it is currently detected.
                Returnables.Add($"SELECT COUNT(`ComputerID`) AS `{FullColumnName("IgnoredRolesCount", IxbeDor.Classes.Constants.RolesTileGUID, "Count")}` FROM `computerroledefinitions` WHERE `ComputerID` = {Me.ObjectId} AND `Type` = 2;")
                ' This filter ignores Type, so an undetected Type 1 or Type 2 role is counted here
                ' and also in active or ignored; the three counts can sum to more than the row
                ' total.
                Returnables.Add($"SELECT COUNT(`ComputerID`) AS `{FullColumnName("UndetectedRolesCount", IxbeDor.Classes.Constants.RolesTileGUID, "Count")}` FROM `computerroledefinitions` WHERE `ComputerID` = {Me.ObjectId} AND `CurrentlyDetected` = 0;")

                Return Returnables
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ActiveRolesCount As Integer
            Get
                ' A missing entry and a real count of zero both read as 0, so the view cannot tell
                ' "not loaded" from "none".
                If _activeRolesCounts.ContainsKey(Me.ObjectId) Then
                    Return _activeRolesCounts(Me.ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property UndetectedRolesCount As Integer
            Get
                If _undetectedRolesCounts.ContainsKey(Me.ObjectId) Then
                    Return _undetectedRolesCounts(Me.ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property IgnoredRolesCount As Integer
            Get
                If _ignoredRolesCounts.ContainsKey(Me.ObjectId) Then
                    Return _ignoredRolesCounts(Me.ObjectId)
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Refresh command.
        ''' </summary>
        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property
#End Region

#Region " Constructor "
        ''' <summary>
        ''' Initializes a new instance of the <see cref="RolesNormalDataTileViewModel"/> class.
        ''' </summary>
        Public Sub New(generalComputerInfo As GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            Call MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
#End Region

#Region " Public Methods "
        Public Overrides Sub SetPropertyValueByName(PropertyName As String, DataTable As DataTable)
            Try
                ' Case labels are the first argument of FullColumnName in QueryAppensions,
                ' lowercased, so a renamed alias must be changed in both places.
                Select Case PropertyName.ToLowerInvariant
                    Case "activedetectedrolescount"
                        ' First write wins: once a count is cached for this computer, later result
                        ' tables on this path are ignored, and only SetProperties with getNewData
                        ' replaces it.
                        If _activeRolesCounts.ContainsKey(Me.ObjectId) Then Exit Sub

                        Dim result As Integer
                        ' Only the first row is read; if parsing fails, result keeps its default 0
                        ' and 0 is stored, while an empty table makes Rows(0) throw into the Catch
                        ' below.
                        Integer.TryParse(GetColumnValue(DataTable.Rows(0), PropertyName, "count", IxbeDor.Classes.Constants.RolesTileGUID).ToString, result)

                        _activeRolesCounts.Add(Me.ObjectId, result)
                        Exit Sub
                    Case "undetectedrolescount"
                        If _undetectedRolesCounts.ContainsKey(Me.ObjectId) Then Exit Sub

                        Dim result As Integer
                        Integer.TryParse(GetColumnValue(DataTable.Rows(0), PropertyName, "count", IxbeDor.Classes.Constants.RolesTileGUID).ToString, result)

                        _undetectedRolesCounts.Add(Me.ObjectId, result)
                        Exit Sub
                    Case "ignoredrolescount"
                        If _ignoredRolesCounts.ContainsKey(Me.ObjectId) Then Exit Sub

                        Dim result As Integer
                        Integer.TryParse(GetColumnValue(DataTable.Rows(0), PropertyName, "count", IxbeDor.Classes.Constants.RolesTileGUID).ToString, result)

                        _ignoredRolesCounts.Add(Me.ObjectId, result)
                        Exit Sub
                End Select
            Catch ex As Exception
                LogEvent("Computer Screen: Unable to perform initial load on roles datatile. Error Message: " & ex.Message)
            End Try
        End Sub
#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Passing getNewData as True re-queries all three counts even when they are already
        ''' cached.
        ''' </summary>
        Private Async Sub RefreshAction(param As Object)
            Await Load(True, False)
        End Sub

        ''' <summary>
        ''' Set all the viewmodel's properties to those of the local db
        ''' </summary>
        ''' <param name="getNewData">Also get new data from server</param>
        ''' <param name="ignoreThrottle">Ignore refresh throttle, used when refreshing with refresh button</param>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                                         Optional ignoreThrottle As Boolean = False) As Task
            ' The access time is stamped before any query runs, so it is set even when loading
            ' fails.
            DataAccessDate = Now

            Try
                Using context = GetUnitOfWork()
                    Dim queries As New List(Of Task)
                    ' The id is captured once so each continuation stores its count under the
                    ' computer the query was started for, even if ObjectId changes before the task
                    ' finishes.
                    Dim computerId = Me.ObjectId

                    Dim activeRolesCountTask,
                        undetectedRolesCountTask,
                        ignoredRolesCountTask As Task(Of Integer)

                    ' A count is fetched when it is not cached yet or when a refresh is forced;
                    ' otherwise the cached value is kept and no query runs.
                    If Not _activeRolesCounts.ContainsKey(Me.ObjectId) OrElse getNewData Then
                        activeRolesCountTask = GetActiveRolesCount(context)
                        ' If the count task faults, reading getTask.Result throws inside the
                        ' continuation, which faults it, and Task.WhenAll then rethrows into the
                        ' Catch below.
                        queries.Add(activeRolesCountTask.ContinueWith(Sub(getTask) _activeRolesCounts.AddReplace(computerId, getTask.Result)))
                    End If

                    If Not _undetectedRolesCounts.ContainsKey(Me.ObjectId) OrElse getNewData Then
                        undetectedRolesCountTask = GetUndetectedRolesCount(context)
                        queries.Add(undetectedRolesCountTask.ContinueWith(Sub(getTask) _undetectedRolesCounts.AddReplace(computerId, getTask.Result)))
                    End If

                    If Not _ignoredRolesCounts.ContainsKey(Me.ObjectId) OrElse getNewData Then
                        ignoredRolesCountTask = GetIgnoredRolesCount(context)
                        queries.Add(ignoredRolesCountTask.ContinueWith(Sub(getTask) _ignoredRolesCounts.AddReplace(computerId, getTask.Result)))
                    End If

                    ' Awaiting inside the Using block keeps the unit of work undisposed until
                    ' every query and continuation has finished; an empty list completes at once.
                    Await Task.WhenAll(queries.ToArray)
                End Using
            Catch ex As Exception
                UtilityMethods.LogException("RolesNormalTile.SetProperties", ex, False)
            Finally
                ' Notifying in Finally makes the view re-read all three properties even after a
                ' failure, so any count that did not load shows 0.
                Call NotifyViewPropertiesChanged()
            End Try
        End Function
#End Region

    End Class
End Namespace
