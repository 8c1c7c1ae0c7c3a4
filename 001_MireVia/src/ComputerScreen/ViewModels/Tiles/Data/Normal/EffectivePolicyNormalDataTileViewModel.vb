' Builds the data tile for one computer's effective policy, showing its schedule name, how many
' groups it belongs to, how many of those groups are flagged as templates, and how many distinct
' groups it joined automatically through an existing search. The four values are cached in
' dictionaries keyed by ObjectId, which two paths fill. QueryAppensions exposes the four SQL
' statements, and SetPropertyValueByName stores a result table under a property name.
' SetProperties instead opens its own connection and queries each value. Both paths fill an ID
' only once, and only SetProperties with getNewData overwrites it.
Imports EvvaLin.Interfaces
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLinCommon
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal

    Public Class EffectivePolicyNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

        ''' <summary>
        ''' Set once in the constructor and used only by SetProperties, which opens one connection
        ''' per call.
        ''' </summary>
        Private ReadOnly _connectionFactory As IEvvaLinConnectionFactory
#Region "Property Backing Fields"

        ''' <summary>
        ''' Keyed by ObjectId so results for computers viewed earlier stay cached. Entries are added
        ''' or overwritten but never removed.
        ''' </summary>
        <DataTileBackingField> Private _scheduleNames As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        <DataTileBackingField> Private _groupsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
        <DataTileBackingField> Private _autoAppliedTemplatesCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
        <DataTileBackingField> Private _autoJoinedGroupsCounts As IDictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

#End Region

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            ' Constructed directly rather than injected, so SetProperties always connects through
            ' EvvaLinConnection, whatever unit-of-work factory was passed in.
            _connectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()
        End Sub

#Region "View Properties"

        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' Each column alias is the property name, a dot, then the tile GUID, so a result
                ' column can be matched back to this tile and to the lowercase names in
                ' SetPropertyValueByName.
                Return New String() {ScheduleNameQuery, GroupsCountQuery, AutoAppliedTemplateCountQuery, AutoJoinedGroupsCountQuery}
            End Get
        End Property

        Private ReadOnly Property ScheduleNameQuery As String
            Get
                ' ObjectId is interpolated into the text, so the statement is rebuilt for the
                ' current computer on every read. If no computerconfig row matches, no row is
                ' returned.
                Return $"SELECT `schedules`.`Name` as `ScheduleName.{IxbeDor.Classes.Constants.EffectivePolicyTileGUID}` FROM `schedules` LEFT JOIN `computerconfig` ON `schedules`.`ScheduleID` = `computerconfig`.`ScheduleID` WHERE `ComputerID` = {ObjectId};"
            End Get
        End Property

        Private ReadOnly Property GroupsCountQuery As String
            Get
                Return $"SELECT COUNT(`GroupID`) AS `GroupsCount.{IxbeDor.Classes.Constants.EffectivePolicyTileGUID}` FROM `subgroups` WHERE `ComputerID` = {ObjectId};"
            End Get
        End Property

        Private ReadOnly Property AutoAppliedTemplateCountQuery As String
            Get
                ' A subgroup with no matching mastergroups row has a NULL Template, and NULL != 0
                ' is not true in SQL, so such rows are excluded just like non-template groups.
                Return $"SELECT COUNT(`subgroups`.`GroupID`) AS `AutoAppliedTemplatesCount.{IxbeDor.Classes.Constants.EffectivePolicyTileGUID}` FROM subgroups LEFT JOIN mastergroups ON subgroups.GroupID = mastergroups.GroupID WHERE `ComputerID` = {ObjectId} AND `Template` != 0;"
            End Get
        End Property

        Private ReadOnly Property AutoJoinedGroupsCountQuery As String
            Get
                ' DISTINCT counts a group once even if it appears more than once. The NOT NULL
                ' test drops groups whose AutoJoinScript points to no existing search.
                Return $"SELECT COUNT(DISTINCT `mastergroups`.`GroupID`) AS `AutoJoinedGroupsCount.{IxbeDor.Classes.Constants.EffectivePolicyTileGUID}` FROM `subgroups` LEFT JOIN `mastergroups` ON `subgroups`.`GroupID` = `mastergroups`.`GroupID` LEFT JOIN `searches` ON `mastergroups`.`AutoJoinScript` = `searches`.`SearchID` WHERE `subgroups`.`ComputerID` = {ObjectId} AND `mastergroups`.`AutoJoinScript` != 0 AND `searches`.`SearchID` IS NOT NULL;"
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property ScheduleName As String
            Get
                ' Returns Nothing while InitialLoad is set or before this computer has an entry,
                ' so the view shows no name instead of a stale one.
                If InitialLoad OrElse Not _scheduleNames.ContainsKey(ObjectId) Then Return Nothing
                Return _scheduleNames(ObjectId)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property GroupsCount As Integer
            Get
                ' Nothing becomes 0 for an Integer, so the view cannot tell a missing count from a
                ' real count of zero.
                If InitialLoad OrElse Not _groupsCounts.ContainsKey(ObjectId) Then Return Nothing
                Return _groupsCounts(ObjectId)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property AutoAppliedTemplatesCount As Integer
            Get
                If InitialLoad OrElse Not _autoAppliedTemplatesCounts.ContainsKey(ObjectId) Then Return Nothing
                Return _autoAppliedTemplatesCounts(ObjectId)
            End Get
        End Property

        <DataboundViewProperty>
        Public ReadOnly Property AutoJoinedGroupsCount As Integer
            Get
                If InitialLoad OrElse Not _autoJoinedGroupsCounts.ContainsKey(ObjectId) Then Return Nothing
                Return _autoJoinedGroupsCounts(ObjectId)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Reads only the first column of the first row. Names are matched case-insensitively, and
        ''' an unrecognised name is silently ignored.
        ''' </summary>
        Public Overrides Sub SetPropertyValueByName(propertyName As String, dataTable As DataTable)
            Try
                Try
                    Select Case propertyName.ToLowerInvariant()
                        Case "schedulename"
                            ' An existing entry wins and the table's value is discarded, so this
                            ' path never refreshes data.
                            If _scheduleNames.ContainsKey(ObjectId) Then Return
                            ' A NULL name makes DirectCast throw, and an empty table makes Rows(0)
                            ' throw. Either is logged by the inner catch, no entry is added, and
                            ' SetProperties can fill it later.
                            _scheduleNames.Add(ObjectId, DirectCast(dataTable.Rows(0)(0), String))
                        Case "groupscount"
                            If _groupsCounts.ContainsKey(ObjectId) Then Return
                            ' Convert.ToInt32 accepts whatever numeric type the database returns
                            ' for COUNT.
                            _groupsCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                        Case "autoappliedtemplatescount"
                            If _autoAppliedTemplatesCounts.ContainsKey(ObjectId) Then Return
                            _autoAppliedTemplatesCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                        Case "autojoinedgroupscount"
                            If _autoJoinedGroupsCounts.ContainsKey(ObjectId) Then Return
                            _autoJoinedGroupsCounts.Add(ObjectId, Convert.ToInt32(dataTable.Rows(0)(0)))
                    End Select
                Catch ex As Exception
                    ' The inner catch takes every exception from the lookup, so the outer catch
                    ' only sees failures raised while LogEvent itself runs.
                    LogEvent($"Computer Screen: Unable to perform initial load on effectivepolicy datatile. Error Message: {ex.Message}")
                End Try
            Catch ex As Exception
                UtilityMethods.LogException("EffectivePolicyNormalTile.SetPropertyValueByName", ex, False)
            End Try
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before querying, so the time reflects when the attempt started, even if it
            ' fails.
            DataAccessDate = DateTime.Now
            Try
                ' One connection serves all four awaited queries in turn and is disposed when the
                ' block ends.
                Using connection As IEvvaLinConnection = _connectionFactory.CreateConnection(objConfig)
                    ' A missing entry is always fetched. An existing one is refetched only when
                    ' getNewData is True.
                    If Not _groupsCounts.ContainsKey(ObjectId) Then
                        _groupsCounts.Add(ObjectId, Await GetGroupsCount(connection))
                    ElseIf getNewData Then
                        _groupsCounts(ObjectId) = Await GetGroupsCount(connection)
                    End If

                    If Not _autoAppliedTemplatesCounts.ContainsKey(ObjectId) Then
                        _autoAppliedTemplatesCounts.Add(ObjectId, Await GetAutoAppliedTemplatesCount(connection))
                    ElseIf getNewData Then
                        _autoAppliedTemplatesCounts(ObjectId) = Await GetAutoAppliedTemplatesCount(connection)
                    End If

                    If Not _autoJoinedGroupsCounts.ContainsKey(ObjectId) Then
                        _autoJoinedGroupsCounts.Add(ObjectId, Await GetAutoJoinedGroupsCount(connection))
                    ElseIf getNewData Then
                        _autoJoinedGroupsCounts(ObjectId) = Await GetAutoJoinedGroupsCount(connection)
                    End If

                    If Not _scheduleNames.ContainsKey(ObjectId) Then
                        _scheduleNames.Add(ObjectId, Await GetScheduleName(connection))
                    ElseIf getNewData Then
                        _scheduleNames(ObjectId) = Await GetScheduleName(connection)
                    End If
                End Using
            Catch ex As Exception
                ' Exceptions the getters do not handle, such as a failure creating the connection,
                ' skip the remaining lookups. Values already stored are kept.
                UtilityMethods.LogException("EffectivePolicyNormalTile.SetProperties", ex, False)
            Finally
                ' Runs even after an exception, so the view is told to re-read whatever values
                ' were cached.
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' Convert.ToInt32 turns Nothing into 0 and throws InvalidCastException on DBNull. That
        ''' exception or a database failure is logged and 0 is returned, and SetProperties then
        ''' caches that 0 as the count. Other exception types propagate to SetProperties.
        ''' </summary>
        Private Async Function GetGroupsCount(connection As IEvvaLinConnection) As Task(Of Integer)
            Try
                Return Convert.ToInt32(Await connection.ExecuteScalarQueryAsync(New ParameterizedQuery With {.Query = GroupsCountQuery}))
            Catch ex As InvalidCastException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetGroupsCount", ex, False)
                Return 0
            Catch ex As DatabaseAccessException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetGroupsCount", ex, False)
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Follows the same pattern as GetGroupsCount: a cast or database failure is logged and
        ''' cached as 0 templates.
        ''' </summary>
        Private Async Function GetAutoAppliedTemplatesCount(connection As IEvvaLinConnection) As Task(Of Integer)
            Try
                Return Convert.ToInt32(Await connection.ExecuteScalarQueryAsync(New ParameterizedQuery With {.Query = AutoAppliedTemplateCountQuery}))
            Catch ex As InvalidCastException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetAutoAppliedTemplatesCount", ex, False)
                Return 0
            Catch ex As DatabaseAccessException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetAutoAppliedTemplatesCount", ex, False)
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Follows the same pattern as GetGroupsCount: a cast or database failure is logged and
        ''' cached as 0 auto-joined groups.
        ''' </summary>
        Private Async Function GetAutoJoinedGroupsCount(connection As IEvvaLinConnection) As Task(Of Integer)
            Try
                Return Convert.ToInt32(Await connection.ExecuteScalarQueryAsync(New ParameterizedQuery With {.Query = AutoJoinedGroupsCountQuery}))
            Catch ex As InvalidCastException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetAutoJoinedGroupsCount", ex, False)
                Return 0
            Catch ex As DatabaseAccessException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetAutoJoinedGroupsCount", ex, False)
                Return 0
            End Try
        End Function

        Private Async Function GetScheduleName(connection As IEvvaLinConnection) As Task(Of String)
            Try
                ' Unlike the counts, the scalar is returned without an explicit conversion. A cast
                ' or database failure becomes String.Empty, which SetProperties caches as this
                ' computer's schedule name.
                Return Await connection.ExecuteScalarQueryAsync(New ParameterizedQuery With {.Query = ScheduleNameQuery})
            Catch ex As InvalidCastException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetScheduleName", ex, False)
                Return String.Empty
            Catch ex As DatabaseAccessException
                UtilityMethods.LogException("EffectivePolicyNormalTile.GetScheduleName", ex, False)
                Return String.Empty
            End Try
        End Function

    End Class

End Namespace
