' Supplies rows of per-computer patch status to a server-side list by building one grouped SQL
' query from the Filters list and the two date cutoffs. GetAllKeys wraps that query to fetch only
' ComputerId values, and GetPageRowsByKeys runs it again limited to a comma-separated list of
' those keys, mapping each result row by column position into a FilteredPatchDeviceInfo.
' ConvertFiltersToWhere and ConvertFilterToWhere turn filters into parameterized conditions, and
' ConvertFiltersToJoin adds the joins some of those conditions reference. Filters and both date
' properties must be assigned before either query method runs, because Filters is iterated without
' a null check.
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLinCommon
Imports System.Text
Imports EvvaLin.Interfaces

Public Class PatchManagerDevicesListSource
	Inherits EvvaLinListServerBaseClass(Of FilteredPatchDeviceInfo)

	Private _connectionFactory As IEvvaLinConnectionFactory
	Private _connectionSettings As IEvvaLinConnectionSettings
	Private _userId As Integer
	''' <summary>
	''' Starts as an empty criteria, and nothing in this class replaces it, so ComputerCriteria and
	''' GetSummaryCriteria hand it back as created.
	''' </summary>
	Private _filterCriteria As New EvvaLinCriteria(EvvaLinCriteria.CriteriaOperators.Empty, Nothing)

	''' <summary>
	''' Returns the stored filter when the caller's criteria is empty, returns the caller's criteria
	''' when the stored filter is empty, and otherwise ANDs the two with the stored filter first.
	''' </summary>
	Private Function GetSummaryCriteria(ByVal criteria As EvvaLinCriteria) As EvvaLinCriteria
		If (EvvaLinCriteria.IsNullOrEmpty(criteria)) Then
			Return _filterCriteria
		Else
			If (EvvaLinCriteria.IsNullOrEmpty(_filterCriteria)) Then
				Return criteria
			Else
				Return EvvaLinCriteria.CreateCriteriaCriteriaAnd(_filterCriteria, criteria)
			End If
		End If
	End Function

	Public ReadOnly Property ComputerCriteria() As EvvaLinCriteria
		Get
			Return _filterCriteria
		End Get
	End Property

	Public Property Filters As List(Of PatchingFilterItem)
	Public Property DeploymentDateFilter As DateTime
	Public Property ComplianceDateFilter As DateTime

	Public Sub New(userId As Integer)
		MyBase.New()
		' The base list server fetches rows in pages of 50.
		Me.PageSize = 50
		_connectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()
		_connectionSettings = objConfig
		_userId = userId
	End Sub

	Private Function ConvertFiltersToJoin() As String
		' This could be moved and refactored into an abstraction that would allow dynamic SQL elements
		'  based on filters being applied. For now, it is simply static joins and no business logic.

		' Join the hotfix table if there is a filter defined for it
		Dim joinHotfix = False
		Dim joinSubgroupwchildren = False

		' Stops scanning once both joins are known to be needed; a GroupId filter needs the sg
		' alias, while None or Stage filters turn on the Hotfix join.
		For Each filter As PatchingFilterItem In Filters
			If (joinHotfix And joinSubgroupwchildren) Then
				Exit For
			End If

			If (filter.FilterType = FilterType.GroupId) Then
				joinSubgroupwchildren = True
			ElseIf (filter.FilterType = FilterType.None OrElse filter.FilterType = FilterType.Stage) Then
				joinHotfix = True
			End If
		Next

		Dim sqlJoin = ""
		' This is an inner join, so when a GroupId filter is present, computers with no
		' Subgroupwchildren row are dropped from the result entirely.
		If (joinSubgroupwchildren = True) Then
			sqlJoin &= " JOIN Subgroupwchildren AS sg ON sg.ComputerID = hfcd.ComputerID "
		End If
		If (joinHotfix) Then
			sqlJoin &= " LEFT JOIN Hotfix AS hf ON hf.HotFixID = hfcd.HotFixID AND hf.OS = hfcd.OS "
		End If

		Return sqlJoin
	End Function

	Private Function ConvertFilterToWhere(ByVal filter As PatchingFilterItem, ByVal paramName As String) _
		As Tuple(Of String, Boolean)
		Dim sqlStr = ""
		Dim isParameterized = False
		Select Case (filter.FilterType)
			Case FilterType.Title
				sqlStr = $"INSTR(hfcd.Title, {paramName})"
				isParameterized = True
				Exit Select
			Case FilterType.Stage
				sqlStr = "cps.Stage = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.OS
				sqlStr = "cps.OS = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.GroupId
				sqlStr = "sg.GroupID = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.ClientId
				sqlStr = "`Computers`.ClientID = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.LocationId
				sqlStr = "`Computers`.LocationID = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.ManagedMicrosoft
				sqlStr = "cps.ManagedMicrosoft = " & paramName
				isParameterized = True
				Exit Select
			Case FilterType.ManagedThirdParty
				sqlStr = "cps.ManagedThirdParty = " & paramName
				isParameterized = True
				Exit Select
		End Select

		Return New Tuple(Of String, Boolean)(sqlStr, isParameterized)
	End Function

	Private Function ConvertFiltersToWhere(ByVal filters As IEnumerable(Of PatchingFilterItem), ByVal computersListCsv As String) _
		As Tuple(Of String, List(Of QueryParameter))
		Dim queryParams As List(Of QueryParameter) = New List(Of QueryParameter)
		queryParams.Add(New QueryParameter("@userid", _userId.ToString()))

		Dim queryWhere As List(Of String) = New List(Of String) From {"(`UserSec`.`UserID` = @UserID)"}
		' Operator of And applied (Or for same filter type)
		Dim groupedFilters = filters.GroupBy(Function(f) f.FilterType)
		' Goes up only when a parameter was actually added, so each @filterN in the SQL matches
		' exactly one QueryParameter.
		Dim filterParamNumber = 0
		For Each typeGroup In groupedFilters
			Dim tmpFilters = New List(Of String)()
			For Each filter As PatchingFilterItem In typeGroup
				Dim filterWhere = ConvertFilterToWhere(filter, "@filter" & filterParamNumber.ToString())
				If (filterWhere.Item2) Then
					' Parameterization of search uses @filterX where X is the number of filters applied
					queryParams.Add(New QueryParameter("@filter" & filterParamNumber.ToString(), filter.Value))
					filterParamNumber += 1
				End If
				If (Not String.IsNullOrEmpty(filterWhere.Item1)) Then
					tmpFilters.Add(filterWhere.Item1)
				End If
			Next
			If (tmpFilters.Count > 0) Then
				queryWhere.Add(String.Format("({0})", String.Join(" OR ", tmpFilters.ToArray())))
			End If
		Next

		Dim whereClause As String = ""
		If (queryWhere.Count > 0) Then
			whereClause = String.Format(" WHERE ({0})", String.Join(" AND ", queryWhere.ToArray))
			' Every query is also limited to computers whose patching stats have a vPro value and
			' whose OS text contains "microsoft".
			whereClause &= " AND (`cps`.`vPro` IS NOT NULL) AND (`computers`.`OS` LIKE '%microsoft%')"
		Else
			whereClause = " WHERE (`cps`.`vPro` IS NOT NULL) AND (`computers`.`OS` LIKE '%microsoft%')"
		End If
		' The key list is appended as-is inside IN (...), so callers pass numeric ids joined by
		' commas, such as "12,15,40"; an empty string adds no key restriction.
		If (Not String.IsNullOrEmpty(computersListCsv)) Then
			whereClause &= String.Format("AND (Computers.ComputerId in ({0}))", computersListCsv)
		End If

		Return New Tuple(Of String, List(Of QueryParameter))(whereClause, queryParams)
	End Function

	''' <summary>
	''' Produces one row per computer through GROUP BY ComputerID. Placeholder {0} is the deployment
	''' cutoff, used for the three counts and inside DeploymentTable, and {1} is the compliance
	''' cutoff for the average; {2} takes the joins and {3} the WHERE clause. Columns are read by
	''' position in GetPageRowsByKeys, so their order must stay in step. Deployment is success over
	''' all attempts times 100; for example, 8 succeeded, 1 failed and 1 not attempted gives 80.
	''' </summary>
	Private Function GenerateSqlQueryString(Optional ByVal computerListCsv As String = "") _
		As ParameterizedQuery
		Dim query As New ParameterizedQuery()
		Dim whereClausePartsTuple = ConvertFiltersToWhere(Filters, computerListCsv)
		Dim queryParams = whereClausePartsTuple.Item2

		Dim sqlStr = String.Format("SELECT IFNULL(`mm`.`Mode`,-(1)), " &
			" `computers`.`ComputerID` AS ComputerId," &
			" `clients`.`Name` AS ClientName," &
			" `locations`.`Name` AS LocatioName," &
			" `computers`.`Name`," &
			" `computers`.`OS`," &
			" `computers`.`MAC`," &
			" IF((`cps`.`vPro` = 1),'true','false')," &
			" IF((`cps`.`WOL` = 1),'true','false')," &
			" IF((`Computers`.`LastContact` < (NOW() + INTERVAL -(10) MINUTE)),'false','true'), " &
			"`Computers`.`IdleTime`, " &
			"IF(((`Computers`.`IdleTime` > 300) AND (`Computers`.`LastContact` > (NOW() + INTERVAL -(10) MINUTE))),'true','false'), " &
			"IF((`cps`.`DaytimePatching` = 1),'true','false'), " &
			"IF((`cps`.`JobsRunning` = 1),'true','false'), " &
			"IF((`cps`.`PendingReboot` = 1),'true','false'), " &
			"IF((`cps`.`LastPatchJobFailed` = 1),'true','false'), " &
			" IF((`cps`.`NoPatchInventory` = 1),'true','false'), " &
			"IF((`cps`.`WSUSEnabled` = 1),'true','false'), " &
			"IF((`cps`.`OutOfDateWUA` = 1),'true','false'), " &
			" IF((`cps`.`MissingBaseline` = 1),'true','false'), " &
			"NOW(), " &
			" SUM(IF(hfcd.Last_Updated >= '{0}', hfcd.FailedCount, 0))," &
			" SUM(IF(hfcd.Last_Updated >= '{0}', hfcd.SuccessCount, 0))," &
			" SUM(IF(hfcd.Last_Updated >= '{0}', hfcd.NotAttemptedCount, 0))," &
			" IFNULL(AVG(IF(hfcd.Last_Updated >= '{1}', hfcd.Compliance, NULL)),0)," &
			" `DeploymentTable`.`Deployment`, " &
			" IFNULL(`mm`.`TimeStart`,NOW())," &
			" IFNULL(`mm`.`Durration`,-(1)) " &
			"FROM `Computers` " &
			"LEFT JOIN `HotfixComplianceData` AS `hfcd` ON `Computers`.`ComputerID` = `hfcd`.`ComputerID` " &
			"LEFT JOIN `Clients` ON `Clients`.`ClientID` = `Computers`.`ClientID` " &
			"LEFT JOIN `Locations` ON `Locations`.`LocationID` = `Computers`.`LocationID` " &
			"LEFT JOIN `ComputerPatchingStats` AS `cps` ON `Computers`.`ComputerID` = `cps`.`ComputerID` " &
			"LEFT JOIN  `UserSec` ON `UserSec`.`ComputerID` = `Computers`.`ComputerID` " &
			"LEFT JOIN  `MaintenanceMode` AS `mm` ON `Computers`.`ComputerID` = `mm`.`ComputerID` " &
			"LEFT JOIN (SELECT `computers`.`ComputerID` AS `ID`, " &
			"(SUM(hfcd.SuccessCount)/(SUM(hfcd.SuccessCount)+SUM(hfcd.FailedCount)+SUM(hfcd.NotAttemptedCount))*100) AS `Deployment` " &
			"FROM `Computers` " &
			"LEFT JOIN `HotfixComplianceData` AS `hfcd` ON `Computers`.`ComputerID` = `hfcd`.`ComputerID` " &
			"WHERE hfcd.Last_Updated >= '{0}' " &
			"GROUP BY `ID`) AS `DeploymentTable` ON `Computers`.`ComputerID` = `DeploymentTable`.`ID` " &
			" {2}" &
			" {3}" &
			" GROUP BY `Computers`.`ComputerID` ",
			DeploymentDateFilter.ToString("yyyy-MM-dd HH:mm:ss"), ComplianceDateFilter.ToString("yyyy-MM-dd HH:mm:ss"), ConvertFiltersToJoin(), whereClausePartsTuple.Item1)

		' Only the filter values travel as parameters; the dates, joins and key list are literal
		' text in the SQL.
		query.Query = sqlStr
		query.Parameters = queryParams.ToArray()
		Return query
	End Function

	''' <summary>
	''' Returns the ComputerId of every row the full query yields, in the order the database returns
	''' them. It wraps the query as a derived table with an outer SELECT, and it passes no key list,
	''' so no IN restriction applies.
	''' </summary>
	Public Overrides Function GetAllKeys(ByVal searchCriteria As EvvaLinCriteria,
										 ByVal sortOrder As EvvaLinCriteria, Optional CountLimit As Integer = -1) As _
		List(Of Object)
		Dim sc = GetSummaryCriteria(searchCriteria)
		If (Not EvvaLinCriteria.IsNullOrEmpty(sc)) Then
			sc.ConvertToExpression()
		End If

		Dim keys = New List(Of Object)()
		Dim sw = New Stopwatch()
		sw.Start()

		Dim query = GenerateSqlQueryString()
		query.Query = String.Format("Select KeysTable.ComputerId From ({0}) as KeysTable", query.Query)
		Using conn = _connectionFactory.CreateConnection(_connectionSettings)
			Using ds = conn.ExecuteQuery(query)
				If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
					For Each dr As DataRow In ds.Tables(0).Rows
						' Ids are stored as boxed Integers, the same type GetItemKey returns, so
						' keys from both paths compare equal.
						keys.Add(CType(dr(0), Integer))
					Next
				End If
			End Using
		End Using

		sw.Stop()

		Return keys
	End Function

	Public Overrides Function GetCriteriaInformation(ByVal ltc As EvvaLinCriteria) As ViewModelSummaryInformation
		Return Nothing
	End Function

	Public Overrides Function GetItemKey(ByVal item As FilteredPatchDeviceInfo) As Object
		' A null item maps to key 0.
		Return If(item Is Nothing, CType(0, Object), item.ComputerID)
	End Function

	Public Overrides Function GetNoDataRecord(ByVal objectKey As Object) As FilteredPatchDeviceInfo
		' Stands in for a key whose row no longer comes back, showing a refresh message in the
		' name column.
		Return New FilteredPatchDeviceInfo() With {.ComputerID = Convert.ToInt32(objectKey), .ComputerName = "Record no longer exists - please refresh"}
	End Function

	Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal ltcFilter As EvvaLinCriteria, ByVal ltcSort As EvvaLinCriteria) _
		As Dictionary(Of Object, FilteredPatchDeviceInfo)
		Throw New NotSupportedException("Remove if get by page is deprecated")
	End Function

	Public Overrides Function GetPageRows(ByVal relevantIndex As Integer, ByVal currentKey As String, ByVal ltc As EvvaLinCriteria) _
		As Dictionary(Of Integer, FilteredPatchDeviceInfo)
		Return Nothing
	End Function

	''' <summary>
	''' Fetches full rows for the given keys by reusing the key-restricted query. The flag named
	''' first turns True after the first key, so a comma goes before every key except the first;
	''' keys 3, 7 and 9 give "3,7,9". An empty key list gives an empty string, which removes the IN
	''' restriction.
	''' </summary>
	Public Overrides Function GetPageRowsByKeys(ByVal ltcFilter As EvvaLinCriteria, ByVal keys As List(Of Object)) _
		As Dictionary(Of Object, FilteredPatchDeviceInfo)
		Dim returnRows = New Dictionary(Of Object, FilteredPatchDeviceInfo)()
		Dim keysCsv = New StringBuilder()
		Dim first = False
		For Each key In keys
			If (first) Then
				keysCsv.Append(",")
			End If
			keysCsv.Append(key.ToString())
			first = True
		Next

		Dim sw = New Stopwatch()
		sw.Start()
		Dim query = GenerateSqlQueryString(keysCsv.ToString())
		Using conn = _connectionFactory.CreateConnection(_connectionSettings)
			Using ds = conn.ExecuteQuery(query)
				If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
					For Each dr As DataRow In ds.Tables(0).Rows
						Dim newRecord = New FilteredPatchDeviceInfo()
						' Column 0 is the maintenance mode, with -1 when the computer has no
						' MaintenanceMode row; index 20, the NOW() column, is never read.
						newRecord.MaintenanceMode = CType(dr(0), Integer)
						newRecord.ComputerID = CType(dr(1), Integer)
						newRecord.Client = dr(2).ToString()
						newRecord.LocationName = dr(3).ToString()
						newRecord.ComputerName = dr(4).ToString()
						newRecord.OS = dr(5).ToString()
						newRecord.MAC = dr(6).ToString()
						newRecord.VPro = dr(7).ToString()
						newRecord.WOL = dr(8).ToString()
						newRecord.Connected = dr(9).ToString()
						newRecord.IdleTime = CType(dr(10), Integer)
						newRecord.Idle = dr(11).ToString()
						newRecord.DaytimePatching = dr(12).ToString()
						newRecord.PatchJobRunning = dr(13).ToString()
						newRecord.PendingReboot = dr(14).ToString()
						newRecord.LastPatchJobFailed = dr(15).ToString()
						newRecord.NoPatchInventory = dr(16).ToString()
						newRecord.WSUSEnabled = dr(17).ToString()
						newRecord.OutOfDateWUA = dr(18).ToString()
						newRecord.MissingBaseline = dr(19).ToString()
						newRecord.FailedCount = CType(dr(21), Integer)
						newRecord.SuccessCount = CType(dr(22), Integer)
						newRecord.NotAttemptedCount = CType(dr(23), Integer)
						' The average compliance is converted to Integer by rounding to the
						' nearest value, with halves going to the even number, so 72.5 becomes 72.
						newRecord.DeviceCompliance = CType(dr(24), Integer)
						' Deployment is NULL when a computer has no compliance rows updated since
						' the deployment cutoff, because the DeploymentTable join then finds
						' nothing; such rows read as 0.
						newRecord.Deployment = If(IsDBNull(dr(25)), 0, CType(dr(25), Integer))
						newRecord.MaintenanceBegin = CType(dr(26), Date)
						newRecord.MaintenanceDuration = CType(dr(27), Integer)
						' Dictionary.Add throws on a duplicate key, and the GROUP BY on ComputerID
						' is what keeps each computer to one row.
						returnRows.Add(newRecord.ComputerID, newRecord)
					Next
				End If
			End Using
		End Using

		sw.Stop()

		Return returnRows
	End Function
End Class
