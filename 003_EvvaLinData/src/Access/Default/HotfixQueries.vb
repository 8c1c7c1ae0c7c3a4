Imports EvvaLin.Data.Access.ViewModels

Namespace Access.Default
    ''' <summary>
    ''' The patch manager's list queries over hotfix (one row per device and patch), hotfixdata (the
    ''' patches), computers, computerpatchingstats and the approval tables. Each list has a keys
    ''' call (criteria, sort, limit) and a by-keys call; keys are the texts the list sources build
    ''' in their GetItemKey. A patch counts as succeeded where it is installed, failed where it is
    ''' not installed and failed, unattempted otherwise.
    ''' </summary>
    Public Class HotfixQueries
        Private ReadOnly _container As UnitContainer

        ' The patch's text fields, from its first hotfixdata row (hotfixdata has no key).
        Private Const PatchData As String =
            " (SELECT hd.Title FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS Title," &
            " (SELECT hd.kbID FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS KBID," &
            " (SELECT hd.Bulletin FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS Bulletin," &
            " (SELECT hd.Severity FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS Severity," &
            " (SELECT hd.CategoryName FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS CategoryName," &
            " (SELECT hd.Manufacturer FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS Manufacturer," &
            " (SELECT hd.IsThirdParty FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS IsThirdParty"

        Friend Sub New(container As UnitContainer)
            _container = container
        End Sub

        Private Shared Function ByKeys(Of T)(read As Func(Of List(Of T)), keys As List(Of String), key As Func(Of T, String)) As StubQuery(Of IEnumerable(Of T))
            Return New StubQuery(Of IEnumerable(Of T))(
                Function()
                    Dim wanted As New HashSet(Of String)(keys, StringComparer.OrdinalIgnoreCase)
                    Return read().Where(Function(row) wanted.Contains(key(row))).ToList()
                End Function)
        End Function

        ''' <summary>
        ''' The condition on h.ComputerID for the computer the criteria names, or none.
        ''' </summary>
        Private Shared Function ComputerCondition(criteria As String) As String
            If criteria Is Nothing OrElse Not UnitContainer.ComputerIdOf(criteria).HasValue Then Return ""
            Return " AND h.ComputerID = @computerId"
        End Function

        Private Shared Function ComputerIdOf(criteria As String) As Object
            If criteria Is Nothing Then Return Nothing
            Return UnitContainer.ComputerIdOf(criteria)
        End Function

#Region "devices"
        Private Function ReadDevices() As List(Of PMDeviceSummaryViewModel)
            Return _container.ReadRows(Of PMDeviceSummaryViewModel)(
                "SELECT c.ComputerID, c.Name AS ComputerName, c.ClientID, cl.Name AS ClientName, c.LocationID, l.Name AS LocationName," &
                " c.OS, c.MAC, (c.Flags & 4) <> 0 AS IsVProEnabled, IFNULL(s.DaytimePatching, 0) <> 0 AS IsDayTimePatching," &
                " IFNULL(s.Stage, 0) AS Stage, IFNULL(s.ManagedMicrosoft, 0) AS ManagedMicrosoft, IFNULL(s.ManagedThirdParty, 0) AS ManagedThirdParty," &
                " IFNULL(s.overallcompliance, 0) AS OverallCompliance," &
                " (SELECT COUNT(*) FROM hotfix h WHERE h.ComputerID = c.ComputerID AND h.Installed <> 0) AS PatchesStatCurrentSuccess," &
                " (SELECT COUNT(*) FROM hotfix h WHERE h.ComputerID = c.ComputerID AND h.Installed = 0 AND h.Failed <> 0) AS PatchesStatCurrentFailed," &
                " (SELECT COUNT(*) FROM hotfix h WHERE h.ComputerID = c.ComputerID AND h.Installed = 0 AND h.Failed = 0) AS PatchesStatCurrentUnattempted" &
                " FROM computers c JOIN computerpatchingstats s ON s.computerid = c.ComputerID" &
                " LEFT JOIN clients cl ON cl.ClientID = c.ClientID LEFT JOIN locations l ON l.LocationID = c.LocationID ORDER BY c.Name")
        End Function

        Public Function GetDeviceSummaryKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of Integer))
            Return New StubQuery(Of IEnumerable(Of Integer))(
                Function() UnitContainer.KeysOf(ReadDevices(), criteria, sortOrder, countLimit, Function(d) d.ComputerID))
        End Function

        ''' <summary>
        ''' The devices of the given ids; pageStart and pageSize of 0 take them all.
        ''' </summary>
        Public Function GetDeviceSummariesByKeys(ids As List(Of Integer), pageStart As Integer, pageSize As Integer) As StubQuery(Of IEnumerable(Of PMDeviceSummaryViewModel))
            Return New StubQuery(Of IEnumerable(Of PMDeviceSummaryViewModel))(
                Function()
                    Dim rows As IEnumerable(Of PMDeviceSummaryViewModel) = ReadDevices().Where(Function(d) ids.Contains(d.ComputerID)).Skip(Math.Max(pageStart, 0))
                    If pageSize > 0 Then rows = rows.Take(pageSize)
                    Return rows.ToList()
                End Function)
        End Function
#End Region

#Region "patches of a device"
        Private Function ReadDevicePatches(criteria As String) As List(Of PMDevicePatchSummaryViewModel)
            Return _container.ReadRows(Of PMDevicePatchSummaryViewModel)(
                "SELECT h.ComputerID, h.HotFixID AS PatchGUID, h.os AS OS, h.Installed <> 0 AS Installed, h.Failed <> 0 AS Failed, h.Approved," &
                " IF(YEAR(h.InstallDate) = 0, NULL, h.InstallDate) AS InstallDate," & PatchData &
                " FROM hotfix h WHERE 1 = 1" & ComputerCondition(criteria),
                UnitContainer.Parameter("@computerId", ComputerIdOf(criteria)))
        End Function

        Private Shared Function DevicePatchKey(p As PMDevicePatchSummaryViewModel) As String
            Return $"{p.ComputerID},{p.PatchGUID}"
        End Function

        Public Function GetDevicePatchSummaryKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadDevicePatches(criteria), criteria, sortOrder, countLimit, AddressOf DevicePatchKey))
        End Function

        Public Function GetDevicePatchSummariesByKeys(keys As List(Of String)) As StubQuery(Of IEnumerable(Of PMDevicePatchSummaryViewModel))
            Return ByKeys(Function() ReadDevicePatches(Nothing), keys, AddressOf DevicePatchKey)
        End Function
#End Region

#Region "patches"
        ''' <summary>
        ''' One row per patch and operating system; where a deployment window is given (dates after
        ''' 0001-01-01) only the device rows last reported within it are counted.
        ''' </summary>
        Private Function ReadPatches(startDate As String, endDate As String) As List(Of PMPatchSummaryViewModel)
            Dim rows = _container.ReadRows(Of PMPatchSummaryViewModel)(
                "SELECT h.HotFixID AS PatchGUID, h.os AS OS," & PatchData & "," &
                " (SELECT hd.LTProductKey FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS LTProductKey," &
                " SUM(h.Installed <> 0) AS PatchesStatCurrentSuccess, SUM(h.Installed = 0 AND h.Failed <> 0) AS PatchesStatCurrentFailed," &
                " SUM(h.Installed = 0 AND h.Failed = 0) AS PatchesStatCurrentUnattempted" &
                " FROM hotfix h WHERE (@start IS NULL OR h.Last_Date >= @start) AND (@end IS NULL OR h.Last_Date <= @end)" &
                " GROUP BY h.HotFixID, h.os ORDER BY Title",
                UnitContainer.Parameter("@start", WindowDate(startDate)), UnitContainer.Parameter("@end", WindowDate(endDate)))
            For Each p In rows
                Dim total As Integer = p.PatchesStatCurrentSuccess + p.PatchesStatCurrentFailed + p.PatchesStatCurrentUnattempted
                p.PatchesCurrentCompliance = If(total = 0, 0, p.PatchesStatCurrentSuccess * 100.0 / total)
            Next
            Return rows
        End Function

        Private Shared Function WindowDate(text As String) As Object
            Dim value As DateTime
            If String.IsNullOrEmpty(text) OrElse Not DateTime.TryParse(text, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value) Then Return Nothing
            If value.Year <= 1 Then Return Nothing
            Return value
        End Function

        Private Shared Function PatchKey(p As PMPatchSummaryViewModel) As String
            Return $"{p.PatchGUID},{p.OS}"
        End Function

        Public Function GetPatchSummaryKeys(criteria As String, sortOrder As String, countLimit As Integer, startDate As String, endDate As String) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadPatches(startDate, endDate), criteria, sortOrder, countLimit, AddressOf PatchKey))
        End Function

        Public Function GetPatchSummariesByKeys(keys As List(Of String), startDate As String, endDate As String) As StubQuery(Of IEnumerable(Of PMPatchSummaryViewModel))
            Return ByKeys(Function() ReadPatches(startDate, endDate), keys, AddressOf PatchKey)
        End Function
#End Region

#Region "devices of a patch"
        Private Function ReadPatchDevices() As List(Of PMPatchDeviceSummaryViewModel)
            Return _container.ReadRows(Of PMPatchDeviceSummaryViewModel)(
                "SELECT h.ComputerID, c.Name AS ComputerName, cl.Name AS ClientName, h.HotFixID AS PatchGUID, h.HotFixID AS HotfixID, h.os AS OS," &
                " c.MAC, (c.Flags & 4) <> 0 AS IsVProEnabled," &
                " h.Installed <> 0 AS Installed, h.Failed <> 0 AS Failed, IF(YEAR(h.InstallDate) = 0, NULL, h.InstallDate) AS InstallDate" &
                " FROM hotfix h JOIN computers c ON c.ComputerID = h.ComputerID LEFT JOIN clients cl ON cl.ClientID = c.ClientID ORDER BY c.Name")
        End Function

        Private Shared Function PatchDeviceKey(p As PMPatchDeviceSummaryViewModel) As String
            Return $"{p.ComputerID},{p.PatchGUID}"
        End Function

        Public Function GetPatchDeviceSummaryKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadPatchDevices(), criteria, sortOrder, countLimit, AddressOf PatchDeviceKey))
        End Function

        Public Function GetPatchDeviceSummariesByKeys(keys As List(Of String)) As StubQuery(Of IEnumerable(Of PMPatchDeviceSummaryViewModel))
            Return ByKeys(AddressOf ReadPatchDevices, keys, AddressOf PatchDeviceKey)
        End Function
#End Region

#Region "patch history"
        Private Function ReadHistory(criteria As String) As List(Of PMPatchHistoryViewModel)
            Return _container.ReadRows(Of PMPatchHistoryViewModel)(
                "SELECT h.ComputerID, h.HotFixID AS UpdateID, h.FinishedDate AS ActionDate, h.Installed <> 0 AS Success," &
                " (SELECT hd.Title FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS Title," &
                " (SELECT hd.kbID FROM hotfixdata hd WHERE hd.HotFixID = h.HotFixID LIMIT 1) AS KBID" &
                " FROM hotfix h WHERE YEAR(h.FinishedDate) > 0" & ComputerCondition(criteria) & " ORDER BY h.FinishedDate DESC",
                UnitContainer.Parameter("@computerId", ComputerIdOf(criteria)))
        End Function

        Private Shared Function HistoryKey(p As PMPatchHistoryViewModel) As String
            Return $"{p.ComputerID},{p.UpdateID},{p.ActionDate.ToString("yyyy-MM-dd HH:mm:ss")}"
        End Function

        Public Function GetPatchHistoryKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadHistory(criteria), criteria, sortOrder, countLimit, AddressOf HistoryKey))
        End Function

        Public Function GetPatchHistoryByKeys(keys As List(Of String)) As StubQuery(Of IEnumerable(Of PMPatchHistoryViewModel))
            Return ByKeys(Function() ReadHistory(Nothing), keys, AddressOf HistoryKey)
        End Function
#End Region

#Region "approvals"
        ''' <summary>
        ''' Every patch (hotfixdata) under every approval policy, with the setting the policy gives it
        ''' (patchapprovalsettings; Not Set where it has none).
        ''' </summary>
        Private Function ReadDiscovered() As List(Of DiscoveredPatchViewModel)
            Return _container.ReadRows(Of DiscoveredPatchViewModel)(
                "SELECT ap.ID AS ApprovalPolicyID, hd.HotFixID AS PatchGUID, hd.OS, hd.Title, hd.kbID AS KBID, hd.Bulletin, hd.LTProductKey, hd.Severity, hd.CVSS," &
                " hd.CategoryName, hd.Manufacturer, hd.IsThirdParty, IFNULL(pas.Approval, 0) AS Approval" &
                " FROM hotfixdata hd CROSS JOIN approvalpolicies ap" &
                " LEFT JOIN patchapprovalsettings pas ON pas.hotfixid = hd.HotFixID AND pas.os = hd.OS AND pas.ApprovalPolicyID = ap.ID" &
                " ORDER BY hd.Title")
        End Function

        Private Shared Function DiscoveredKey(p As DiscoveredPatchViewModel) As String
            Return String.Format("{0},{1},{2}", p.ApprovalPolicyID, p.PatchGUID, p.OS)
        End Function

        Public Function GetDiscoveredPatchesKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadDiscovered(), criteria, sortOrder, countLimit, AddressOf DiscoveredKey))
        End Function

        Public Function GetDiscoveredPatchesByKeys(keys As List(Of String)) As StubQuery(Of IEnumerable(Of DiscoveredPatchViewModel))
            Return ByKeys(AddressOf ReadDiscovered, keys, AddressOf DiscoveredKey)
        End Function

        ''' <summary>
        ''' The patches some approval policy has a setting for, one row per patch.
        ''' </summary>
        Private Function ReadSetPatches() As List(Of SetPatchViewModel)
            Return _container.ReadRows(Of SetPatchViewModel)(
                "SELECT pas.hotfixid AS PatchGUID, MAX(hd.Title) AS Title, MAX(hd.kbID) AS KBID, MAX(pas.os) AS OS, MAX(hd.IsThirdParty) AS IsThirdParty" &
                " FROM patchapprovalsettings pas LEFT JOIN hotfixdata hd ON hd.HotFixID = pas.hotfixid" &
                " GROUP BY pas.hotfixid ORDER BY Title")
        End Function

        Private Shared Function SetPatchKey(p As SetPatchViewModel) As String
            Return String.Format("{0}", p.PatchGUID)
        End Function

        Public Function GetSetPatchesKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadSetPatches(), criteria, sortOrder, countLimit, AddressOf SetPatchKey))
        End Function

        Public Function GetSetPatchesByKeys(keys As List(Of String)) As StubQuery(Of IEnumerable(Of SetPatchViewModel))
            Return ByKeys(AddressOf ReadSetPatches, keys, AddressOf SetPatchKey)
        End Function
#End Region
    End Class
End Namespace
