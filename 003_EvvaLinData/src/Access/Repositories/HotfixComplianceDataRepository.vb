Imports System.Data.Common
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models

Namespace Access.Repositories
    ''' <summary>
    ''' Patch compliance of the patch dashboard, counted over the patch state of each device
    ''' (hotfix) and the patches' data (hotfixdata: title, severity, CVSS). A patch counts as
    ''' installed on a device when its Installed flag is set. The filter items narrow the devices
    ''' (client, location, group, device, patching state) and the patches (OS, title, category,
    ''' maker, approval, status); conditions on baselines and patch windows are not held in these
    ''' tables and narrow nothing here.
    ''' </summary>
    Public Class HotfixComplianceDataRepository
        Implements IHotfixComplianceDataRepository

        Private Const FromSql As String = " FROM hotfix h" &
            " JOIN hotfixdata hd ON hd.HotFixID = h.HotFixID AND hd.OS = h.OS" &
            " JOIN computers c ON c.ComputerID = h.ComputerID" &
            " LEFT JOIN computerpatchingstats cps ON cps.ComputerID = h.ComputerID"

        Private ReadOnly _context As AccessDBContext

        Friend Sub New(context As AccessDBContext)
            _context = context
        End Sub

        Public Function GetSeverityStats(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of SeverityStats) Implements IHotfixComplianceDataRepository.GetSeverityStats
            Return Task.Run(Function()
                                Dim stats As New SeverityStats
                                For Each row As DataRow In Query("SELECT hd.Severity AS Severity, COUNT(*) AS Total, SUM(h.Installed <> 0) AS Installed", filterItems, " GROUP BY hd.Severity").Rows
                                    Dim total As Integer = ToInt(row("Total")), installed As Integer = ToInt(row("Installed"))
                                    Select Case Convert.ToString(row("Severity")).Trim().ToLowerInvariant()
                                        Case "critical"
                                            stats.CriticalTotal += total : stats.CriticalInstalled += installed
                                        Case "important"
                                            stats.ImportantTotal += total : stats.ImportantInstalled += installed
                                        Case "moderate"
                                            stats.ModerateTotal += total : stats.ModerateInstalled += installed
                                        Case "low"
                                            stats.LowTotal += total : stats.LowInstalled += installed
                                        Case Else
                                            stats.UnspecifiedTotal += total : stats.UnspecifiedInstalled += installed
                                    End Select
                                Next
                                Return stats
                            End Function)
        End Function

        ''' <summary>
        ''' CVSS bands: high 7.0 to 10.0, medium 4.0 to 6.9, low below 4.0.
        ''' </summary>
        Public Function GetCVSSStats(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of CVSSStats) Implements IHotfixComplianceDataRepository.GetCVSSStats
            Return Task.Run(Function()
                                Dim stats As New CVSSStats
                                Dim sql = "SELECT CASE WHEN hd.CVSS >= 7 THEN 'H' WHEN hd.CVSS >= 4 THEN 'M' ELSE 'L' END AS Band, COUNT(*) AS Total, SUM(h.Installed <> 0) AS Installed"
                                For Each row As DataRow In Query(sql, filterItems, " GROUP BY Band").Rows
                                    Select Case Convert.ToString(row("Band"))
                                        Case "H"
                                            stats.HighTotal = ToInt(row("Total")) : stats.HighInstalled = ToInt(row("Installed"))
                                        Case "M"
                                            stats.MediumTotal = ToInt(row("Total")) : stats.MediumInstalled = ToInt(row("Installed"))
                                        Case Else
                                            stats.LowTotal = ToInt(row("Total")) : stats.LowInstalled = ToInt(row("Installed"))
                                    End Select
                                Next
                                Return stats
                            End Function)
        End Function

        ''' <summary>
        ''' The number of patches (per OS) GetGroupedByKBComplianceData pages through.
        ''' </summary>
        Public Function GetPatchComplianceItemCount(filterItems As IEnumerable(Of PatchingFilterItem)) As Task(Of Integer) Implements IHotfixComplianceDataRepository.GetPatchComplianceItemCount
            Return Task.Run(Function() ToInt(Query("SELECT COUNT(DISTINCT h.HotFixID, h.OS) AS Items", filterItems, "").Rows(0)("Items")))
        End Function

        ''' <summary>
        ''' One row per patch and OS: how many devices installed it, failed it, have it pushed and
        ''' pending, or have not tried it, and the installed share in percent. Sorted by title
        ''' (sort 0) or by compliance, lowest first (sort 1).
        ''' </summary>
        Public Function GetGroupedByKBComplianceData(filterItems As IEnumerable(Of PatchingFilterItem), take As Integer, skip As Integer, sort As Integer) As Task(Of List(Of PatchComplianceItem)) Implements IHotfixComplianceDataRepository.GetGroupedByKBComplianceData
            Return Task.Run(Function()
                                Dim sql = "SELECT h.HotFixID AS HotFixID, h.OS AS OS, MAX(hd.Title) AS Title," &
                                          " SUM(h.Installed <> 0) AS SuccessCount," &
                                          " SUM(h.Installed = 0 AND h.Failed <> 0) AS FailedCount," &
                                          " SUM(h.Installed = 0 AND h.Failed = 0 AND h.Pushed <> 0) AS PushedCount," &
                                          " SUM(h.Installed = 0 AND h.Failed = 0 AND h.Pushed = 0) AS NotAttemptedCount," &
                                          " ROUND(SUM(h.Installed <> 0) * 100 / COUNT(*), 2) AS Compliance"
                                Dim tail = " GROUP BY h.HotFixID, h.OS ORDER BY " & If(sort = 0, "Title, h.HotFixID", "Compliance, Title, h.HotFixID") &
                                           " LIMIT @take OFFSET @skip"
                                Return (From row As DataRow In Query(sql, filterItems, tail, Math.Max(0, take), Math.Max(0, skip)).Rows
                                        Select New PatchComplianceItem With {
                                            .HotFixID = Convert.ToString(row("HotFixID")),
                                            .OS = Convert.ToString(row("OS")),
                                            .Title = Convert.ToString(row("Title")),
                                            .SuccessCount = ToInt(row("SuccessCount")),
                                            .FailedCount = ToInt(row("FailedCount")),
                                            .PushedCount = ToInt(row("PushedCount")),
                                            .NotAttemptedCount = ToInt(row("NotAttemptedCount")),
                                            .Compliance = If(IsDBNull(row("Compliance")), 0, Convert.ToDouble(row("Compliance")))}).ToList()
                            End Function)
        End Function

        Private Shared Function ToInt(value As Object) As Integer
            Return If(IsDBNull(value) OrElse value Is Nothing, 0, Convert.ToInt32(value))
        End Function

        ''' <summary>
        ''' The condition a filter item sets, on parameter @name; Nothing for one these tables can't
        ''' answer.
        ''' </summary>
        Private Shared Function Condition(item As PatchingFilterItem, name As String) As String
            Select Case item.FilterType
                Case FilterType.Client, FilterType.ClientId
                    Return "c.ClientID = " & name
                Case FilterType.Location, FilterType.LocationId, FilterType.SiteID
                    Return "c.LocationID = " & name
                Case FilterType.Groups, FilterType.GroupId, FilterType.ClientGroup, FilterType.MachineGroup
                    Return "h.ComputerID IN (SELECT sg.ComputerID FROM subgroupwchildren sg WHERE sg.GroupID = " & name & ")"
                Case FilterType.ComputerId
                    Return "h.ComputerID = " & name
                Case FilterType.OS, FilterType.OperatingSystem
                    Return "h.OS = " & name
                Case FilterType.SearchText, FilterType.Title
                    Return "INSTR(hd.Title, " & name & ") > 0"
                Case FilterType.FilterCategory
                    Return "hd.Category = " & name
                Case FilterType.ManufacturedBy
                    Return "hd.Manufacturer = " & name
                Case FilterType.Approval
                    Return "h.Approved = " & name
                Case FilterType.PatchStatus
                    Return "(h.Installed <> 0) = " & name
                Case FilterType.Stage
                    Return "cps.Stage = " & name
                Case FilterType.PendingIsPending
                    Return "(IFNULL(cps.PendingReboot, 0) <> 0) = " & name
                Case FilterType.ManagedMicrosoft
                    Return "cps.ManagedMicrosoft = " & name
                Case FilterType.ManagedThirdParty
                    Return "cps.ManagedThirdParty = " & name
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Items of one filter type are alternatives (OR); different types must all hold (AND).
        ''' A take of 0 or more is bound as @take and skip as @skip (the tail's LIMIT).
        ''' </summary>
        Private Function Query(selectSql As String, filterItems As IEnumerable(Of PatchingFilterItem), tail As String, Optional take As Integer = -1, Optional skip As Integer = 0) As DataTable
            Dim connection As DbConnection = _context.Database.Connection
            Using command As DbCommand = connection.CreateCommand()
                If take >= 0 Then
                    For Each limit In {Tuple.Create("@take", take), Tuple.Create("@skip", skip)}
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = limit.Item1
                        parameter.Value = limit.Item2
                        command.Parameters.Add(parameter)
                    Next
                End If
                Dim groups As New List(Of String)
                If filterItems IsNot Nothing Then
                    For Each byType In filterItems.Where(Function(f) f IsNot Nothing).GroupBy(Function(f) f.FilterType)
                        Dim alternatives As New List(Of String)
                        For Each item In byType
                            Dim name As String = "@f" & command.Parameters.Count
                            Dim sql As String = Condition(item, name)
                            If sql Is Nothing Then Continue For
                            Dim parameter As DbParameter = command.CreateParameter()
                            parameter.ParameterName = name
                            parameter.Value = If(item.Value, "")
                            command.Parameters.Add(parameter)
                            alternatives.Add(sql)
                        Next
                        If alternatives.Count > 0 Then groups.Add("(" & String.Join(" OR ", alternatives) & ")")
                    Next
                End If
                command.CommandText = selectSql & FromSql & If(groups.Count > 0, " WHERE " & String.Join(" AND ", groups), "") & tail
                If connection.State <> ConnectionState.Open Then connection.Open()
                Dim table As New DataTable
                ' The connection wrapper's reader has no schema table, so the columns are taken by name.
                Using reader As DbDataReader = command.ExecuteReader()
                    For i = 0 To reader.FieldCount - 1
                        table.Columns.Add(reader.GetName(i), GetType(Object))
                    Next
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        table.Rows.Add(values)
                    End While
                End Using
                Return table
            End Using
        End Function
    End Class
End Namespace
