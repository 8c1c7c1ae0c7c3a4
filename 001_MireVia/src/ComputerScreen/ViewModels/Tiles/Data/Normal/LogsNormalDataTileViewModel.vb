' Counts, for the computer identified by ObjectId, the error events (EventType 1) in the
' Application, Security and System event logs whose TimeGen falls after midnight at the start of
' the previous day. Counts reach the tile in two ways: QueryAppensions supplies three aliased
' SELECT statements, and SetPropertyValueByName stores a result table under a name matching one of
' the property-name fields; SetProperties instead runs the same counts directly through a unit of
' work. Both paths write into per-ObjectId dictionaries, which the three bound properties read,
' falling back to 0 when no entry exists.
Option Strict On

Imports System.Collections.Generic
Imports System.Data
Imports System.Threading.Tasks
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports IxbeDor.Classes
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class LogsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

#Region " Property Name Variables "

        ''' <summary>
        ''' Holds the property name as a string, so the same value builds the column alias in
        ''' QueryAppensions and serves as the Select Case key in SetPropertyValueByName; renaming
        ''' the property keeps the two in step.
        ''' </summary>
        Private ReadOnly _applicationErrorCountName As String _
            = UtilityMethods.GetPropertyName(Function() ApplicationErrorCount)

        Private ReadOnly _securityErrorCountName As String _
            = UtilityMethods.GetPropertyName(Function() SecurityErrorCount)

        Private ReadOnly _systemErrorCountName As String _
            = UtilityMethods.GetPropertyName(Function() SystemErrorCount)

#End Region

#Region " Constructors "

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

#End Region

#Region " Backing Fields "

        ''' <summary>
        ''' Keyed by ObjectId, so one instance can hold counts for several computers; a missing key
        ''' means that computer's count has not been loaded yet.
        ''' </summary>
        <DataTileBackingField>
        Private _applicationErrorCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        <DataTileBackingField>
        Private _securityErrorCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

        <DataTileBackingField>
        Private _systemErrorCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Used only to qualify the column aliases built in QueryAppensions.
        ''' </summary>
        Private ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.LogsTileGUID
            End Get
        End Property

        ''' <summary>
        ''' Each statement counts matching rows for the current ObjectId in one log, with CURDATE()
        ''' minus one day as the cutoff, so a run at any time today counts everything since the
        ''' start of yesterday; the alias joins the property name, this tile's Guid and "Count".
        ''' </summary>
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                Return New String() _
                {
                    $"SELECT COUNT(*) AS `{FullColumnName(_applicationErrorCountName, Guid, "Count")}`" _
                    & $" FROM `eventlogs` WHERE `ComputerID` = {ObjectId}" _
                    & " AND `LogName` = 'Application'" _
                    & " AND `EventType` = 1" _
                    & " AND `TimeGen` > SUBDATE(CURDATE(), INTERVAL 1 DAY);",
                    $"SELECT COUNT(*) AS `{FullColumnName(_securityErrorCountName, Guid, "Count")}`" _
                    & $" FROM `eventlogs` WHERE `ComputerID` = {ObjectId}" _
                    & " AND `LogName` = 'Security'" _
                    & " AND `EventType` = 1" _
                    & " AND `TimeGen` > SUBDATE(CURDATE(), INTERVAL 1 DAY);",
                    $"SELECT COUNT(*) AS `{FullColumnName(_systemErrorCountName, Guid, "Count")}`" _
                    & $" FROM `eventlogs` WHERE `ComputerID` = {ObjectId}" _
                    & " AND `LogName` = 'System'" _
                    & " AND `EventType` = 1" _
                    & " AND `TimeGen` > SUBDATE(CURDATE(), INTERVAL 1 DAY);"
                }
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 both before any load and when loading failed, so the view cannot tell a true
        ''' zero from missing data.
        ''' </summary>
        <DataboundViewProperty> Public ReadOnly Property ApplicationErrorCount As Integer
            Get
                If _applicationErrorCounts.ContainsKey(ObjectId) Then
                    Return _applicationErrorCounts(ObjectId)
                End If
                Return 0
            End Get
        End Property

        <DataboundViewProperty> Public ReadOnly Property SecurityErrorCount As Integer
            Get
                If _securityErrorCounts.ContainsKey(ObjectId) Then
                    Return _securityErrorCounts(ObjectId)
                End If
                Return 0
            End Get
        End Property

        <DataboundViewProperty> Public ReadOnly Property SystemErrorCount As Integer
            Get
                If _systemErrorCounts.ContainsKey(ObjectId) Then
                    Return _systemErrorCounts(ObjectId)
                End If
                Return 0
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Reads the first cell of the first row as the count and never overwrites an existing
        ''' entry, so this path only fills counts not yet cached; refreshing a cached value needs
        ''' SetProperties with getNewData set. Names matching none of the three cases are ignored.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                ' An empty result leaves the dictionary as it was, so the property keeps returning
                ' its earlier value or 0.
                If dataTable.Rows.Count = 0 Then Return
                Select Case propertyName
                    Case _applicationErrorCountName
                        If Not _applicationErrorCounts.ContainsKey(ObjectId) Then _
                            _applicationErrorCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    Case _securityErrorCountName
                        If Not _securityErrorCounts.ContainsKey(ObjectId) Then _
                            _securityErrorCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    Case _systemErrorCountName
                        If Not _systemErrorCounts.ContainsKey(ObjectId) Then _
                            _systemErrorCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                End Select
            Catch persistenceException As Exception
                ' A cell that Convert.ToInt32 cannot convert, such as DBNull, ends up here and is
                ' logged without rethrowing.
                UtilityMethods.LogException("LogsNormalTile.SetPropertyValueByName", persistenceException, False)
            End Try
        End Sub

        ''' <summary>
        ''' Adds any count missing for ObjectId and, when getNewData is True, replaces counts
        ''' already cached. For example, a first call for ObjectId 7 runs three queries, and a
        ''' second call with getNewData False runs none.
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False,
                                                         Optional ignoreThrottle As Boolean = False) _
            As Task
            ' Stamped before any query runs, so it is updated even when every query fails.
            DataAccessDate = DateTime.Now
            Try
                ' One unit of work serves all three queries, which run one after another.
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                ' Each log is handled separately, so if the Security query throws, the Application
                ' count is already stored while Security and System stay missing and read as 0.
                If Not _applicationErrorCounts.ContainsKey(ObjectId) Then
                    _applicationErrorCounts.Add(ObjectId, Await GetApplicationErrorCount(unitOfWork))
                ElseIf getNewData Then
                    _applicationErrorCounts(ObjectId) = Await GetApplicationErrorCount(unitOfWork)
                End If
                If Not _securityErrorCounts.ContainsKey(ObjectId) Then
                    _securityErrorCounts.Add(ObjectId, Await GetSecurityErrorCount(unitOfWork))
                ElseIf getNewData Then
                    _securityErrorCounts(ObjectId) = Await GetSecurityErrorCount(unitOfWork)
                End If
                If Not _systemErrorCounts.ContainsKey(ObjectId) Then
                    _systemErrorCounts.Add(ObjectId, Await GetSystemErrorCount(unitOfWork))
                ElseIf getNewData Then
                    _systemErrorCounts(ObjectId) = Await GetSystemErrorCount(unitOfWork)
                End If
            Catch persistenceException As Exception
                UtilityMethods.LogException("LogsNormalTile.SetProperties", persistenceException, False)
            Finally
                ' Runs after both success and failure, so bound controls always re-read the three
                ' properties.
                NotifyViewPropertiesChanged()
            End Try
        End Function

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Applies the same filter as QueryAppensions but without an alias, and returns the single
        ''' scalar value as an Integer; logName only ever receives one of the three fixed strings
        ''' passed in by the methods below.
        ''' </summary>
        Private Async Function GetErrorCountBase(uow As IUnitOfWork, logName As String) As Task(Of Integer)
            Dim errorCountQuery As String = $"SELECT COUNT(*)" _
                                            & $" FROM `eventlogs` WHERE `ComputerID` = {ObjectId}" _
                                            & $" AND `LogName` = '{logName}'" _
                                            & " AND `EventType` = 1" _
                                            & " AND `TimeGen` > SUBDATE(CURDATE(), INTERVAL 1 DAY);"
            Return Await uow.GetDataValueAsync(Of Integer)(errorCountQuery)
        End Function

        ''' <summary>
        ''' Each wrapper fixes the log name used by GetErrorCountBase, which SetProperties calls
        ''' once per log.
        ''' </summary>
        Private Async Function GetApplicationErrorCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await GetErrorCountBase(uow, "Application")
        End Function

        Private Async Function GetSecurityErrorCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await GetErrorCountBase(uow, "Security")
        End Function

        Private Async Function GetSystemErrorCount(uow As IUnitOfWork) As Task(Of Integer)
            Return Await GetErrorCountBase(uow, "System")
        End Function

#End Region

    End Class
End Namespace
