' Backs the maximized patching tile for one computer at a time and keeps caches keyed by ObjectId,
' so returning to a computer can reuse data loaded earlier. SetProperties drives loading: it
' starts parallel queries for OS, inventory date, patch history, patch jobs, event logs and
' install details, stores each result under the id captured at the start, then tells the view to
' refresh. Three pages (patches, patch jobs and the WUL event page) are switched by the check
' properties. The patches page can be narrowed by five filter flags, which PatchLoadAction turns
' into a grid FilterCriteria. Commands publish remote install, removal and inventory messages, and
' a successful patch inventory message for the shown computer forces a full reload.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Windows
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Controls
Imports MireVia.PatchManagerModels
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.Attributes
Imports DevExpress.Data.Filtering
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports System.Threading.Tasks
Imports MireVia.ViewModels
Imports MireVia.ViewModels.ListSources.Sources.PatchManager
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.ViewModels
Imports System.Windows.Input

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
    Partial Public Class PatchingMaximizedDataTileViewModel
        Inherits ComputerScreenMaximizedDataTileViewModelBase

#Region "Properties"
        ''' <summary>
        ''' Panel model for the patch jobs page. It is created in the constructor before any page
        ''' setter runs, because those setters write its PatchJobsVisibility.
        ''' </summary>
        Private _patchJobInfoViewModel As PatchJobInfoPanelViewModel
        Public Property PJIVM As PatchJobInfoPanelViewModel
            Get
                Return _patchJobInfoViewModel
            End Get
            Set(value As PatchJobInfoPanelViewModel)
                SetProperty(_patchJobInfoViewModel, value)
            End Set
        End Property
        ''' <summary>
        ''' Filter page saved by NormalTileSortAction (3 or 4). -1 means none is saved, and
        ''' PatchLoadAction then falls back to its argument. It is reset to -1 whenever
        ''' PatchesPageChecked is set True.
        ''' </summary>
        Private _filteredPageSelected As Integer = -1
        Private _currentPatchJob As HotfixHistory = New HotfixHistory
        ''' <summary>
        ''' Computer the view last showed. SetProperties compares it with ObjectId to decide whether
        ''' to swap cached job and WUL data into the view, and updates it only in its Finally block,
        ''' so comparisons during a load still see the previous computer.
        ''' </summary>
        Private _currentComputerId As Integer = 0

        ''' <summary>
        ''' Shared messaging instance; the command actions publish the remote command messages they
        ''' build through it.
        ''' </summary>
        Public _messagingService As IMessagingService = Global.MireVia.MessagingService.MessagingService.Instance

        Private _filterCriteria As CriteriaOperator

#Region "Main Page Show"
        ''' <summary>
        ''' Criteria for the patch grid, built by PatchLoadAction; Nothing means no filter.
        ''' </summary>
        Public Property FilterCriteria As CriteriaOperator
            Get
                Return _filterCriteria
            End Get
            Set(value As CriteriaOperator)
                SetProperty(_filterCriteria, value)
            End Set
        End Property
#End Region

#Region "Filtered Page Show"
        Private _patchesPageChecked As Boolean
        Private _patchesPageVisibility As Visibility
        Private _approvedChecked As Boolean
        Private _criticalChecked As Boolean
        Private _failedChecked As Boolean
        Private _missingChecked As Boolean
        Private _pushedChecked As Boolean
        Private _patchJobPageChecked As Boolean
        Private _WULPageChecked As Boolean
        Private _WULPageVisibility As Visibility
        Private _detailWindowVisibility As Visibility = Visibility.Collapsed
        Private _detailWindow As String
        Private _detailInventory As String
        Private _patchFilterVisibility As Visibility

        ''' <summary>
        ''' Checking the patches page shows the patch grid and its filter bar and hides the jobs and
        ''' WUL pages. Unchecking it changes nothing else; PatchLoadAction unchecks it when another
        ''' page is active.
        ''' </summary>
        Public Property PatchesPageChecked As Boolean
            Get
                Return _patchesPageChecked
            End Get
            Set(value As Boolean)
                _patchesPageChecked = value
                NotifyPropertyChanged(_patchesPageChecked, "PatchesPageChecked")
                If value Then
                    ' Because this clears the saved filter page, a caller that wants a specific
                    ' page, such as NormalTileSortAction, must set _filteredPageSelected after the
                    ' filter flag that triggers this setter.
                    _filteredPageSelected = -1
                    PatchesPageVisibility = Visibility.Visible
                    PJIVM.PatchJobsVisibility = Visibility.Collapsed
                    WULPageVisibility = Visibility.Collapsed
                    PatchFilterVisibility = Visibility.Visible
                End If
            End Set
        End Property

        Public Property PatchesPageVisibility As Visibility
            Get
                Return _patchesPageVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_patchesPageVisibility, value)
            End Set
        End Property

        ''' <summary>
        ''' Turning any of the five filter flags on also selects the patches page. Turning one off
        ''' leaves the page alone, which is how the jobs and WUL setters clear the flags without
        ''' switching back.
        ''' </summary>
        Public Property ApprovedChecked As Boolean
            Get
                Return _approvedChecked
            End Get
            Set(value As Boolean)
                SetProperty(_approvedChecked, value)
                If value Then PatchesPageChecked = True
            End Set
        End Property

        Public Property CriticalChecked As Boolean
            Get
                Return _criticalChecked
            End Get
            Set(value As Boolean)
                SetProperty(_criticalChecked, value)
                If value Then PatchesPageChecked = True
            End Set
        End Property

        Public Property FailedChecked As Boolean
            Get
                Return _failedChecked
            End Get
            Set(value As Boolean)
                SetProperty(_failedChecked, value)
                If value Then PatchesPageChecked = True
            End Set
        End Property

        Public Property MissingChecked As Boolean
            Get
                Return _missingChecked
            End Get
            Set(value As Boolean)
                SetProperty(_missingChecked, value)
                If value Then PatchesPageChecked = True
            End Set
        End Property

        Public Property PushedChecked As Boolean
            Get
                Return _pushedChecked
            End Get
            Set(value As Boolean)
                SetProperty(_pushedChecked, value)
                If value Then PatchesPageChecked = True
            End Set
        End Property
        ''' <summary>
        ''' Switching to the jobs page hides the other pages and clears every filter flag, so
        ''' returning to the patches page starts unfiltered.
        ''' </summary>
        Public Property PatchJobPageChecked As Boolean
            Get
                Return _patchJobPageChecked
            End Get
            Set(value As Boolean)
                SetProperty(_patchJobPageChecked, value)
                If value Then
                    PatchesPageVisibility = Visibility.Collapsed
                    PJIVM.PatchJobsVisibility = Visibility.Visible
                    WULPageVisibility = Visibility.Collapsed
                    PatchFilterVisibility = Visibility.Collapsed
                    ApprovedChecked = False
                    CriticalChecked = False
                    FailedChecked = False
                    MissingChecked = False
                    PushedChecked = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Mirrors PatchJobPageChecked but shows the WUL page instead of the jobs panel.
        ''' </summary>
        Public Property WULPageChecked As Boolean
            Get
                Return _WULPageChecked
            End Get
            Set(value As Boolean)
                SetProperty(_WULPageChecked, value, "WULPageChecked")
                If value Then
                    PatchesPageVisibility = Visibility.Collapsed
                    PJIVM.PatchJobsVisibility = Visibility.Collapsed
                    WULPageVisibility = Visibility.Visible
                    PatchFilterVisibility = Visibility.Collapsed
                    ApprovedChecked = False
                    CriticalChecked = False
                    FailedChecked = False
                    MissingChecked = False
                    PushedChecked = False
                End If
            End Set
        End Property

        Public Property WULPageVisibility As Visibility
            Get
                Return _WULPageVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_WULPageVisibility, value)
            End Set
        End Property

        Public Property DetailWindowVisibility As Visibility
            Get
                Return _detailWindowVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_detailWindowVisibility, value, "DetailWindowVisibility")
            End Set
        End Property

        ''' <summary>
        ''' Nothing or an empty string hides the detail window. Visibility is updated before the new
        ''' value is stored.
        ''' </summary>
        Public Property DetailWindow As String
            Get
                Return _detailWindow
            End Get
            Set(value As String)
                If value Is Nothing OrElse value = "" Then
                    DetailWindowVisibility = Visibility.Collapsed
                Else
                    DetailWindowVisibility = Visibility.Visible
                End If
                SetProperty(_detailWindow, value)
            End Set
        End Property

        Public Property DetailInventory As String
            Get
                Return _detailInventory
            End Get
            Set(value As String)
                SetProperty(_detailInventory, value)
            End Set
        End Property

        Public Property PatchFilterVisibility As Visibility
            Get
                Return _patchFilterVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_patchFilterVisibility, value)
            End Set
        End Property

#End Region

#Region "Normal Page Show"
        Private _patchesCollection As ObservableCollection(Of DevicePatchGridListItem)
        Private _selectedPatches As ObservableCollection(Of PMDevicePatchSummaryViewModel)

        ''' <summary>
        ''' Rows for the patch grid; nothing in this class assigns them.
        ''' </summary>
        Public Property PatchesCollection As ObservableCollection(Of DevicePatchGridListItem)
            Get
                Return _patchesCollection
            End Get
            Set(value As ObservableCollection(Of DevicePatchGridListItem))
                SetProperty(_patchesCollection, value)
            End Set
        End Property

        ''' <summary>
        ''' Rows selected in the patch grid. Install and remove act on all of them; open KB and
        ''' download use only the first.
        ''' </summary>
        Public Property SelectedPatches As ObservableCollection(Of PMDevicePatchSummaryViewModel)
            Get
                Return _selectedPatches
            End Get
            Set(value As ObservableCollection(Of PMDevicePatchSummaryViewModel))
                SetProperty(_selectedPatches, value)
            End Set
        End Property
#End Region

#Region "WUL Show"
        Private _WULCollection As ObservableCollection(Of DeviceWULGridListItem)

        ''' <summary>
        ''' Replaced wholesale by BuildWUL rather than edited in place.
        ''' </summary>
        Public Property WULCollection As ObservableCollection(Of DeviceWULGridListItem)
            Get
                Return _WULCollection
            End Get
            Set(value As ObservableCollection(Of DeviceWULGridListItem))
                SetProperty(_WULCollection, value)
            End Set
        End Property

#End Region

#Region "Patch Sum Tiles"
        Private _patchesPageCount As String
        Private _approvedCount As String
        Private _criticalCount As String
        Private _failedCount As String
        Private _missingCount As String
        Private _pushedCount As String

        ''' <summary>
        ''' The count tiles hold text read straight from the SetPatchCounts query row.
        ''' </summary>
        Public Property PatchesPageCount As String
            Get
                Return _patchesPageCount
            End Get
            Set(value As String)
                _patchesPageCount = value
                NotifyPropertyChanged(_patchesPageCount, "PatchesPageCount")
            End Set
        End Property

        Public Property ApprovedCount As String
            Get
                Return _approvedCount
            End Get
            Set(value As String)
                SetProperty(_approvedCount, value)
            End Set
        End Property

        Public Property CriticalCount As String
            Get
                Return _criticalCount
            End Get
            Set(value As String)
                SetProperty(_criticalCount, value)
            End Set
        End Property

        Public Property FailedCount As String
            Get
                Return _failedCount
            End Get
            Set(value As String)
                SetProperty(_failedCount, value)
            End Set
        End Property

        Public Property MissingCount As String
            Get
                Return _missingCount
            End Get
            Set(value As String)
                SetProperty(_missingCount, value)
            End Set
        End Property

        Public Property PushedCount As String
            Get
                Return _pushedCount
            End Get
            Set(value As String)
                SetProperty(_pushedCount, value)
            End Set
        End Property

#End Region

#Region "Inventory Type Info"
        ''' <summary>
        ''' Per-computer caches: each dictionary maps a computer id to a loaded value. The matching
        ''' read-only property returns the entry for the current ObjectId, or Nothing when that
        ''' computer has not been loaded yet.
        ''' </summary>
        <DataTileBackingField>
        Private _detailOSes As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        <DataboundViewProperty()>
        Public ReadOnly Property DetailOS As String
            Get
                Return If(_detailOSes.ContainsKey(ObjectId), _detailOSes(ObjectId), Nothing)
            End Get
        End Property

        <DataTileBackingField>
        Private _detailWUAs As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        <DataboundViewProperty()>
        Public ReadOnly Property DetailWUA As String
            Get
                Return If(_detailWUAs.ContainsKey(ObjectId), _detailWUAs(ObjectId), Nothing)
            End Get
        End Property

        <DataTileBackingField>
        Private _deviceInstallPolicies As IDictionary(Of Integer, InstallSoftwarePolicy) = New Dictionary(Of Integer, InstallSoftwarePolicy)

        <DataboundViewProperty()>
        Public ReadOnly Property DeviceInstallPolicy As InstallSoftwarePolicy
            Get
                Return If(_deviceInstallPolicies.ContainsKey(ObjectId), _deviceInstallPolicies(ObjectId), Nothing)
            End Get
        End Property

        <DataTileBackingField>
        Private _detailStages As IDictionary(Of Integer, String) = New Dictionary(Of Integer, String)

        <DataboundViewProperty()>
        Public ReadOnly Property DetailStage As String
            Get
                Return If(_detailStages.ContainsKey(ObjectId), _detailStages(ObjectId), Nothing)
            End Get
        End Property

        <DataTileBackingField>
        Private _inventoryDates As IDictionary(Of Integer, Date?) = New Dictionary(Of Integer, Date?)

        ''' <summary>
        ''' Shows the time since the last patch inventory run as relative text against LTNow(True).
        ''' A missing entry, a null date or Date.MinValue all show "--".
        ''' </summary>
        <DataboundViewProperty()>
        Public ReadOnly Property InventoryDate As String
            Get
                If _inventoryDates.ContainsKey(ObjectId) Then
                    Dim inventoryRunDate As Date? = _inventoryDates(ObjectId)
                    If inventoryRunDate.HasValue AndAlso inventoryRunDate.Value <> Date.MinValue Then
                        Return UtilityMethods.TimeDifferenceInMinsHoursDays(LTNow(True), inventoryRunDate.Value)
                    Else
                        Return "--"
                    End If
                Else
                    Return "--"
                End If
            End Get
        End Property

        <DataTileBackingField>
        Private _newPatchVisibilities As Dictionary(Of Integer, Visibility) = New Dictionary(Of Integer, Visibility)
        ''' <summary>
        ''' Nullable, so the view can tell an unloaded computer (Nothing) from a loaded visibility.
        ''' </summary>
        <DataboundViewProperty()>
        Public ReadOnly Property NewPatchVisibility As Visibility?
            Get
                If _newPatchVisibilities.ContainsKey(ObjectId) Then
                    Return _newPatchVisibilities(ObjectId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

        ''' <summary>
        ''' List sources behind the patch grid. SetProperties rebuilds them when the computer
        ''' changes, when fresh data is requested, or when none exists; it reads
        ''' _devicePatchesListSource.ComputerId for the computer check.
        ''' </summary>
        Private _asyncListSource As EvvaLinListSource
        Private _devicePatchesListSource As DevicePatchSummaryListSource

        ''' <summary>
        ''' Only assigning Nothing has an effect: it cleans up and drops both list sources. Other
        ''' values are ignored, because SetProperties writes the backing fields directly.
        ''' </summary>
        <DataboundViewProperty()>
        Public Property V_PMDevicePatches As EvvaLinListSource
            Get
                Return _asyncListSource
            End Get
            Private Set(value As EvvaLinListSource)
                ' Clean up the EvvaLinListSource if no one references it
                If value Is Nothing Then
                    If _asyncListSource IsNot Nothing Then
                        _asyncListSource.Cleanup()
                        _asyncListSource = Nothing
                    End If

                    _devicePatchesListSource = Nothing
                End If
            End Set
        End Property

        <DataTileBackingField>
        Private _h_Patching As IDictionary(Of Integer, IEnumerable(Of HotfixHistory)) = New Dictionary(Of Integer, IEnumerable(Of HotfixHistory))

        <DataboundViewProperty()>
        Public ReadOnly Property H_Patching As IEnumerable(Of HotfixHistory)
            Get
                Return If(_h_Patching.ContainsKey(ObjectId), _h_Patching(ObjectId), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Patch job collection per computer, as built by the job panel. It is reused when the tile
        ''' returns to a computer whose history is already cached.
        ''' </summary>
        <DataTileBackingField>
        Private _h_PatchingJobs As IDictionary(Of Integer, IEnumerable(Of String)) = New Dictionary(Of Integer, IEnumerable(Of String))

        <DataTileBackingField>
        Private _eventLogs As IDictionary(Of Integer, IEnumerable(Of EventLog)) = New Dictionary(Of Integer, IEnumerable(Of EventLog))
        <DataboundViewProperty()>
        Public ReadOnly Property EventLogs As IEnumerable(Of EventLog)
            Get
                Return If(_eventLogs.ContainsKey(ObjectId), _eventLogs(ObjectId), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Commands bound by the view. Each RelayCommand forwards its parameter to the action
        ''' below; the sort command passes on the grid's event args.
        ''' </summary>
        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)
        Private _patchLoad As RelayCommand = New RelayCommand(AddressOf PatchLoadAction)
        Private _resendPatchInventory As RelayCommand = New RelayCommand(AddressOf ResendPatchInventoryAction)
        Private _openKbCommand As ICommand = New RelayCommand(AddressOf OpenKbAction)
        Private _downloadPatchFileCommand As RelayCommand = New RelayCommand(AddressOf DownloadPatchFileAction)
        Private _installPatchCommand As RelayCommand = New RelayCommand(AddressOf InstallPatchAction)
        Private _removePatchCommand As RelayCommand = New RelayCommand(AddressOf RemovePatchAction)
        Private _patchStateCustomSortCommand As ICommand = New EventCommand(AddressOf PatchStateCustomSortAction, Nothing)
        Private _changeComputerStage As RelayCommand = New RelayCommand(AddressOf ChangeComputerStageAction)

        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Public ReadOnly Property PatchLoadCommand As ICommand
            Get
                Return _patchLoad
            End Get
        End Property

        ''' <summary>
        ''' Applies the patch grid filter. With no argument and no saved page, it either keeps an
        ''' existing filter or shows the unfiltered patches page. Otherwise the page number comes
        ''' from _filteredPageSelected if set, else from the argument, and picks one of five
        ''' criteria; a number outside 1 to 5 keeps the current criteria. Example: after
        ''' NormalTileSortAction(1) the saved page is 3, so a call with Nothing filters
        ''' PatchStateText to Failed.
        ''' </summary>
        Private Sub PatchLoadAction(prop As Object)
            ' There is nothing to filter until SetProperties has created the list source.
            If V_PMDevicePatches Is Nothing Then Return
            If PatchJobPageChecked = True Or WULPageChecked = True Then
                ' Another page is active, so the patches page is unchecked instead of filtered.
                PatchesPageChecked = False
            Else
                'If prop is -1 or null, load based on Normal Tile, else based on Filtered Tile
                If (prop Is Nothing AndAlso _filteredPageSelected = -1) Then
                    ' A filter flag is already on, so the current criteria stay as they are.
                    If ApprovedChecked = True Or CriticalChecked = True Or FailedChecked = True Or MissingChecked = True Or PushedChecked = True Then

                    Else
                        PatchesPageChecked = True
                        FilterCriteria = Nothing
                    End If
                Else
                    Dim filterPage As Integer
                    If _filteredPageSelected = -1 Then
                        filterPage = CInt(prop)
                    Else
                        filterPage = _filteredPageSelected
                    End If

                    Select Case filterPage
                        Case 1
                            ' Pages 1 and 4 use the same ApprovalPolicy value 2 that
                            ' SetPatchCounts passes into its approved and missing sums; page 4
                            ' adds the not-installed condition.
                            FilterCriteria = New BinaryOperator("ApprovalPolicy", 2, BinaryOperatorType.Equal)
                        Case 2
                            FilterCriteria = New BinaryOperator("Severity", "Critical", BinaryOperatorType.Equal)
                        Case 3
                            FilterCriteria = New BinaryOperator("PatchStateText", "Failed", BinaryOperatorType.Equal)
                        Case 4
                            FilterCriteria = (New BinaryOperator("ApprovalPolicy", 2, BinaryOperatorType.Equal) And New BinaryOperator("PatchStateText", "Installed", BinaryOperatorType.NotEqual))
                        Case 5
                            FilterCriteria = New BinaryOperator("PatchStateText", "Pushed", BinaryOperatorType.Equal)
                    End Select
                    ' Counts are refreshed on the UI thread because SetPatchCounts sets bound
                    ' properties.
                    GetUIThread().InvokeAsync(AddressOf SetPatchCounts)
                End If
            End If
        End Sub

        Public ReadOnly Property ResendPatchInventoryCommand As ICommand
            Get
                Return _resendPatchInventory
            End Get
        End Property

        ''' <summary>
        ''' Stamps DataAccessDate and publishes a command asking for this computer's patch inventory
        ''' to be resent. ReceivedModifiedCommand reloads the tile when a successful patch inventory
        ''' message for this computer arrives.
        ''' </summary>
        Private Sub ResendPatchInventoryAction(prop As Object)
            DataAccessDate = Now()
            Dim resendInventoryMessage As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, TargetTypes.Computer, InventoryTypes.Patches)
            _messagingService.Publish(resendInventoryMessage)
        End Sub

        Public ReadOnly Property OpenKbCommand As ICommand
            Get
                Return _openKbCommand
            End Get
        End Property

        ''' <summary>
        ''' Uses only the first selected patch and opens a support article page built from its KBID.
        ''' </summary>
        Private Sub OpenKbAction(sender As Object)
            If SelectedPatches Is Nothing OrElse SelectedPatches.Count < 1 Then Return
            Dim patchModel As PMDevicePatchSummaryViewModel = SelectedPatches(0)
            modUtil.RunProcess("http://support.microsoft.com/en-us/kb/" & patchModel.KBID, "")
        End Sub

        Public ReadOnly Property DownloadPatchFileCommand As ICommand
            Get
                Return _downloadPatchFileCommand
            End Get
        End Property

        ''' <summary>
        ''' Uses only the first selected patch. It finds the hotfix data row whose HotFixID equals
        ''' the patch GUID text, expands environment variables in its DownloadURL and opens the
        ''' result.
        ''' </summary>
        Public Sub DownloadPatchFileAction(ByVal sender As Object)
            If SelectedPatches Is Nothing OrElse SelectedPatches.Count < 1 Then Return

            Dim patchModel As PMDevicePatchSummaryViewModel = SelectedPatches(0)

            Dim dlURL As String = GetUnitOfWork().HotfixData.GetAll().Where(Function(y) y.HotFixID = patchModel.PatchGUID.ToString).FirstOrDefault().DownloadURL

            objFrmMain.OpenWindow_Link(System.Environment.ExpandEnvironmentVariables(dlURL), Nothing, False)
        End Sub

        Public ReadOnly Property InstallPatchCommand As ICommand
            Get
                Return _installPatchCommand
            End Get
        End Property

        ''' <summary>
        ''' Sends one install command covering every selected patch, identified by GUID. It then
        ''' writes an audit entry listing each patch as "KBID - Title", with "Third Party" where the
        ''' KBID is empty.
        ''' </summary>
        Public Sub InstallPatchAction(ByVal sender As Object)
            If SelectedPatches Is Nothing OrElse SelectedPatches.Count < 1 Then Return

            Dim sendMsg As IRemoteCommandMessage
            Dim sb As New Text.StringBuilder(5000)
            Dim pList As New List(Of String)
            For Each item In SelectedPatches
                pList.Add(item.PatchGUID.ToString)
                sb.AppendLine($"{If(Not String.IsNullOrEmpty(item.KBID), item.KBID, "Third Party")} - {item.Title}")
            Next

            ' The third argument 1 selects install here; RemovePatchAction calls the same encoder
            ' with 0.
            sendMsg = RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(ObjectId, TargetTypes.Computer, 1, pList, -1)
            _messagingService.Publish(sendMsg)
            g_Audit.AuditAction(sb.ToString(), 183, ObjectId, objdbfrm, "", "", "")
        End Sub

        Public ReadOnly Property RemovePatchCommand As ICommand
            Get
                Return _removePatchCommand
            End Get
        End Property

        ''' <summary>
        ''' Builds the same GUID list as InstallPatchAction and sends it with the mode argument 0
        ''' instead of 1.
        ''' </summary>
        Public Sub RemovePatchAction(ByVal sender As Object)
            If SelectedPatches Is Nothing OrElse SelectedPatches.Count < 1 Then Return

            Dim removeMessage As IRemoteCommandMessage
            'get list of patches to remove
            Dim pList As New List(Of String)
            For Each item In SelectedPatches
                pList.Add(item.PatchGUID.ToString)
            Next
            removeMessage = RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(ObjectId, TargetTypes.Computer, 0, pList, -1)
            _messagingService.Publish(removeMessage)
        End Sub

        Public ReadOnly Property PatchStateCustomSortCommand As ICommand
            Get
                Return _patchStateCustomSortCommand
            End Get
        End Property

        ''' <summary>
        ''' Sorts the patch state column by each PatchStates value's description text rather than
        ''' its numeric value. Equal states compare as 0, and setting Handled makes the grid use
        ''' this result.
        ''' </summary>
        Private Sub PatchStateCustomSortAction(sender As Object, e As EventArgs)
            Dim args As DevExpress.Xpf.Grid.CustomColumnSortEventArgs = DirectCast(e, DevExpress.Xpf.Grid.CustomColumnSortEventArgs)
            Dim val1 As PatchStates = DirectCast(args.Value1, PatchStates)
            Dim val2 As PatchStates = DirectCast(args.Value2, PatchStates)
            If val1 = val2 Then
                args.Result = 0
            Else
                ' An ordinal-free culture string comparison, so the order follows the description
                ' text, not the declaration order of the enum.
                args.Result = String.Compare(val1.GetDescription(), val2.GetDescription())
            End If
            args.Handled = True
        End Sub

        Public ReadOnly Property ChangeComputerStageCommand As ICommand
            Get
                Return _changeComputerStage
            End Get
        End Property

        ''' <summary>
        ''' Each Can property requires both command access to this computer and the specific remote
        ''' command right.
        ''' </summary>
        Public ReadOnly Property CanResendInventory As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Commands, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.Inventory_Patches) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property CanInstallPatch As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Commands, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.InstallHotFix) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Removal checks the InstallHotFix right because it is sent through the same install
        ''' hotfix command message.
        ''' </summary>
        Public ReadOnly Property CanRemovePatch As Boolean
            Get
                If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Commands, ObjectId) AndAlso g_CommandSec.CheckCommand(RemoteCommandIDs.InstallHotFix) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Constructor for the Patching tile
        ''' </summary>
        Public Sub New(generalComputerInfo As GeneralComputerInfo,
              unitOfWorkFactory As IUnitOfWorkFactory,
              dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            ' subscribe to messages for updating tile if RC is sent
            Me.MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedModifiedCommand)
            ' The panel must exist before PatchesPageChecked is set below, because that setter
            ' writes PJIVM.PatchJobsVisibility.
            _patchJobInfoViewModel = New PatchJobInfoPanelViewModel(unitOfWorkFactory)
            ' Starts with an empty selection, so the patch commands return early until rows are
            ' selected.
            SelectedPatches = New ObservableCollection(Of PMDevicePatchSummaryViewModel)
            PatchesPageChecked = True
        End Sub

        ''' <summary>
        ''' Refreshes the tile
        ''' </summary>
        Private Async Sub RefreshAction(ByVal param As Object)
            ' Forces a reload with new data through the base Load.
            Await Load(True)
        End Sub

        ''' <summary>
        ''' Sets count sums of this computer's patches based on filters that are set in sql
        ''' </summary>
        Private Async Function SetPatchCounts() As Task
            ' Produces one aggregate row for this computer: total, approved (Approved equals {0}),
            ' missing (approved but not installed), failed, critical and pushed. A patch row is
            ' counted only if its version matches the patch data version, or if its version is
            ' empty and the latest version in productversioncontrol matches. {0} receives 2 and
            ' {1} the ObjectId.
            Dim sql = String.Format("SELECT COUNT(Patch.Hotfixid) AS PatchesCount, SUM(IF(Approved = {0}, 1, 0)) AS ApprovedCount, " &
                    " SUM(IF(Approved = {0} AND Installed = 0, 1, 0)) AS MissingCount, " &
                    "SUM(ABS(Failed)) AS FailedCount, " &
                    " SUM(IF(Severity = 'Critical', 1, 0)) AS CriticalCount, SUM(Pushed) AS PushedCount " &
                    " FROM (`hotfix` `patch` JOIN `hotfixdata` `patchdata` ON (((`patchdata`.`ltproductkey` = `patch`.`hotfixid`) " &
                    "AND ((`patch`.`os` = `patchdata`.`os`) OR (`patchdata`.`isthirdparty` = 1)))) " &
                    " LEFT JOIN `productversioncontrol` `pvc` ON (`patchdata`.`ltproductkey` = `pvc`.`ltproductkey`)) " &
                    " WHERE (`patch`.`version` = `patchdata`.`version` OR ((`patch`.`version`='') AND (`pvc`.`latestversion` = `patchdata`.`version`))) " &
                    "AND ComputerID = {1} ", 2, ObjectId)

            Using ds = Await objdbfrm.ExecuteDataTableAsync(sql, False)
                If ds.IsDataSetPopulated = True Then
                    ' Columns are read by position, so their order must match the SELECT list.
                    With ds.Tables(0).Rows(0)
                        PatchesPageCount = .Item(0).ToString
                        ApprovedCount = .Item(1).ToString
                        MissingCount = .Item(2).ToString
                        FailedCount = .Item(3).ToString
                        CriticalCount = .Item(4).ToString
                        PushedCount = .Item(5).ToString
                    End With
                End If
            End Using
        End Function

        Private _disposedValue As Boolean

        ''' <summary>
        ''' Base disposal runs first; the flag makes repeated calls do nothing further.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If Not _disposedValue Then
                If disposing Then
                    ' Dispose any other managed resources.

                    ' The call to V_PMDevicePatches will trigger the EvvaLinListSource
                    ' within it to be cleaned up as well
                    V_PMDevicePatches = Nothing
                End If

                ' Dispose any unmanaged resources.

                _disposedValue = True
            End If
        End Sub

        ''' <summary>
        ''' Main loader for any changed values. Runs Async so won't block main UI thread
        ''' </summary>
        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Loads whatever is missing from the per-computer caches, or everything when
            ' getNewData is True, running the queries in parallel.
            DataAccessDate = DateTime.Now
            Try
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                Dim setPropertyTasks As New List(Of Task)
                ' Captured so each continuation stores its result under the computer that was
                ' current when the load started, even if ObjectId changes before it finishes.
                Dim id As Integer = ObjectId

                ' Install details load only after the patch visibility is known, because
                ' setPatchDetail skips everything unless it is Visible.
                If Not _newPatchVisibilities.ContainsKey(ObjectId) OrElse getNewData Then
                    ' Unwrap makes the task list wait for the async continuation to finish, not
                    ' just to start.
                    setPropertyTasks.Add(GetDataBoundNewPatchVisibilities(unitOfWork).ContinueWith(
                        Async Function(getTask)
                            AddReplace(_newPatchVisibilities, id, getTask.Result)
                            Await setPatchDetail(getNewData, getTask.Result, unitOfWork)
                        End Function).Unwrap())
                Else
                    setPropertyTasks.Add(setPatchDetail(getNewData, _newPatchVisibilities(ObjectId), unitOfWork))
                End If

                ' The grid source is rebuilt on a background task. The old async source is cleaned
                ' up first, and PatchLoadAction then applies the current filter to the new one.
                If _devicePatchesListSource Is Nothing OrElse
                        _devicePatchesListSource.ComputerId <> ObjectId OrElse
                        getNewData Then
                    setPropertyTasks.Add(Task.Run(
                        Sub()
                            If _asyncListSource IsNot Nothing Then
                                _asyncListSource.Cleanup()
                            End If

                            _devicePatchesListSource = New DevicePatchSummaryListSource(unitOfWork, EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`ComputerID`", ObjectId.ToString), 0)
                            _asyncListSource = New EvvaLinListSource(_devicePatchesListSource)
                            PatchLoadAction(Nothing)
                        End Sub))
                End If

                ' Fresh history also rebuilds the patch job collection. When only the computer
                ' changed, the panel is switched to that computer's cached jobs and history
                ' instead.
                If Not _h_Patching.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetH_Patching(unitOfWork).ContinueWith(
                        Sub(getHTask)
                            AddReplace(_h_Patching, id, getHTask.Result)
                        End Sub))
                    setPropertyTasks.Add(_patchJobInfoViewModel.BuildPatchJobCollection(GeneralComputerInfo.ComputerId, Nothing, Nothing, True, Nothing) _
                         .ContinueWith(Sub(buildTask)
                                           AddReplace(_h_PatchingJobs, id, _patchJobInfoViewModel.PatchJobCollection)
                                       End Sub))
                ElseIf _currentComputerId <> ObjectId Then
                    setPropertyTasks.Add(Task.Run(Sub() _patchJobInfoViewModel.ChangePatchJobCollection(_h_PatchingJobs(ObjectId), _h_Patching(ObjectId), Nothing, True, Nothing)))
                End If

                ' After the logs are stored, BuildWUL runs on the UI thread because it replaces
                ' the bound WULCollection. A computer switch with cached logs only rebuilds the
                ' list.
                If Not _eventLogs.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetEventLogs(unitOfWork) _
                        .ContinueWith(
                            Sub(getLogsTask)
                                AddReplace(_eventLogs, id, getLogsTask.Result)
                            End Sub) _
                         .ContinueWith(Function(addReplaceTask) _
                            GetUIThread.InvokeAsync(
                                Sub()
                                    BuildWUL()
                                End Sub).Task))
                ElseIf _currentComputerId <> ObjectId Then
                    setPropertyTasks.Add(GetUIThread.InvokeAsync(Sub() BuildWUL()).Task)
                End If

                If Not _detailOSes.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetDetailOSes(unitOfWork).ContinueWith(Sub(getTask) AddReplace(_detailOSes, id, getTask.Result)))
                End If
                If Not _inventoryDates.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetLastInventoryRunDate(ObjectId, RemoteCommandIDs.Inventory_Patches).ContinueWith(Sub(getTask) AddReplace(_inventoryDates, id, getTask.Result)))
                End If

                ' Counts are always queried again, whether or not anything else was cached.
                setPropertyTasks.Add(SetPatchCounts())
                Await Task.WhenAll(setPropertyTasks.ToArray())
            Catch ex As Exception
                ' Failures are logged, not rethrown. The Finally block still records the computer
                ' and notifies the view, so cached values are shown.
                UtilityMethods.LogException("PatchingMaximizedTile.SetProperties", ex, False)
            Finally
                _currentComputerId = ObjectId
                NotifyViewPropertiesChanged()
            End Try
        End Function

        ''' <summary>
        ''' Loads WUA, install policy and stage details only when patchVisibility is Visible, each
        ''' only if missing or when getNewData is True. The patch window text is rebuilt right after
        ''' the policy is stored.
        ''' </summary>
        Private Async Function setPatchDetail(getNewData As Boolean, patchVisibility As Visibility, uow As IUnitOfWork) As Task
            If patchVisibility = Visibility.Visible Then
                Dim setPropertyTasks As New List(Of Task)
                Dim id As Integer = ObjectId
                If Not _detailWUAs.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetDetailWUAs(uow).ContinueWith(Sub(getDetailTask) AddReplace(_detailWUAs, id, getDetailTask.Result)))
                End If
                If Not _deviceInstallPolicies.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetDetailInstallPolicies(uow).ContinueWith(
                        Sub(getDetailTask)
                            AddReplace(_deviceInstallPolicies, id, getDetailTask.Result)
                            SetPatchWindowDetail()
                        End Sub))
                End If
                If Not _detailStages.ContainsKey(ObjectId) OrElse getNewData Then
                    setPropertyTasks.Add(GetDetailStages(uow).ContinueWith(Sub(getDetailTask) AddReplace(_detailStages, id, getDetailTask.Result)))
                End If

                If setPropertyTasks.Count > 0 Then
                    'Wait for all tasks to complete
                    Await Task.WhenAll(setPropertyTasks.ToArray())
                End If
            End If
        End Function

        ''' <summary>
        ''' Reloads data based on certain commands from other screens
        ''' </summary>
        Private Async Sub ReceivedModifiedCommand(ByVal param As Object)
            ' Reloads with both Load flags set, but only for a successful patch inventory command
            ' that targets the computer this tile is showing.
            Dim message As ModifiedMessage = CType(param, ModifiedMessage)
            If message.TargetId = ObjectId _
          AndAlso message.RemoteCommandId = RemoteCommandIDs.Inventory_Patches AndAlso message.RemoteCommandStatus = RemoteCommandStatus.Success Then
                Await Load(True, True)
            End If
        End Sub

#Region "DataBase"
        Private Async Function GetDataBoundNewPatchVisibilities(unitOfWork As IUnitOfWork) As Task(Of Visibility)

            Return Visibility.Visible
        End Function

        ''' <summary>
        ''' Get the latest patching info based on specific commands for this computer
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetH_Patching(unitOfWork As IUnitOfWork) As Task(Of IEnumerable(Of HotfixHistory))
            ' Keeps history rows whose Status is one of the patch command ids and whose ComputerID
            ' is this computer.
            Dim commandIdList As List(Of Integer) = RemoteCommands.PatchCommands
            Dim h_historyValues As List(Of HotfixHistory) = Await unitOfWork.HotfixHistory.GetAll _
                    .Where(Function(y) commandIdList.Contains(y.Status) AndAlso y.ComputerID = ObjectId, True) _
                    .ToListAsync()
            Return h_historyValues
        End Function

#Region "WUL"
        ''' <summary>
        ''' Get latest event logs for this comp
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetEventLogs(unitOfWork As IUnitOfWork) As Task(Of IEnumerable(Of EventLog))
            ' Selects this computer's update-related entries: events 433 and 435 from the four
            ' numbered Sessions sources, plus a fixed set of event ids from the two update client
            ' sources. Results are ordered newest first by TimeGen.
            Dim eventLogs As List(Of EventLog) = Await unitOfWork.EventLogs.GetAll() _
                             .Where(Function(x) (x.ComputerID = ObjectId AndAlso
                             ((x.EventSource = "Microsoft Office 17 Sessions" AndAlso (x.EventID = 435 OrElse x.EventID = 433)) OrElse
                             (x.EventSource = "Microsoft Office 16 Sessions" AndAlso (x.EventID = 435 OrElse x.EventID = 433)) OrElse
                             (x.EventSource = "Microsoft Office 15 Sessions" AndAlso (x.EventID = 435 OrElse x.EventID = 433)) OrElse
                             (x.EventSource = "Microsoft Office 14 Sessions" AndAlso (x.EventID = 435 OrElse x.EventID = 433)) OrElse
                             (x.EventSource = "Microsoft-Windows-WindowsUpdateClient" AndAlso (x.EventID = 20 OrElse x.EventID = 19 OrElse x.EventID = 44 OrElse x.EventID = 43 OrElse x.EventID = 31 OrElse x.EventID = 25 OrElse x.EventID = 24 OrElse x.EventID = 17 OrElse x.EventID = 16 OrElse x.EventID = 15 OrElse x.EventID = 13)) OrElse
                             (x.EventSource = "Microsoft-Windows-WindowsUpdate" AndAlso (x.EventID = 20 OrElse x.EventID = 19 OrElse x.EventID = 44 OrElse x.EventID = 43 OrElse x.EventID = 31 OrElse x.EventID = 25 OrElse x.EventID = 24 OrElse x.EventID = 17 OrElse x.EventID = 16 OrElse x.EventID = 15 OrElse x.EventID = 13))))) _
                             .OrderByDescending(Function(x) x.TimeGen).ToListAsync()

            Return eventLogs
        End Function

        ''' <summary>
        ''' Turns the cached logs for the current ObjectId into grid rows. It then replaces
        ''' WULCollection with a new collection, so the view sees a single change.
        ''' </summary>
        Private Sub BuildWUL()
            Dim eventGridList As New ObservableCollection(Of DeviceWULGridListItem)

            For Each item In EventLogs.ToList
                Dim localEvent As New DeviceWULGridListItem
                localEvent.EventType = item.EventType
                localEvent.DateCreated = item.TimeGen.DateTime
                localEvent.Source = item.EventSource
                localEvent.EventID = item.EventID.ToString
                localEvent.Message = item.Message

                eventGridList.Add(localEvent)
            Next

            WULCollection = New ObservableCollection(Of DeviceWULGridListItem)(eventGridList)
        End Sub
#End Region

#Region "OS, WUA, InstallPolicies, LastRun"
        ''' <summary>
        ''' Gets the OS for this comp
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetDetailOSes(unitOfWork As IUnitOfWork) As Task(Of String)
            ' First OS value from the agent info rows for this computer, or Nothing when there is
            ' none.
            Return Await unitOfWork.DeviceCollectionAgentInfoFT.GetAll.Where(Function(y) y.ComputerID = ObjectId, True).Select(Function(y) y.OS).FirstOrDefaultAsync()
        End Function

        ''' <summary>
        ''' Gets the WUA version this comp is using
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetDetailWUAs(unitOfWork As IUnitOfWork) As Task(Of String)
            Return String.Empty
        End Function

        ''' <summary>
        ''' Gets the install policies for this comp
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetDetailInstallPolicies(unitOfWork As IUnitOfWork) As Task(Of InstallSoftwarePolicy)
            Dim installers As List(Of V_PMComputerPatchingGroup) = Await unitOfWork.V_PMComputerPatchingGroups.GetAll.Where(Function(y) y.ComputerID = ObjectId).OrderBy(Function(y) y.Priority).ToListAsync

            Return Nothing
        End Function

        ''' <summary>
        ''' Sets the patch window in the UI
        ''' </summary>
        Private Sub SetPatchWindowDetail()
            ' Builds the patch window text from the install policy. Day 8 shows the localized
            ' Custom text, Day 0 shows only the day description, and any other day shows the day,
            ' the start time and a computed end time.
            If Not DeviceInstallPolicy Is Nothing Then
                If DeviceInstallPolicy.Day = 8 Then
                    DetailWindow = LocalizationService.Instance.GetString("Global", "Custom", True)
                ElseIf Not DeviceInstallPolicy.Day = 0 Then
                    ' The end time is the start time's description parsed as a time, plus the
                    ' policy's duration in hours. For example, a start that parses to 22:00 with a
                    ' 3 hour duration ends at 01:00, shown in short time format.
                    Dim endTime As DateTime = Convert.ToDateTime(CType(DeviceInstallPolicy.StartTime, StartTime).GetDescription)
                    endTime = endTime.AddHours(DurationOptions(DeviceInstallPolicy.Duration))
                    DetailWindow = CType(DeviceInstallPolicy.Day, DayOptions).GetDescription & " " & LocalizationService.Instance.GetString("Global", "At", True) & " " & CType(DeviceInstallPolicy.StartTime, StartTime).GetDescription & " - " & endTime.ToString("t")
                Else
                    DetailWindow = CType(DeviceInstallPolicy.Day, DayOptions).GetDescription()
                End If
            Else
                ' With no policy the text is cleared, which also hides the detail window.
                DetailWindow = ""
            End If
        End Sub

        ''' <summary>
        ''' Gets the patch stages in a dictionary, used for data-binding
        ''' </summary>
        ''' <param name="unitOfWork"></param>
        Private Async Function GetDetailStages(unitOfWork As IUnitOfWork) As Task(Of String)
            Return Nothing
        End Function

#End Region
#End Region

#Region "Utility Functions"
        ''' <summary>
        ''' Sets patches into filters for easy sorting
        ''' </summary>
        ''' <param name="prop"></param>
        Public Sub NormalTileSortAction(ByVal prop As Object)
            ' Argument 1 turns on only the failed filter and saves page 3. Any other value,
            ' including Nothing (CInt gives 0), turns on only the missing filter and saves page 4.
            ' The saved page is set after the flags, because turning a flag on resets it to -1
            ' through PatchesPageChecked.
            If CInt(prop) = 1 Then
                ApprovedChecked = False : CriticalChecked = False : FailedChecked = True : MissingChecked = False : PushedChecked = False
                _filteredPageSelected = 3
            Else
                ApprovedChecked = False : CriticalChecked = False : FailedChecked = False : MissingChecked = True : PushedChecked = False
                _filteredPageSelected = 4
            End If
        End Sub
#End Region

    End Class

End Namespace
