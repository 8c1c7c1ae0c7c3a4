' Drives the monitors tile on the computer screen, which has normal and maximized forms but no
' minimized one. The normal and maximized view models are each built at most once through
' thread-safe Lazy instances and then cached in the base class fields by the property getters.
' When the normal chart reports a clicked data point, the tile switches to Maximized and pushes a
' monitor-state filter into the maximized view model. That filter is derived from the clicked
' series name. Dispose detaches the click handler before disposing the base and both child view
' models.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.MonitorTile.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.Commands
Imports MireVia.Commands.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization

Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class MonitorsDataTileViewModel
        Inherits ComputerScreenDTVMBase

        ''' <summary>
        ''' ExecutionAndPublication makes the factory run at most once even if several threads read
        ''' Value together, and all of them get the same instance. The lambda reads
        ''' GeneralComputerInfo, UnitOfWorkFactory and DialogService when Value is first read, not
        ''' when the tile is constructed.
        ''' </summary>
        Private ReadOnly _threadSafeNormalViewModel As New Lazy(Of IDataTileStateViewModel)(Function() New MonitorsNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService), LazyThreadSafetyMode.ExecutionAndPublication)
        ''' <summary>
        ''' Same pattern for the maximized view model, which additionally receives the shared
        ''' CommandServiceSingleton instance.
        ''' </summary>
        Private ReadOnly _threadSafeMaxViewModel As New Lazy(Of IDataTileStateViewModel)(Function() New MonitorsMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService, CommandServiceSingleton.Instance), LazyThreadSafetyMode.ExecutionAndPublication)

        ''' <summary>
        ''' Created once per tile. The command parameter reaches OpenAndFilterByStatusAction as
        ''' sender but is not used there.
        ''' </summary>
        Private _openAndFilterByStatusCommand As ICommand = New RelayCommand(AddressOf OpenAndFilterByStatusAction)

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("MonitorsTile", "MonitorsTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Chart, IxbeDor.Classes.Constants.DataTileCategory.System, IxbeDor.Classes.Constants.Icons.MonitorsTile, generalComputerInfo, unitOfWorkFactory, dialogService)

            ' Assigned after the base constructor has run, so this value replaces anything the
            ' base set.
            _refreshOnMaximized = True
        End Sub

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.MonitorsTileGUID
            End Get
        End Property

        'No Minimized view for this tile
        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
            Get
                ' Only the first read copies the lazy value into the base field and subscribes to
                ' DataPointClicked. Later reads find the field set, so the handler is attached
                ' once per tile.
                If _normalViewModel Is Nothing Then
                    _normalViewModel = _threadSafeNormalViewModel.Value
                    ' The lazy factory only produces MonitorsNormalDataTileViewModel, so this cast
                    ' matches what it built.
                    Dim monitorsNormalViewModel = DirectCast(_normalViewModel, MonitorsNormalDataTileViewModel)
                    AddHandler monitorsNormalViewModel.DataPointClicked, AddressOf HandleNormalViewModel_DataPointClicked
                End If
                Return _normalViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
            Get
                If _maximizedViewModel Is Nothing Then
                    ' Reading the lazy value here creates the maximized view model on first
                    ' access. The action and click handler depend on this when they cast the
                    ' result to MonitorsMaximizedDataTileViewModel.
                    _maximizedViewModel = _threadSafeMaxViewModel.Value
                End If
                Return _maximizedViewModel
            End Get
        End Property


        Public ReadOnly Property OpenAndFilterByStatusCommand As ICommand
            Get
                Return _openAndFilterByStatusCommand
            End Get
        End Property

        ''' <summary>
        ''' Reading MaximizedViewModel creates the maximized view model if needed, so the check
        ''' passes and the state always switches to Maximized. No status filter is applied by this
        ''' action.
        ''' </summary>
        Private Sub OpenAndFilterByStatusAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                Dim maxVm = DirectCast(MaximizedViewModel, MonitorsMaximizedDataTileViewModel)
                State = IxbeDor.Classes.Constants.DataTileState.Maximized
            End If
        End Sub


        Public Overrides Sub CheckAccessibility()
            'We are setting this to true since we want this tile to be viewable.
            IsAccessible = True
        End Sub

        ''' <summary>
        ''' The state changes first, then the clicked series name picks the filter. For example,
        ''' StateName "Warning" yields MonitorState.Warning. A name outside the four cases leaves
        ''' selectedState as Nothing, which is still passed on. An empty or whitespace name skips
        ''' the filter call, so the maximized view keeps its previous filter.
        ''' </summary>
        Private Sub HandleNormalViewModel_DataPointClicked(sender As Object, e As StateDataPointClickedEventArgs)
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
            If Not String.IsNullOrWhiteSpace(e.StateName) Then
                Dim selectedState As MonitorState? = Nothing
                Select Case e.StateName
                    Case "Fail"
                        selectedState = MonitorState.Fail
                    Case "Warning"
                        selectedState = MonitorState.Warning
                    Case "Success"
                        selectedState = MonitorState.Success
                    Case "Installing"
                        selectedState = MonitorState.Installing
                End Select
                Dim maxVm = DirectCast(MaximizedViewModel, MonitorsMaximizedDataTileViewModel)
                maxVm.SetSelectedStateFilter(selectedState)
            End If
        End Sub

        ''' <summary>
        ''' The handler is removed only if the normal view model was built, and the field is read so
        ''' that no new view model is created for this step. The base is disposed before the child
        ''' view models, and each child is disposed only if it implements IDisposable.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If _normalViewModel IsNot Nothing Then
                Dim normalViewModel = DirectCast(_normalViewModel, MonitorsNormalDataTileViewModel)
                RemoveHandler normalViewModel.DataPointClicked, AddressOf HandleNormalViewModel_DataPointClicked
            End If

            MyBase.Dispose(disposing)

            Dim maxViewModelDisposable = TryCast(MaximizedViewModel, IDisposable)
            maxViewModelDisposable?.Dispose()

            Dim normalViewModelDisposable = TryCast(NormalViewModel, IDisposable)
            normalViewModelDisposable?.Dispose()
        End Sub

        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                ' Reads a Shared member of the maximized type, so no maximized instance is needed
                ' to get the link.
                Return MonitorsMaximizedDataTileViewModel.HelpURL
            End Get
        End Property
    End Class
End Namespace
