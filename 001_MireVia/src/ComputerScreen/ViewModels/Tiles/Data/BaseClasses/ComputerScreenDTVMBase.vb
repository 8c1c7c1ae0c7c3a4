' Abstract base for one computer-screen data tile that owns up to three state view models
' (minimized, normal, maximized) and routes periodic ticks, context changes and removal notices to
' them. The constructor stores the tile's identity and services, takes the object id from the
' computer info and then runs the abstract accessibility check. The current State picks the one
' inner view model that receives Tick and ChangeContext. Deregistration, disposal and context
' removal go to every non-null inner view model. Disposing also deregisters the tile from the
' shared messaging singleton.
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Repositories.Base
Imports EvvaLin.Models.v65.Classes
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Services.DetailLookup.Interfaces
Imports MireVia.LanguageTranslations.Classes
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports EvvaLinCommon.Classes
Imports IxbeDor

Namespace ComputerScreen.ViewModels.Tiles.Data.BaseClasses
    Public MustInherit Class ComputerScreenDTVMBase
        Inherits ViewModelBase
        Implements IComputerScreenDataTileViewModel, IDisposable

#Region "Fields"
        ''' <summary>
        ''' Set once by the constructor and exposed read-only to derived tiles and to users of the
        ''' interface.
        ''' </summary>
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _dialogService As IDialogService

        ''' <summary>
        ''' The field initializer runs before the constructor body, so the command exists even while
        ''' the constructor calls CheckAccessibility.
        ''' </summary>
        Private _openDataTileDocumentationCommand As ICommand = New RelayCommand(AddressOf OpenDataTileDocumentationAction)

        ''' <summary>
        ''' The constructor and ChangeContext both reassign this field and keep _objectId equal to
        ''' its ComputerId.
        ''' </summary>
        Protected _generalComputerInfo As GeneralComputerInfo
        Protected _objectId As Integer

        Private _name As String
        ''' <summary>
        ''' The base class only reads these three fields and never assigns them, so derived tiles
        ''' fill them. Any of them may be Nothing, and every loop and Select branch below checks for
        ''' that first.
        ''' </summary>
        Protected _maximizedViewModel As IDataTileStateViewModel
        Protected _minimizedViewModel As IDataTileStateViewModel
        Protected _normalViewModel As IDataTileStateviewModel

        ''' <summary>
        ''' Protected so a derived tile can switch it on. It is exposed unchanged through
        ''' RefreshOnMaximized.
        ''' </summary>
        Protected _refreshOnMaximized As Boolean = False

        Private _icon As Icons
        Private _type As DataTileType
        Private _category As DataTileCategory
        ''' <summary>
        ''' Starts as Normal, so a new tile's ticks reach _normalViewModel until State changes.
        ''' </summary>
        Private _state As DataTileState = DataTileState.Normal
        Private _isAccessible As Boolean = True
        Private _isVisible As Boolean = True
        Private _isCurrentDropTarget As Boolean
        Private _isDragging As Boolean

#End Region

#Region "Properties"
        ''' <summary>
        ''' An empty string turns OpenDataTileDocumentationAction into a no-op.
        ''' </summary>
        Public MustOverride ReadOnly Property DataTileDocumentationLink As String

        Public MustOverride ReadOnly Property Guid As Guid Implements IComputerScreenDataTileViewModel.Guid
        ''' <summary>
        ''' ChangeContext tests these properties for Nothing but then calls through the matching
        ''' protected fields.
        ''' </summary>
        Public MustOverride ReadOnly Property MaximizedViewModel As IDataTileStateViewModel Implements IComputerScreenDataTileViewModel.MaximizedViewModel
        Public MustOverride ReadOnly Property MinimizedViewModel As IDataTileStateViewModel Implements IComputerScreenDataTileViewModel.MinimizedViewModel
        Public MustOverride ReadOnly Property NormalViewModel As IDataTileStateViewModel Implements IComputerScreenDataTileViewModel.NormalViewModel

        ''' <summary>
        ''' Called from the base constructor, so an override runs before the derived constructor
        ''' body and before derived field initializers.
        ''' </summary>
        Public MustOverride Sub CheckAccessibility() Implements IComputerScreenDataTileViewModel.CheckAccessibility

        Public ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory Implements IComputerScreenDataTileViewModel.UnitOfWorkFactory
            Get
                Return _unitOfWorkFactory
            End Get
        End Property

        Public ReadOnly Property DialogService As IDialogService Implements IComputerScreenDataTileViewModel.DialogService
            Get
                Return _dialogService
            End Get
        End Property

        ''' <summary>
        ''' Not injected: every tile uses the same singleton instance, which is also what
        ''' deregistration works against.
        ''' </summary>
        Protected ReadOnly Property MessagingService As IMessagingService Implements IComputerScreenDataTileViewModel.MessagingService
            Get
                Return Global.MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        Public ReadOnly Property OpenDataTileDocumentationCommand As ICommand
            Get
                Return _openDataTileDocumentationCommand
            End Get
        End Property

        Public ReadOnly Property GeneralComputerInfo As GeneralComputerInfo Implements IComputerScreenDataTileViewModel.GeneralComputerInfo
            Get
                Return _generalComputerInfo
            End Get
        End Property

        Public ReadOnly Property ObjectId As Integer Implements IComputerScreenDataTileViewModel.ObjectId
            Get
                Return _objectId
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IComputerScreenDataTileViewModel.Name
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property RefreshOnMaximized As Boolean Implements IComputerScreenDataTileViewModel.RefreshOnMaximized
            Get
                Return _refreshOnMaximized
            End Get
        End Property

        Public ReadOnly Property Icon As Icons Implements IComputerScreenDataTileViewModel.Icon
            Get
                Return _icon
            End Get
        End Property

        Public ReadOnly Property Type As DataTileType Implements IComputerScreenDataTileViewModel.Type
            Get
                Return _type
            End Get
        End Property

        Public ReadOnly Property Category As DataTileCategory Implements IComputerScreenDataTileViewModel.Category
            Get
                Return _category
            End Get
        End Property

        ''' <summary>
        ''' Overridable. Its value decides which inner view model Tick and ChangeContext reach.
        ''' </summary>
        Public Overridable Property State As DataTileState Implements IComputerScreenDataTileViewModel.State
            Get
                Return _state
            End Get
            Set(ByVal value As DataTileState)
                SetProperty(_state, value, "State")
            End Set
        End Property

        Public Overridable Property IsAccessible As Boolean Implements IComputerScreenDataTileViewModel.IsAccessible
            Get
                Return _isAccessible
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isAccessible, value, "IsAccessible")
            End Set
        End Property

        Public Property IsVisible As Boolean Implements IComputerScreenDataTileViewModel.IsVisible
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isVisible, value, "IsVisible")
            End Set
        End Property

        Public Property IsCurrentDropTarget As Boolean Implements IComputerScreenDataTileViewModel.IsCurrentDropTarget
            Get
                Return _isCurrentDropTarget
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isCurrentDropTarget, value, "IsCurrentDropTarget")
            End Set
        End Property

        Public Property IsDragging As Boolean Implements IComputerScreenDataTileViewModel.IsDragging
            Get
                Return _isDragging
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isDragging, value, "IsDragging")
            End Set
        End Property

        ''' <summary>
        ''' Nothing by default, meaning no click behaviour unless a derived tile overrides it.
        ''' </summary>
        Public Overridable ReadOnly Property TileClickCommand As ICommand Implements IComputerScreenDataTileViewModel.TileClickCommand
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property IsMaximizable As Boolean Implements IComputerScreenDataTileViewModel.IsMaximizable
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Only the view model that matches State ticks, and it is skipped while it reports
        ''' IsLoading so a tick does not run on a half-loaded model. For example, when State is
        ''' Minimized and _minimizedViewModel is still loading, nothing happens on this tick.
        ''' </summary>
        Public Overridable Sub Tick() Implements IComputerScreenDataTileViewModel.Tick
            Select Case State
                Case DataTileState.Minimized
                    If _minimizedViewModel IsNot Nothing AndAlso Not _minimizedViewModel.IsLoading Then
                        _minimizedViewModel.Tick()
                    End If
                Case DataTileState.Normal
                    If _normalViewModel IsNot Nothing AndAlso Not _normalViewModel.IsLoading Then
                        _normalViewModel.Tick()
                    End If
                Case DataTileState.Maximized
                    If _maximizedViewModel IsNot Nothing AndAlso Not _maximizedViewModel.IsLoading Then
                        _maximizedViewModel.Tick()
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Deregisters the tile itself and then each inner view model. The array literal can
        ''' contain Nothing for unassigned states, and those entries are skipped.
        ''' </summary>
        Friend Sub DeregisterFromMessagingService()
            MessagingService.Deregister(Me)
            For Each viewModel As IComputerScreenDataTileStateViewModel In {_minimizedViewModel, _normalViewModel, _maximizedViewModel}
                If viewModel IsNot Nothing Then
                    MessagingService.Deregister(viewModel)
                End If
            Next
        End Sub

#Region "Documentation"
        ''' <summary>
        ''' Process.Start passes the link to the shell. Any exception is logged together with the
        ''' tile name instead of escaping the command handler.
        ''' </summary>
        Public Sub OpenDataTileDocumentationAction(ByVal param As Object)
            Try
                If Not DataTileDocumentationLink = "" Then
                    Process.Start(DataTileDocumentationLink)
                End If
            Catch ex As Exception
                LogEvent("Error: The Computerscreen failed to navigate to the desired datatile documentation webpage. " & _
                         "DataTile: " & Name & ". " & _
                         "Ex. Message: " & ex.Message)
            End Try
        End Sub
#End Region

#End Region

#Region "Constructor"
        ''' <summary>
        ''' generalComputerInfo must not be Nothing, because its ComputerId is read right after the
        ''' fields are stored.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As DataTileType, ByVal category As DataTileCategory, ByVal icon As Icons, _
                       ByVal generalComputerInfo As GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As IDialogService)
            _name = name
            _type = type
            _category = category
            _icon = icon
            _generalComputerInfo = generalComputerInfo
            _unitOfWorkFactory = unitOfWorkFactory
            _dialogService = dialogService

            _objectId = _generalComputerInfo.ComputerId

            ' Runs last, so an override can rely only on the base fields assigned above.
            CheckAccessibility()
        End Sub
#End Region

#Region "IDisposable Support"
        ''' <summary>
        ''' Makes a second Dispose call do nothing.
        ''' </summary>
        Private disposedValue As Boolean = False ' To detect redundant calls

        ''' <summary>
        ''' When disposing is True, the tile first deregisters from messaging and then disposes each
        ''' inner view model that implements IDisposable. The flag is set even when disposing is
        ''' False, and in that case nothing else runs.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    DeregisterFromMessagingService()
                    For Each viewModel As IComputerScreenDataTileStateViewModel In {_minimizedViewModel, _maximizedViewModel, _normalViewModel}
                        If viewModel IsNot Nothing AndAlso TypeOf viewModel Is IDisposable Then
                            CType(viewModel, IDisposable).Dispose()
                        End If
                    Next
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
#End Region

        ''' <summary>
        ''' The tile's own id and info are updated before forwarding, so they reflect the new
        ''' computer even when no inner view model exists. Only the active state's view model
        ''' receives the new context, and the others keep their old one. For example, when State is
        ''' Maximized, only _maximizedViewModel.ChangeContext is awaited. Each cast expects the
        ''' field to implement the state-specific interface.
        ''' </summary>
        Public Overridable Async Function ChangeContext(generalComputerInfo As GeneralComputerInfo) As Task Implements IComputerScreenDataTileViewModel.ChangeContext
            _objectId = generalComputerInfo.ComputerId
            _generalComputerInfo = generalComputerInfo

            Select Case State
                Case DataTileState.Normal
                    If NormalViewModel IsNot Nothing Then
                        Await CType(_normalViewModel, IComputerScreenNormalDataTileViewModel).ChangeContext(generalComputerInfo)
                    End If
                Case DataTileState.Maximized
                    If MaximizedViewModel IsNot Nothing Then
                        Await CType(_maximizedViewModel, IComputerScreenMaximizedDataTileViewModel).ChangeContext(generalComputerInfo)
                    End If
                Case DataTileState.Minimized
                    If MinimizedViewModel IsNot Nothing Then
                        Await CType(_minimizedViewModel, IComputerScreenMinimizedDataTileViewModel).ChangeContext(generalComputerInfo)
                    End If
            End Select

        End Function

        ''' <summary>
        ''' Unlike ChangeContext, this reaches all three view models whatever the State is. They are
        ''' awaited one after another in the order minimized, normal, maximized, and Nothing entries
        ''' are skipped.
        ''' </summary>
        Friend Overridable Async Function OnComputerContextRemoved(computerId As Integer) As Task Implements IComputerScreenDataTileViewModel.OnComputerContextRemoved
            For Each vm As IDataTileStateViewModel In {_minimizedViewModel, _normalViewModel, _maximizedViewModel}
                Dim computerContextViewModel As IComputerScreenDataTileStateViewModel = vm

                If computerContextViewModel Is Nothing Then
                    Continue For
                End If

                Await computerContextViewModel.OnComputerContextRemoved(computerId)
            Next
        End Function

    End Class
End Namespace
