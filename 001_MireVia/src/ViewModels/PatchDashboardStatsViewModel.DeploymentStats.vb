' Loads the patch dashboard's deployment figures by building three SQL statements that share the
' same user and tree-item scope. Two of them also share the same filters. It runs one of two
' compliance queries, chosen by a per-user setting, and then one per-stage count query on the same
' connection. The counts become three pie charts and three stage stat view models. State shared
' with the rest of the class includes _complianceDecimalFormatString, CompliancePercent, the pie
' and stat properties, and the work-time field. The format string must be set before either
' compliance result is formatted.
Imports EvvaLin.Interfaces
Imports MireVia.EvvaLinConnection
Imports EvvaLinCommon

Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports System.Text
Imports ZedGraph
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports IxbeDor


Namespace ViewModels

    Partial Public Class PatchDashboardStatsViewModel
        Inherits ViewModelBase

#Region "Fields"

#End Region

#Region "Methods"
        ''' <summary>
        ''' Every result is delivered through properties rather than a return value. Any exception
        ''' from building, running or reading the queries goes to the Catch. Nothing assigned after
        ''' the failing step is updated, so earlier values stay visible.
        ''' </summary>
        Private Sub LoadDeploymentStats()

            ' Taken outside the Try so the elapsed time at the end is logged on both the success
            ' and the failure path.
            Dim loadStart As DateTime = DateTime.Now

            Try

#Region "Prepare SQL"

                ' sqlTxt collects the per-stage count query; sqlWhere and sqlComp below are the
                ' two compliance queries.
                Dim sqlTxt As New StringBuilder()
                ' These two receive the compliance numerator and denominator from sqlWhere.
                Dim validPatchingStage As Integer = 0
                Dim totalCount As Integer = 0

                ' Every counter starts at zero, so a stage excluded by the filter or a NULL column
                ' shows as zero in its chart.
                Dim testNotAttempted As Integer = 0
                Dim testFailed As Integer = 0
                Dim testSuccess As Integer = 0
                Dim testTotal As Integer = 0

                Dim pilotNotAttempted As Integer = 0
                Dim pilotFailed As Integer = 0
                Dim pilotSuccess As Integer = 0
                Dim pilotTotal As Integer = 0

                Dim productionNotAttempted As Integer = 0
                Dim productionFailed As Integer = 0
                Dim productionSuccess As Integer = 0
                Dim productionTotal As Integer = 0

                ' Both settings are per user. FirstOrDefault yields Nothing when the user has no
                ' such row. A missing computer-based setting selects the hotfix-based compliance
                ' path at the If below.
                Dim useComputerBasedComplianceSetting = GetUnitOfWork().PatchManagerSettings.GetAll().Where(Function(pms) pms.Name = "UseComputerBasedComplianceCalculations" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault()
                Dim complianceSetting = GetUnitOfWork().PatchManagerSettings.GetAll().Where(Function(pms) pms.Name = "Compliance" AndAlso pms.UserId = g_Permissions.User.UserID).FirstOrDefault()

                ' A missing Compliance setting means precision 0. A non-numeric value makes CInt
                ' throw into the Catch. Values other than 0, 1 or 2 leave the format string at
                ' whatever it held before. Example: precision 1 gives "0.0", so 87.46 is shown as
                ' 87.5.
                Dim compliancePrecision As Integer = If(complianceSetting Is Nothing, 0, CInt(complianceSetting.Value))
                If compliancePrecision = 0 Then
                    _complianceDecimalFormatString = "0"
                ElseIf compliancePrecision = 1 Then
                    _complianceDecimalFormatString = "0.0"
                ElseIf compliancePrecision = 2 Then
                    _complianceDecimalFormatString = "0.00"
                End If

                ' Create the Query
                Dim queryParams As New List(Of EvvaLin.Interfaces.IQueryParameter)
                Dim sqlWhere As New StringBuilder
                Dim sqlComp As New StringBuilder

                ' With no filter view model, a fresh SelectedFilters object is used, so the later
                ' Count and Contains calls always have an object to read.
                Dim filters As PatchUserFilterViewModel.SelectedFilters
                If CurrentPatchFilter Is Nothing Then
                    filters = New PatchUserFilterViewModel.SelectedFilters
                Else
                    filters = CurrentPatchFilter.GetCurrentSelectedFilters
                End If

                Dim filteredPatchVersions As New List(Of String)

                ' Counts approved rows (approved=2) as the denominator and approved, installed
                ' rows as the numerator. These aliases, including their spelling, must match the
                ' names read back after the query runs.
                sqlWhere.Append("SELECT ")
                sqlWhere.Append("  	SUM(IF(hf.approved=2,1,0)) AS ComplianceDenomenator,")
                sqlWhere.Append("  	SUM(IF(hf.approved=2 AND hf.installed=1,1,0)) AS ComplianceNumerator")

                ' Averages the stored per-computer compliance over the computers in scope. AVG
                ' yields NULL when no rows match, which is handled when the result is read. This
                ' query is never given the OS, stage, approval, manufacturer or category clauses.
                sqlComp.Append("SELECT AVG(`cps`.`overallcompliance`) AS `overallcompliance` FROM `computerpatchingstats` AS `cps`")

                ' In each template {0} is the stage number and {1} the column alias. Every
                ' template ends with a comma so they chain, and the closing TotalCount column is
                ' written without one. The Failed condition does not exclude the other two, so one
                ' row can be counted in Failed and in Installed or Not Attempted.
                Dim patchingStatusTextTemplate As String = "SUM(IF(hf.approved=2 AND hf.stage={0} AND hf.Failed<>0,1,0)) AS {1},"
                ' A row counts as installed if it is first-party with installed=1, or its
                ' installed version equals its required version, or its installed version is at
                ' least the LatestVersion from ProductVersionControl.
                Dim patchingSuccessTextTemplate As String = "SUM(IF(hf.approved=2 AND hf.stage={0} AND ((hfd.isThirdParty = 0 AND hf.installed=1) OR (hf.version > ' ' AND hf.InstalledVersion = hf.version) OR hf.InstalledVersion >= PVC.LatestVersion),1,0)) AS {1}, "
                Dim patchingNotAttemptedTextTemplate As String = "SUM(IF(hf.approved=2 AND hf.stage={0} AND ((hfd.isThirdParty=0 AND hf.Installed=0) OR(hf.version > ' ' AND hf.InstalledVersion < hf.version) OR (hf.InstalledVersion < PVC.LatestVersion)),1,0)) AS {1},  "

                sqlTxt.Append("SELECT ")
                ' Stage 0, 1 and 2 feed the Test, Pilot and Production columns. An empty stage
                ' filter includes all three. Example: a filter of {1} selects only the Pilot
                ' columns, and the Test and Production counters stay zero.
                Dim includePlanning As Boolean = (filters.FilteredPatchignStages.Count = 0 OrElse filters.FilteredPatchignStages.Contains(0))
                Dim includeTesting As Boolean = (filters.FilteredPatchignStages.Count = 0 OrElse filters.FilteredPatchignStages.Contains(1))
                Dim includeProduction As Boolean = (filters.FilteredPatchignStages.Count = 0 OrElse filters.FilteredPatchignStages.Contains(2))

                If includePlanning Then
                    sqlTxt.Append(String.Format(patchingNotAttemptedTextTemplate, 0, "TestNotAttemptedCount"))
                    sqlTxt.Append(String.Format(patchingStatusTextTemplate, 0, "TestFailedCount"))
                    sqlTxt.Append(String.Format(patchingSuccessTextTemplate, 0, "TestSuccessCount"))
                    ' The total counts every approved row in the stage, so it can differ from the
                    ' sum of the three slices.
                    sqlTxt.Append("     SUM(IF(hf.approved=2 AND hf.stage=0,1,0)) AS TestTotalCount")
                    ' A separator is written only if a later stage block follows, so no trailing
                    ' comma reaches FROM. Example: Test and Production only gives
                    ' "...TestTotalCount, " followed by the Production columns.
                    If includeTesting OrElse includeProduction Then
                        sqlTxt.Append(", ")
                    End If
                End If

                If includeTesting Then
                    sqlTxt.Append(String.Format(patchingNotAttemptedTextTemplate, 1, "PilotNotAttemptedCount"))
                    sqlTxt.Append(String.Format(patchingStatusTextTemplate, 1, "PilotFailedCount"))
                    sqlTxt.Append(String.Format(patchingSuccessTextTemplate, 1, "PilotSuccessCount"))
                    sqlTxt.Append("     SUM(IF(hf.approved=2 AND hf.stage=1,1,0)) AS PilotTotalCount")
                    If includeProduction Then
                        sqlTxt.Append(", ")
                    End If
                End If

                If includeProduction Then
                    sqlTxt.Append(String.Format(patchingNotAttemptedTextTemplate, 2, "ProductionNotAttemptedCount"))
                    sqlTxt.Append(String.Format(patchingStatusTextTemplate, 2, "ProductionFailedCount"))
                    sqlTxt.Append(String.Format(patchingSuccessTextTemplate, 2, "ProductionSuccessCount"))
                    sqlTxt.Append("     SUM(IF(hf.approved=2 AND hf.stage=2,1,0)) AS ProductionTotalCount ")
                End If
                ' Joining UserSec together with the us.UserId condition in WHERE limits rows to
                ' computers linked to the current user.
                sqlTxt.Append(" FROM Hotfix hf ")
                sqlTxt.Append("    JOIN Computers c ON (hf.Computerid = c.ComputerId) ")
                sqlTxt.Append("    JOIN UserSec us ON (us.ComputerId = c.ComputerId) ")

                sqlWhere.Append(" FROM Hotfix hf ")
                sqlWhere.Append("    JOIN Computers c ON (hf.Computerid = c.ComputerId) ")
                sqlWhere.Append("    JOIN UserSec us ON (us.ComputerId = c.ComputerId) ")

                ' The computer-based query uses backtick-quoted lower-case identifiers and has no
                ' Hotfix or HotFixData join. The hotfix columns used by the filters therefore do
                ' not exist in it.
                sqlComp.Append("    JOIN `computers` `c` ON (`cps`.`computerid` = `c`.`computerid`) ")
                sqlComp.Append("    JOIN `usersec` `us` ON (`cps`.`computerid` = `us`.`computerid`) ")

                ' The outer join keeps hotfixes that have no ProductVersionControl row. HotFixData
                ' is matched on product key and either the same OS or, for rows with Action=1 or
                ' an installed version, the same version. That version is hf.Version when set,
                ' otherwise PVC.LatestVersion. This join supplies the hfd columns used by the
                ' manufacturer and category filters.
                Dim sqlCommonHotfixData As String = "    LEFT OUTER JOIN ProductVersionControl PVC on hf.hotfixid = PVC.ltproductkey" & _
                            "         JOIN HotFixData hfd ON hf.HotFixID = hfd.LTProductkey AND " & _
                            "     (hf.OS = hfd.OS OR ((hf.Action = 1 OR hf.InstalledVersion > '') AND " & _
                            "     IF(hf.Version > '', hfd.Version = hf.Version, hfd.Version = PVC.LatestVersion)))"

                sqlTxt.Append(sqlCommonHotfixData)

                sqlWhere.Append(sqlCommonHotfixData)

                ' The group join must be appended before WHERE in all three queries, because the
                ' group scope condition refers to sgwc.
                If CurrentTreeItem.Type = LTTreeItemType.Group Then
                    sqlTxt.Append("    JOIN subgroupwchildren sgwc ON (c.ComputerId = sgwc.ComputerId) ")
                    sqlWhere.Append("    JOIN subgroupwchildren sgwc ON (c.ComputerId = sgwc.ComputerId) ")
                    sqlComp.Append("    JOIN `subgroupwchildren` `sgwc` ON (`cps`.`computerid` = `sgwc`.`computerid`) ")
                End If

                sqlTxt.Append("WHERE ")
                ' Each query starts its WHERE with the user restriction, so every later clause can
                ' start with AND.
                sqlTxt.Append(String.Format("(us.UserId = {0})", g_Permissions.User.UserID))
                sqlWhere.Append("WHERE ")
                sqlWhere.Append(String.Format("(us.UserId = {0})", g_Permissions.User.UserID))
                sqlComp.Append(" WHERE ")
                sqlComp.Append(String.Format("(`us`.`userid` = {0})", g_Permissions.User.UserID))
                ' Now apply the scope of the current treeview item

                Select Case CurrentTreeItem.Type
                    ' Client, location and group scopes add an Id condition to all three queries.
                    ' Any other tree item type is limited only by the user restriction.
                    Case LTTreeItemType.Client
                        sqlTxt.Append(String.Format(" AND (c.ClientId={0})", CurrentTreeItem.Id))
                        sqlWhere.Append(String.Format(" AND (c.ClientId={0})", CurrentTreeItem.Id))
                        sqlComp.Append(String.Format(" AND (`c`.`clientid`={0})", CurrentTreeItem.Id))
                    Case LTTreeItemType.Location
                        sqlTxt.Append(String.Format(" AND (c.LocationId={0})", CurrentTreeItem.Id))
                        sqlWhere.Append(String.Format(" AND (c.LocationId={0})", CurrentTreeItem.Id))
                        sqlComp.Append(String.Format(" AND (`c`.`locationid`={0})", CurrentTreeItem.Id))
                    Case LTTreeItemType.Group
                        sqlTxt.Append(String.Format(" AND (sgwc.GroupId={0})", CurrentTreeItem.Id))
                        sqlWhere.Append(String.Format(" AND (sgwc.GroupId={0})", CurrentTreeItem.Id))
                        sqlComp.Append(String.Format(" AND (`sgwc`.`groupid`={0})", CurrentTreeItem.Id))
                End Select

                ' Each non-empty filter list becomes an IN list of numbered placeholders. The same
                ' text goes to sqlTxt and sqlWhere, and one parameter per value goes to the shared
                ' queryParams list. Example: OS values A and B give " AND (hf.Os In (@OS1,@OS2))"
                ' with two parameters. Each counter restarts at 1, so the distinct prefixes keep
                ' names unique. An empty list adds no clause.
                Dim tempParamName As String
                If filters.FilteredOperatingSystems.Count > 0 Then
                    Dim paramCount As Integer = 1
                    sqlTxt.Append(" AND (hf.Os In (")
                    sqlWhere.Append(" AND (hf.Os In (")
                    For Each [option] As String In filters.FilteredOperatingSystems
                        If paramCount > 1 Then
                            sqlTxt.Append(",")
                            sqlWhere.Append(",")
                        End If
                        tempParamName = String.Format("@OS{0}", paramCount)
                        sqlTxt.Append(tempParamName)
                        sqlWhere.Append(tempParamName)
                        queryParams.Add(New QueryParameter(tempParamName, [option]))
                        paramCount += 1
                    Next
                    sqlTxt.Append("))")
                    sqlWhere.Append("))")
                End If

                ' Beyond choosing which stage columns exist, the stage filter also restricts the
                ' rows themselves.
                If filters.FilteredPatchignStages.Count > 0 Then
                    Dim paramCount As Integer = 1
                    sqlTxt.Append(" AND (hf.stage In (")
                    sqlWhere.Append(" AND (hf.stage In (")
                    For Each [option] As String In filters.FilteredPatchignStages
                        If paramCount > 1 Then
                            sqlTxt.Append(",")
                            sqlWhere.Append(",")
                        End If
                        tempParamName = String.Format("@PS{0}", paramCount)
                        sqlTxt.Append(tempParamName)
                        sqlWhere.Append(tempParamName)
                        queryParams.Add(New QueryParameter(tempParamName, [option]))
                        paramCount += 1
                    Next
                    sqlTxt.Append("))")
                    sqlWhere.Append("))")
                End If

                ' The compliance query counts only approved=2. An approval filter that leaves out
                ' 2 therefore produces a zero denominator, and the result shows as "NA".
                If filters.FilteredApprovalStatusOptions.Count > 0 Then
                    Dim paramCount As Integer = 1
                    sqlTxt.Append(" AND (hf.Approved In (")
                    sqlWhere.Append(" AND (hf.Approved In (")
                    For Each [option] As String In filters.FilteredApprovalStatusOptions
                        If paramCount > 1 Then
                            sqlTxt.Append(",")
                            sqlWhere.Append(",")
                        End If
                        tempParamName = String.Format("@AS{0}", paramCount)
                        sqlTxt.Append(tempParamName)
                        sqlWhere.Append(tempParamName)
                        queryParams.Add(New QueryParameter(tempParamName, [option]))
                        paramCount += 1
                    Next
                    sqlTxt.Append("))")
                    sqlWhere.Append("))")
                End If

                ' The manufacturer and category filters read hfd columns, which both hotfix
                ' queries have through the shared join text.
                If filters.FilteredManufacturers.Count > 0 Then
                    Dim paramCount As Integer = 1
                    sqlTxt.Append(" AND (hfd.Manufacturer In (")
                    sqlWhere.Append(" AND (hfd.Manufacturer In (")
                    For Each [option] As String In filters.FilteredManufacturers
                        If paramCount > 1 Then
                            sqlTxt.Append(",")
                            sqlWhere.Append(",")
                        End If
                        tempParamName = String.Format("@HFDM{0}", paramCount)
                        sqlTxt.Append(tempParamName)
                        sqlWhere.Append(tempParamName)
                        queryParams.Add(New QueryParameter(tempParamName, [option]))
                        paramCount += 1
                    Next
                    sqlTxt.Append("))")
                    sqlWhere.Append("))")
                End If

                If filters.FilteredCategories.Count > 0 Then
                    Dim paramCount As Integer = 1
                    sqlTxt.Append(" AND (hfd.CategoryName In (")
                    sqlWhere.Append(" AND (hfd.CategoryName In (")
                    For Each [option] As String In filters.FilteredCategories
                        If paramCount > 1 Then
                            sqlTxt.Append(",")
                            sqlWhere.Append(",")
                        End If
                        tempParamName = String.Format("@HFDC{0}", paramCount)
                        sqlTxt.Append(tempParamName)
                        sqlWhere.Append(tempParamName)
                        queryParams.Add(New QueryParameter(tempParamName, [option]))
                        paramCount += 1
                    Next
                    sqlTxt.Append("))")
                    sqlWhere.Append("))")
                End If

#End Region

                Dim connectionFactory As New EvvaLinConnectionFactory
                Dim loadTimer As New Stopwatch
                loadTimer.Start()
                ' The Using block disposes the connection after both the compliance query and the
                ' stage count query have run on it.
                Using connection As EvvaLinCommon.IEvvaLinConnection = connectionFactory.CreateConnection(objConfig)
                    ' A missing setting or a false value takes the hotfix-based ratio. Text that
                    ' Convert.ToBoolean cannot parse throws into the Catch.
                    If useComputerBasedComplianceSetting Is Nothing OrElse Convert.ToBoolean(useComputerBasedComplianceSetting.Value) = False Then
                        Dim query As New ParameterizedQuery With {
                                .Parameters = queryParams,
                                .Query = sqlWhere.ToString()
                            }
                        Using dataRows = connection.ExecuteQuery(query)
                            ' If the data set is not populated, CompliancePercent keeps its
                            ' previous value. The aggregate query has no GROUP BY, so only the
                            ' first row is read.
                            If SqlHelper.IsDataSetPopulated(dataRows) Then
                                Dim returnedRow = dataRows.Tables(0).Rows(0)
                                If Not IsDBNull(returnedRow("ComplianceDenomenator")) Then
                                    totalCount = CInt(returnedRow("ComplianceDenomenator"))
                                End If
                                If Not IsDBNull(returnedRow("ComplianceNumerator")) Then
                                    validPatchingStage = CInt(returnedRow("ComplianceNumerator"))
                                End If
                                ' Example: 45 installed of 60 approved at precision 1 gives
                                ' "75.0". With zero approved rows the division would be 0/0, which
                                ' is NaN rather than an error, so "NA" is shown instead.
                                If totalCount > 0 Then
                                    CompliancePercent = Format(validPatchingStage / totalCount * 100.0, _complianceDecimalFormatString)
                                Else
                                    CompliancePercent = "NA"
                                End If
                            End If
                        End Using
                    Else
                        Dim query As New ParameterizedQuery With {
                                .Parameters = queryParams,
                                .Query = sqlComp.ToString()
                            }
                        Using dataRows = connection.ExecuteQuery(query)
                            If SqlHelper.IsDataSetPopulated(dataRows) Then
                                Dim returnedRow = dataRows.Tables(0).Rows(0)

                                If Not IsDBNull(returnedRow("overallcompliance")) Then
                                    Dim calcCompliance As Double = Convert.ToDouble(returnedRow("overallcompliance"))
                                    CompliancePercent = Format(calcCompliance, _complianceDecimalFormatString)
                                Else
                                    ' An empty scope shows "N/A" on this path but "NA" on the
                                    ' hotfix path. Code comparing this text must accept both.
                                    CompliancePercent = "N/A"
                                End If
                            End If
                        End Using

                    End If

                    ' The stage counts run whichever compliance path was taken, with the same
                    ' parameter list.
                    Dim stageCountQuery As New ParameterizedQuery With {
                                .Parameters = queryParams,
                                .Query = sqlTxt.ToString()
                            }

                    Using dataRows = connection.ExecuteQuery(stageCountQuery)
                        If SqlHelper.IsDataSetPopulated(dataRows) Then
                            Dim returnedRow = dataRows.Tables(0).Rows(0)
                            ' Columns for excluded stages are absent from the result, so each read
                            ' checks Contains first. SUM over zero matching rows returns NULL, so
                            ' DBNull is also checked.
                            If returnedRow.Table.Columns.Contains("TestNotAttemptedCount") AndAlso Not IsDBNull(returnedRow("TestNotAttemptedCount")) Then
                                testNotAttempted = CInt(returnedRow("TestNotAttemptedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("TestFailedCount") AndAlso Not IsDBNull(returnedRow("TestFailedCount")) Then
                                testFailed = CInt(returnedRow("TestFailedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("TestSuccessCount") AndAlso Not IsDBNull(returnedRow("TestSuccessCount")) Then
                                testSuccess = CInt(returnedRow("TestSuccessCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("TestTotalCount") AndAlso Not IsDBNull(returnedRow("TestTotalCount")) Then
                                testTotal = CInt(returnedRow("TestTotalCount"))
                            End If

                            'Pilot Test Group
                            If returnedRow.Table.Columns.Contains("PilotNotAttemptedCount") AndAlso Not IsDBNull(returnedRow("PilotNotAttemptedCount")) Then
                                pilotNotAttempted = CInt(returnedRow("PilotNotAttemptedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("PilotFailedCount") AndAlso Not IsDBNull(returnedRow("PilotFailedCount")) Then
                                pilotFailed = CInt(returnedRow("PilotFailedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("PilotSuccessCount") AndAlso Not IsDBNull(returnedRow("PilotSuccessCount")) Then
                                pilotSuccess = CInt(returnedRow("PilotSuccessCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("PilotTotalCount") AndAlso Not IsDBNull(returnedRow("PilotTotalCount")) Then
                                pilotTotal = CInt(returnedRow("PilotTotalCount"))
                            End If

                            'Production Test Group
                            If returnedRow.Table.Columns.Contains("ProductionNotAttemptedCount") AndAlso Not IsDBNull(returnedRow("ProductionNotAttemptedCount")) Then
                                productionNotAttempted = CInt(returnedRow("ProductionNotAttemptedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("ProductionFailedCount") AndAlso Not IsDBNull(returnedRow("ProductionFailedCount")) Then
                                productionFailed = CInt(returnedRow("ProductionFailedCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("ProductionSuccessCount") AndAlso Not IsDBNull(returnedRow("ProductionSuccessCount")) Then
                                productionSuccess = CInt(returnedRow("ProductionSuccessCount"))
                            End If
                            If returnedRow.Table.Columns.Contains("ProductionTotalCount") AndAlso Not IsDBNull(returnedRow("ProductionTotalCount")) Then
                                productionTotal = CInt(returnedRow("ProductionTotalCount"))
                            End If
                        End If
                    End Using
                End Using
                loadTimer.Stop()

                ' Each stage gets slices in the order Failed, Installed, Not Attempted, built from
                ' its own counters.
                Dim pieceList As New List(Of PieChartViewModel.PiePiece)

                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Failed", .Value = testFailed})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Installed", .Value = testSuccess})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Not Attempted", .Value = testNotAttempted})
                ' Every call creates a new pie model and attaches the click handler to that new
                ' instance.
                TestGroupPieChartViewModel = New PieChartViewModel(pieceList)
                AddHandler TestGroupPieChartViewModel.PiePieceClicked, AddressOf TestGroupPieClicked

                pieceList = New List(Of PieChartViewModel.PiePiece)
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Failed", .Value = pilotFailed})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Installed", .Value = pilotSuccess})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Not Attempted", .Value = pilotNotAttempted})
                PilotGroupPieChartViewModel = New PieChartViewModel(pieceList)
                AddHandler PilotGroupPieChartViewModel.PiePieceClicked, AddressOf PilotGroupPieClicked

                pieceList = New List(Of PieChartViewModel.PiePiece)
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Failed", .Value = productionFailed})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Installed", .Value = productionSuccess})
                pieceList.Add(New PieChartViewModel.PiePiece() With {.Name = "Not Attempted", .Value = productionNotAttempted})
                ProductionGroupPieChartViewModel = New PieChartViewModel(pieceList)
                AddHandler ProductionGroupPieChartViewModel.PiePieceClicked, AddressOf ProductionGroupPieClicked

                ' Each stage's stat view model receives its three slice counts, its pie model and
                ' its approved total. The pie properties must already be assigned here, because
                ' they are passed in directly.
                TestDeploymentStatViewModel = New PatchDeploymentStatsViewModel(testSuccess, testFailed, testNotAttempted, TestGroupPieChartViewModel, "Test Stage", testTotal)
                PilotDeploymentStatViewModel = New PatchDeploymentStatsViewModel(pilotSuccess, pilotFailed, pilotNotAttempted, PilotGroupPieChartViewModel, "Pilot Stage", pilotTotal)
                ProductionDeploymentStatViewModel = New PatchDeploymentStatsViewModel(productionSuccess, productionFailed, productionNotAttempted, ProductionGroupPieChartViewModel, "Production", productionTotal)

            Catch ex As Exception
                ' The message reports failures from SQL building, query execution or value
                ' conversion alike. The overlay actions are passed along with the dialog service.
                LogExceptionAndShowMessage("Loading deployment stats", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try

            ' Elapsed wall-clock time since the start of the method is stored as a TimeSpan string
            ' and logged, whether or not the Try completed.
            _loadDeploymentStatsWorkTime = (DateTime.Now - loadStart).ToString()
            LogBackgroundEvent($"LoadDeploymentStats: _loadDeploymentStatsWorkTime: {_loadDeploymentStatsWorkTime}")
        End Sub
#End Region

    End Class

End Namespace
