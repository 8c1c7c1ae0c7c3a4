' Builds the data behind a patch compliance dashboard: the paged patch list and its page count,
' the severity and CVSS bar graphs, zeroed placeholders, and the commands for paging, sorting,
' searching and pie clicks. Each load builds its filters with GetFilterItems, adds SearchText when
' it is not blank, and queries HotfixComplianceData on a new unit of work, blocking on each task's
' Result. The Load methods create new bar view models, while the ReLoad methods change the fill of
' bars that already exist, so Load or LoadEmptyData must run before any ReLoad. The FeatureBranch
' setting chooses between LoadPatchComplianceListAsync and the background worker path for paging.
' Most loads record their elapsed time in a field and log it.
Imports System.ComponentModel
Imports System.Web
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models.Dtos

Namespace ViewModels
    Partial Public Class PatchDashboardStatsViewModel
        Inherits IxbeDor.ViewModelBase
        ''' <summary>
        ''' Fills CurrentPatchesComplianceList with one page of patches grouped by KB. On the worker
        ''' path it also starts the page-count worker, so the list and the page count are fetched in
        ''' parallel.
        ''' </summary>
        Private Sub LoadGlobalPatchComplianceListView()
            Dim startLoadTime = DateTime.Now
            Try
                ' If the page-count worker is still running from an earlier load, this first
                ' blocks on its completion handle, because calling RunWorkerAsync on a busy
                ' BackgroundWorker throws.
                If My.Settings.FeatureBranch = False Then
                    If _loadPatchPageCountWork.IsBusy Then _loadPatchPageCountWorkCompleted.WaitOne()
                    _loadPatchPageCountWork.RunWorkerAsync()
                End If

                ' The search filter is added here as well as in DoPatchPageCountWork. Both queries
                ' need the same filters, or the page count would not match the list.
                Dim filterItems = GetFilterItems()

                If Not String.IsNullOrWhiteSpace(SearchText) Then
                    filterItems.Add(New PatchingFilterItem With {.FilterType = FilterType.SearchText, .Value = SearchText})
                End If

                ' The skip count is PatchesPerPage * (PatchPageNumber - 1). For example, page 3
                ' with 25 per page skips 50 rows and takes 25. The sort option is passed as its
                ' integer value. Each row becomes a PatchListViewItemViewModel holding its counts,
                ' compliance, hotfix ID and OS.
                CurrentPatchesComplianceList = GetUnitOfWork().HotfixComplianceData.GetGroupedByKBComplianceData(filterItems, PatchesPerPage, PatchesPerPage * (PatchPageNumber - 1), CInt(_currentPatchSort)).Result.Select(Function(hfcd) New PatchListViewItemViewModel(hfcd.Title, hfcd.FailedCount, hfcd.PushedCount, hfcd.NotAttemptedCount, hfcd.SuccessCount, hfcd.Compliance, hfcd.HotFixID, hfcd.OS)).ToList()
            Catch ex As Exception
                ' On failure the list keeps its previous value. The timing below still runs, so
                ' the log records how long the failed attempt took.
                LogExceptionAndShowMessage("Loading patch compliance list", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            ' The elapsed time is stored as the TimeSpan's string form, for example
            ' "00:00:01.2345678".
            _loadPatchComplianceListWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("LoadGlobalPatchComplianceListView:_loadPatchComplianceListWorkTime {0}", _loadPatchComplianceListWorkTime))

        End Sub
        ''' <summary>
        ''' Sets PatchPageCount by rounding up the matching item count divided by PatchesPerPage.
        ''' For example, 51 items at 25 per page gives 2.04, which becomes 3 pages. 0 items gives 0
        ''' pages, and then the page-right and page-number commands do nothing.
        ''' </summary>
        Private Sub DoPatchPageCountWork()
            Dim startLoadTime = DateTime.Now
            Try
                Dim filterItems = GetFilterItems()

                If Not String.IsNullOrWhiteSpace(SearchText) Then
                    filterItems.Add(New PatchingFilterItem With {.FilterType = FilterType.SearchText, .Value = SearchText})
                End If

                ' Both values are converted to Double before dividing, so Math.Ceiling sees the
                ' fraction. Integer division would drop the last, partly filled page.
                PatchPageCount = CInt(Math.Ceiling(CDbl(GetUnitOfWork().HotfixComplianceData.GetPatchComplianceItemCount(filterItems).Result) / CDbl(PatchesPerPage)))
            Catch ex As Exception
                LogExceptionAndShowMessage("Getting patch page count", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _loadPatchPageCountWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("PatchPageCountWork:_loadPatchPageCountWorkTime {0}", _loadPatchPageCountWorkTime))
        End Sub
        ''' <summary>
        ''' Matches the BackgroundWorker DoWork signature and ignores its arguments. The counting
        ''' itself is in DoPatchPageCountWork so that it can also be called without a worker.
        ''' </summary>
        Private Sub PatchPageCountWork(sender As Object, e As DoWorkEventArgs)
            DoPatchPageCountWork()
        End Sub
        ''' <summary>
        ''' Replaces all five severity bar view models with new ones built from a single
        ''' GetSeverityStats call. Each bar gets a rounded percentage of installed over total, with
        ''' its label and severity.
        ''' </summary>
        Private Sub LoadSeverityBarGraphs()
            Dim startLoadTime = DateTime.Now
            Try
                Dim filterItems = GetFilterItems()

                Dim severityStats = GetUnitOfWork().HotfixComplianceData.GetSeverityStats(filterItems).Result
                ' VB's / divides as floating point, and CInt then rounds half to even. For
                ' example, 2 of 3 installed gives 66.67, shown as 67, and 1 of 8 gives 12.5, shown
                ' as 12. A total of 0 gives 0 rather than dividing by zero.
                CriticalSeverityBarViewModel = New PatchGraphBarViewModel(If(severityStats.CriticalTotal > 0, CInt((severityStats.CriticalInstalled * 100) / severityStats.CriticalTotal), 0), "Critical", ComplianceSeverities.Critical)
                ImportantSeverityBarViewModel = New PatchGraphBarViewModel(If(severityStats.ImportantTotal > 0, CInt((severityStats.ImportantInstalled * 100) / severityStats.ImportantTotal), 0), "Important", ComplianceSeverities.Important)
                ModerateSeverityBarViewModel = New PatchGraphBarViewModel(If(severityStats.ModerateTotal > 0, CInt((severityStats.ModerateInstalled * 100) / severityStats.ModerateTotal), 0), "Moderate", ComplianceSeverities.Moderate)
                LowSeverityBarViewModel = New PatchGraphBarViewModel(If(severityStats.LowTotal > 0, CInt((severityStats.LowInstalled * 100) / severityStats.LowTotal), 0), "Low", ComplianceSeverities.Low)
                UnspecifiedSeverityBarViewModel = New PatchGraphBarViewModel(If(severityStats.UnspecifiedTotal > 0, CInt((severityStats.UnspecifiedInstalled * 100) / severityStats.UnspecifiedTotal), 0), "Unspecified", ComplianceSeverities.Unspecified)
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading severity bar graphs", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _loadBarGraphsWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("LoadSeverityBarGraphs _loadBarGraphsWorkTime: {0}", _loadBarGraphsWorkTime))
        End Sub
        ''' <summary>
        ''' Refreshes the severity bars in place by setting BarFillPercent on the existing objects,
        ''' so anything bound to those instances updates. If LoadSeverityBarGraphs or LoadEmptyData
        ''' has not run, the bars are Nothing and the NullReferenceException goes to the catch.
        ''' </summary>
        Private Sub ReLoadSeverityBarGraphs()
            Dim startLoadTime = DateTime.Now
            Try
                Dim filterItems = GetFilterItems()

                Dim severityStats = GetUnitOfWork().HotfixComplianceData.GetSeverityStats(filterItems).Result
                ' Each bar is reset to 0 before the guarded assignment. A category whose total has
                ' dropped to 0 then shows empty instead of keeping its old fill.
                CriticalSeverityBarViewModel.BarFillPercent = 0
                If severityStats.CriticalTotal > 0 Then
                    CriticalSeverityBarViewModel.BarFillPercent = CInt((severityStats.CriticalInstalled * 100) / severityStats.CriticalTotal)
                End If
                ImportantSeverityBarViewModel.BarFillPercent = 0
                If severityStats.ImportantTotal > 0 Then
                    ImportantSeverityBarViewModel.BarFillPercent = CInt((severityStats.ImportantInstalled * 100) / severityStats.ImportantTotal)
                End If
                ModerateSeverityBarViewModel.BarFillPercent = 0
                If severityStats.ModerateTotal > 0 Then
                    ModerateSeverityBarViewModel.BarFillPercent = CInt((severityStats.ModerateInstalled * 100) / severityStats.ModerateTotal)
                End If
                LowSeverityBarViewModel.BarFillPercent = 0
                If severityStats.LowTotal > 0 Then
                    LowSeverityBarViewModel.BarFillPercent = CInt((severityStats.LowInstalled * 100) / severityStats.LowTotal)
                End If
                UnspecifiedSeverityBarViewModel.BarFillPercent = 0
                If severityStats.UnspecifiedTotal > 0 Then
                    UnspecifiedSeverityBarViewModel.BarFillPercent = CInt((severityStats.UnspecifiedInstalled * 100) / severityStats.UnspecifiedTotal)
                End If
            Catch ex As Exception
                ' This message says cvss although the method reloads the severity bars. The timing
                ' field and log text below are the same ones that LoadSeverityBarGraphs uses.
                LogExceptionAndShowMessage("Reloading cvss bar graphs", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _loadBarGraphsWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("LoadSeverityBarGraphs _loadBarGraphsWorkTime: {0}", _loadBarGraphsWorkTime))
        End Sub
        ''' <summary>
        ''' Builds new High, Medium and Low CVSS bar view models from GetCVSSStats. The labels carry
        ''' the score ranges. Before querying, it logs the filter count and each filter's type and
        ''' value.
        ''' </summary>
        Private Sub LoadCvssBarGraphs()
            Dim startLoadTime = DateTime.Now
            Try
                Dim filterItems = GetFilterItems()
                LogBackgroundEvent(String.Format("LoadCvssBarGraphs:Call to HotfixComplianceData.LoadCvssBarGraphs - filter count: {0}", filterItems.Count))

                For Each fi In filterItems
                    LogBackgroundEvent(String.Format("   Filter Item: FT: {0}   Value: {1}", fi.FilterType, fi.Value))
                Next
                Dim cvssStats = GetUnitOfWork().HotfixComplianceData.GetCVSSStats(filterItems).Result

                LogBackgroundEvent(String.Format("LoadCvssBarGraphs:Call to HotfixComplianceData.LoadCvssBarGraphs Completed"))
                ' The percentages work as in the severity bars: installed * 100 / total, rounded
                ' by CInt, with a zero total giving 0. For example, 45 of 60 gives 75.
                HighCVSSBarViewModel = New PatchGraphBarViewModel(If(cvssStats.HighTotal > 0, CInt((cvssStats.HighInstalled * 100) / cvssStats.HighTotal), 0), "High (10.0-7.0)", ComplianceSeverities.CVSSHigh)
                MediumCVSSBarViewModel = New PatchGraphBarViewModel(If(cvssStats.MediumTotal > 0, CInt((cvssStats.MediumInstalled * 100) / cvssStats.MediumTotal), 0), "Medium (6.9-4.0)", ComplianceSeverities.CVSSMedium)
                LowCVSSBarViewModel = New PatchGraphBarViewModel(If(cvssStats.LowTotal > 0, CInt((cvssStats.LowInstalled * 100) / cvssStats.LowTotal), 0), "Low (3.9-0.0)", ComplianceSeverities.CVSSLow)
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading cvss bar graphs", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _loadCvssBarGraphsWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("LoadCvssBarGraphs:_loadCvssBarGraphsWorkTime: {0}", _loadCvssBarGraphsWorkTime))
        End Sub
        ''' <summary>
        ''' Updates the fill of the three existing CVSS bars in place, using the same
        ''' zero-then-assign pattern as ReLoadSeverityBarGraphs. It needs the bars already created
        ''' by LoadCvssBarGraphs or LoadEmptyData.
        ''' </summary>
        Private Sub ReLoadCvssBarGraphs()
            Dim startLoadTime = DateTime.Now
            Try
                Dim filterItems = GetFilterItems()
                LogBackgroundEvent(String.Format("ReLoadCvssBarGraphs:Call to HotfixComplianceData.ReLoadCvssBarGraphs"))
                Dim cvssStats = GetUnitOfWork().HotfixComplianceData.GetCVSSStats(filterItems).Result
                LogBackgroundEvent(String.Format("ReLoadCvssBarGraphs:Call to HotfixComplianceData.ReLoadCvssBarGraphs Completed"))
                HighCVSSBarViewModel.BarFillPercent = 0
                If cvssStats.HighTotal > 0 Then
                    HighCVSSBarViewModel.BarFillPercent = CInt((cvssStats.HighInstalled * 100) / cvssStats.HighTotal)
                End If
                MediumCVSSBarViewModel.BarFillPercent = 0
                If cvssStats.MediumTotal > 0 Then
                    MediumCVSSBarViewModel.BarFillPercent = CInt((cvssStats.MediumInstalled * 100) / cvssStats.MediumTotal)
                End If
                LowCVSSBarViewModel.BarFillPercent = 0
                If cvssStats.LowTotal > 0 Then
                    LowCVSSBarViewModel.BarFillPercent = CInt((cvssStats.LowInstalled * 100) / cvssStats.LowTotal)
                End If
            Catch ex As Exception
                LogExceptionAndShowMessage("Reloading cvss bar graphs", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _loadCvssBarGraphsWorkTime = (DateTime.Now - startLoadTime).ToString
            LogBackgroundEvent(String.Format("ReLoadCvssBarGraphs:_loadCvssBarGraphsWorkTime: {0}", _loadCvssBarGraphsWorkTime))

        End Sub
        'We're doing this so there aren't NULL pies and data could load faster rather than laging. Empty pies come nearly instantly, so the user doesn't really notice they aren't full.
        Private Sub LoadEmptyData()
            ' Every chart and status property gets a zero-valued object, so bindings have
            ' something to show while the real loads run. Here all severity and CVSS bars use
            ' ComplianceSeverities.Unspecified, unlike the real loads, which pass each bar's own
            ' severity.
            Try
                TestDeploymentStatViewModel = New PatchDeploymentStatsViewModel(0, 0, 0, New PieChartViewModel(Nothing), "Test Stage", 0)
                PilotDeploymentStatViewModel = New PatchDeploymentStatsViewModel(0, 0, 0, New PieChartViewModel(Nothing), "Pilot Stage", 0)
                ProductionDeploymentStatViewModel = New PatchDeploymentStatsViewModel(0, 0, 0, New PieChartViewModel(Nothing), "Production", 0)

                ' CompliancePercent is a string, so the placeholder is the text "NA" rather than a
                ' zero.
                CompliancePercent = "NA"

                DaytimePatchingVM = New PatchStatusItemViewModel(0, "Daytime Patching", 0)
                JobsRunningVM = New PatchStatusItemViewModel(0, "Jobs Running", 0)
                NoPatchInventoryVM = New PatchStatusItemViewModel(0, "No Patch Inventory", 0)
                PendingRebootVM = New PatchStatusItemViewModel(0, "Pending Reboot", 0)
                WSUSEnabledVM = New PatchStatusItemViewModel(0, "WSUS Enabled", 0)
                OutOfDateWUAVM = New PatchStatusItemViewModel(0, "Out of Date WUA", 0)
                MissingBaselinesVM = New PatchStatusItemViewModel(0, "Missing Baselines", 0)

                ' The patch list is cleared and the page count set to 0. Until
                ' DoPatchPageCountWork runs, the page-right and page-number commands do nothing.
                CurrentPatchesComplianceList = Nothing
                PatchPageCount = 0
                CriticalSeverityBarViewModel = New PatchGraphBarViewModel(0, "Critical", ComplianceSeverities.Unspecified)
                ImportantSeverityBarViewModel = New PatchGraphBarViewModel(0, "Important", ComplianceSeverities.Unspecified)
                ModerateSeverityBarViewModel = New PatchGraphBarViewModel(0, "Moderate", ComplianceSeverities.Unspecified)
                LowSeverityBarViewModel = New PatchGraphBarViewModel(0, "Low", ComplianceSeverities.Unspecified)
                UnspecifiedSeverityBarViewModel = New PatchGraphBarViewModel(0, "Unspecified", ComplianceSeverities.Unspecified)

                HighCVSSBarViewModel = New PatchGraphBarViewModel(0, "High", ComplianceSeverities.Unspecified)
                MediumCVSSBarViewModel = New PatchGraphBarViewModel(0, "Medium", ComplianceSeverities.Unspecified)
                LowCVSSBarViewModel = New PatchGraphBarViewModel(0, "Low", ComplianceSeverities.Unspecified)

            Catch ex As Exception
                LogExceptionAndShowMessage("Loading empty data", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub
#Region "Command Properties"
        Public ReadOnly Property DeploymentFailedCommand As ICommand
            Get
                Return _deploymentFailedCommand
            End Get
        End Property
        ''' <summary>
        ''' Each Deployment action raises PiePieceClicked with the command parameter's text as the
        ''' first argument and a fixed section name as the second. The parameter must not be
        ''' Nothing, because ToString is called on it.
        ''' </summary>
        Private Sub DeploymentFailedAction(prop As Object)
            RaiseEvent PiePieceClicked(prop.ToString(), "Failed")
        End Sub
        Public ReadOnly Property DeploymentNotAttemptedCommand As ICommand
            Get
                Return _deploymentNotAttemptedCommand
            End Get
        End Property
        Private Sub DeploymentNotAttemptedAction(prop As Object)
            RaiseEvent PiePieceClicked(prop.ToString(), "Not Attempted")
        End Sub
        Public ReadOnly Property DeploymentCommand As ICommand
            Get
                Return _deploymentCommand
            End Get
        End Property
        Private Sub DeploymentAction(prop As Object)
            ' Uses an empty section name, so a handler can tell a click on the whole chart from a
            ' click on one slice.
            RaiseEvent PiePieceClicked(prop.ToString(), "")
        End Sub
        Public ReadOnly Property DeploymentSuccessCommand As ICommand
            Get
                Return _deploymentSuccessCommand
            End Get
        End Property
        Private Sub DeploymentSuccessAction(prop As Object)
            RaiseEvent PiePieceClicked(prop.ToString(), "Installed")
        End Sub

        ''' <summary>
        ''' These three handlers map the Test, Pilot and Production pies to entries 0, 1 and 2 of
        ''' PatchStageTitles, and pass on the clicked section unchanged.
        ''' </summary>
        Private Sub TestGroupPieClicked(section As String)
            RaiseEvent PiePieceClicked(PatchStageTitles(0), section)
        End Sub

        Private Sub PilotGroupPieClicked(section As String)
            RaiseEvent PiePieceClicked(PatchStageTitles(1), section)
        End Sub

        Private Sub ProductionGroupPieClicked(section As String)
            RaiseEvent PiePieceClicked(PatchStageTitles(2), section)
        End Sub


        Public ReadOnly Property ComplianceCurrent As ICommand
            Get
                Return _complianceCurrent
            End Get
        End Property

        Public ReadOnly Property PatchSortComplianceCommand As ICommand
            Get
                Return _patchSortComplianceCommand
            End Get
        End Property
        Public ReadOnly Property PatchSortNameCommand As ICommand
            Get
                Return _patchSortNameCommand
            End Get
        End Property
        ''' <summary>
        ''' Switches the list sort from compliance to name only when the current sort is Compliance.
        ''' When it is already Name, the command only hides the sort options. Being Async Sub, it
        ''' waits without blocking the UI thread.
        ''' </summary>
        Private Async Sub PatchSortNameAction(prop As Object)
            PatchSortOptionsVisible = False
            If _currentPatchSort = PatchSortOptions.Compliance Then
                _currentPatchSort = PatchSortOptions.Name
                _showLoadAction.Invoke()
                ' Polls every millisecond until the list worker is idle. Calling RunWorkerAsync on
                ' a busy BackgroundWorker throws, and this click must not be dropped.
                While _loadPatchComplianceListWork.IsBusy
                    Await Task.Delay(1)
                End While
                ' Sets the same work selector value as the paging and page-number actions before
                ' starting the list worker.
                _workNeededToBeDone = 2
                _loadPatchComplianceListWork.RunWorkerAsync()

            End If
        End Sub
        Public ReadOnly Property PatchPageRightCommand As ICommand
            Get
                Return _patchPageRightCommand
            End Get
        End Property

        ''' <summary>
        ''' Moves one page forward, only while PatchPageNumber is below PatchPageCount. On the
        ''' worker path, a click is ignored while the list worker is busy, which keeps the page
        ''' number from moving ahead of the data shown.
        ''' </summary>
        Private Sub PatchPageRightAction(prop As Object)
            If My.Settings.FeatureBranch Then
                If PatchPageNumber < PatchPageCount Then
                    PatchPageNumber += 1
                    LoadPatchComplianceListAsync()
                End If
            Else
                ' The page number is incremented before the worker starts, because
                ' LoadGlobalPatchComplianceListView reads PatchPageNumber to compute its skip
                ' count.
                If _loadPatchComplianceListWork.IsBusy = False AndAlso PatchPageNumber < PatchPageCount Then
                    PatchPageNumber += 1
                    _workNeededToBeDone = 2
                    _showLoadAction.Invoke()
                    _loadPatchComplianceListWork.RunWorkerAsync()
                End If
            End If

        End Sub
        Public ReadOnly Property PatchPageLeftCommand As ICommand
            Get
                Return _patchPageLeftCommand
            End Get
        End Property

        ''' <summary>
        ''' Mirror of the page-right action: it moves one page back only while PatchPageNumber is
        ''' above 1, with the same busy-worker rule.
        ''' </summary>
        Private Sub PatchPageLeftAction(prop As Object)
            If My.Settings.FeatureBranch Then
                If PatchPageNumber > 1 Then
                    PatchPageNumber -= 1
                    LoadPatchComplianceListAsync()
                End If
            Else
                If _loadPatchComplianceListWork.IsBusy = False AndAlso PatchPageNumber > 1 Then
                    PatchPageNumber -= 1
                    _workNeededToBeDone = 2
                    _showLoadAction.Invoke()
                    _loadPatchComplianceListWork.RunWorkerAsync()
                End If
            End If
        End Sub

        Public ReadOnly Property SearchButtonCommand As ICommand
            Get
                Return _searchButtonCommand
            End Get
        End Property
        ''' <summary>
        ''' Toggles which of the two search buttons is shown. The two Visibility values are always
        ''' set to opposites.
        ''' </summary>
        Private Sub SearchButtonAction(prop As Object)
            If ShowSearchButtonVisibility = System.Windows.Visibility.Visible Then
                HideSearchButtonVisibility = System.Windows.Visibility.Visible
                ShowSearchButtonVisibility = System.Windows.Visibility.Collapsed
            Else
                ShowSearchButtonVisibility = System.Windows.Visibility.Visible
                HideSearchButtonVisibility = System.Windows.Visibility.Collapsed
            End If
        End Sub

        Public ReadOnly Property ClearSearchCommand As ICommand
            Get
                Return _clearSearchCommand
            End Get
        End Property

        Private Sub ClearSearchAction(prop As Object)
            SearchText = ""
        End Sub
        Public ReadOnly Property ItemsPerPageEnterCommand As ICommand
            Get
                Return _itemsPerPageEnterCommand
            End Get
        End Property
        ''' <summary>
        ''' Accepts only numeric input that converts to a positive integer. CInt rounds, so "2.6"
        ''' becomes 3, while "0.4" becomes 0 and is rejected.
        ''' </summary>
        Private Sub ItemsPerPageEnterAction(prop As Object)
            If IsNumeric(prop) AndAlso CInt(prop) > 0 Then
                PatchesPerPage = CInt(prop)
            End If
        End Sub
        Public ReadOnly Property PageNumberEnterCommand As ICommand
            Get
                Return _pageNumberEnterCommand
            End Get
        End Property

        ''' <summary>
        ''' Accepts a page number only in the range 1 to PatchPageCount. With a page count of 0,
        ''' every input is rejected. On the worker path, input is also ignored while the list worker
        ''' is busy.
        ''' </summary>
        Private Sub PageNumberEnterAction(prop As Object)
            If IsNumeric(prop) AndAlso CInt(prop) >= 1 AndAlso CInt(prop) <= PatchPageCount Then
                If My.Settings.FeatureBranch Then
                    PatchPageNumber = CInt(prop)
                    LoadPatchComplianceListAsync()
                Else
                    If _loadPatchComplianceListWork.IsBusy = False Then
                        PatchPageNumber = CInt(prop)
                        _workNeededToBeDone = 2
                        _showLoadAction.Invoke()
                        _loadPatchComplianceListWork.RunWorkerAsync()
                    End If
                End If
            End If

        End Sub
        Public ReadOnly Property PatchSearchEnterCommand As ICommand
            Get
                Return _patchSearchEnterCommand
            End Get
        End Property
        ''' <summary>
        ''' Replaces SearchText with the parameter's text. The parameter must not be Nothing. Search
        ''' text is only used in the filters of later list and page-count loads.
        ''' </summary>
        Private Sub PatchSearchEnterAction(prop As Object)
            SearchText = prop.ToString
        End Sub
        Public ReadOnly Property OpenDocumentationLinkCommand As ICommand
            Get
                Return _openDocumentationLinkCommand
            End Get
        End Property
        ''' <summary>
        ''' Only String parameters are passed to Process.Start. Any failure is logged with its
        ''' message through LogEvent, without the dialog that the other handlers show.
        ''' </summary>
        Private Sub OpenDocumentationLinkAction(param As Object)
            Try
                If TypeOf param Is String Then
                    System.Diagnostics.Process.Start(CStr(param))
                End If
            Catch ex As Exception
                LogEvent("Error: The patchmanager failed to navigate to the desired documentaiton URL. Ex. Message: " & ex.Message)
            End Try
        End Sub
#End Region
        ''' <summary>
        ''' Each call returns a new unit of work from the factory, so every load and count query
        ''' uses its own instance.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function
        ''' <summary>
        ''' Returns the second Tuesday at midnight of the current month, or of the previous month if
        ''' that date is still after Now.
        ''' </summary>
        Private Function GetLastSecondTuesdayOfTheMonth() As DateTime
            Try
                'Find the first of the month, and then first tuesday
                Dim firstDayThisMonth As Date = DateSerial(Now.Year, Now.Month, 1)
                ' Going back 3 days maps Tuesday to Saturday, so Saturday minus that day of the
                ' week is the number of days from the 1st to the first Tuesday. For example, a
                ' month starting on Wednesday gives Sunday (0), so it adds 6 and lands on Tuesday
                ' the 7th. A month starting on Tuesday adds 0.
                Dim firstTuesday As Date = firstDayThisMonth.AddDays(DayOfWeek.Saturday - firstDayThisMonth.AddDays(-3).DayOfWeek)

                'Move on to the second Tuesday, staying inside the month
                firstTuesday = firstTuesday.AddDays(7)
                If firstTuesday >= firstDayThisMonth.AddMonths(1) Then
                    firstTuesday = firstTuesday.AddDays(-7)
                End If

                'The second Tuesday of this month is still ahead, so use last month's
                If firstTuesday > Now Then
                    Dim lastMonth As Date = Now.AddMonths(-1)
                    firstDayThisMonth = DateSerial(lastMonth.Year, lastMonth.Month, 1)
                    firstTuesday = firstDayThisMonth.AddDays(DayOfWeek.Saturday - firstDayThisMonth.AddDays(-3).DayOfWeek)
                    'Move on to the second Tuesday, staying inside the month
                    firstTuesday = firstTuesday.AddDays(7)
                    If firstTuesday >= firstDayThisMonth.AddMonths(1) Then
                        firstTuesday = firstTuesday.AddDays(-7)
                    End If
                End If
                Return firstTuesday
            Catch ex As Exception
                ' After an exception is logged, execution leaves the function without a Return, so
                ' the caller gets the default DateTime value.
                LogExceptionAndShowMessage("Finding last patch tuesday", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Function
        ''' <summary>
        ''' Marks the CVSS grid, the severity grid and the status items as loading.
        ''' </summary>
        Public Sub SetLoadingVariables()
            IsCVSSGridLoading = True
            IsSeverityGridLoading = True
            AreStatusItemsLoading = True
        End Sub
    End Class

End Namespace
