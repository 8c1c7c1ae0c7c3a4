' Abstract base for a tile's maximized state view model. It adds a pending-changes flag, a command
' that sets that flag and raises a notification, and a refresh command that forces a reload
' through the inherited Load. The save, cancel and inventory commands default to Nothing and
' NotifyPendingChanges defaults to Cancel, so derived tiles override only what they support.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Models
Imports EvvaLinCommon.Classes
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.BaseClasses
    Public MustInherit Class ComputerScreenMaximizedDataTileViewModelBase
        Inherits ComputerScreenDataTileStateViewModelBase
        Implements IComputerScreenMaximizedDataTileViewModel

#Region "Fields"
        ''' <summary>
        ''' Protected so derived save or cancel logic can reset it. Writing it directly raises no
        ''' change notification, unlike MarkPendingChangesAction.
        ''' </summary>
        Protected _hasPendingChanges As Boolean = False
#End Region

#Region "Properties"
        Public Overridable ReadOnly Property CancelChangesCommand As System.Windows.Input.ICommand Implements IComputerScreenMaximizedDataTileViewModel.CancelChangesCommand
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property HasPendingChanges As Boolean Implements IComputerScreenMaximizedDataTileViewModel.HasPendingChanges
            Get
                Return Me._hasPendingChanges
            End Get
        End Property

        ''' <summary>
        ''' Returns Cancel without showing any dialog unless overridden.
        ''' </summary>
        Public Overridable Function NotifyPendingChanges() As IDialogService.DialogResult Implements IComputerScreenMaximizedDataTileViewModel.NotifyPendingChanges
            Return IDialogService.DialogResult.Cancel
        End Function

        ''' <summary>
        ''' Shadows the inherited RefreshCommand and returns the private command that reloads
        ''' through Load.
        ''' </summary>
        Public Overridable Shadows ReadOnly Property RefreshCommand As System.Windows.Input.ICommand Implements IComputerScreenMaximizedDataTileViewModel.RefreshCommand
            Get
                Return _refreshCommand
            End Get
        End Property

        Public Overridable ReadOnly Property SaveChangesCommand As System.Windows.Input.ICommand Implements IComputerScreenMaximizedDataTileViewModel.SaveChangesCommand
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property InventoryCommand As System.Windows.Input.ICommand
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property MarkPendingChangesCommand As System.Windows.Input.ICommand
            Get
                Return _markPendingChangesCommand
            End Get
        End Property

#Region "Command Actions"
        ''' <summary>
        ''' Initialized before the constructor runs, so the command is ready as soon as the object
        ''' exists.
        ''' </summary>
        Private _refreshCommand As System.Windows.Input.ICommand = New IxbeDor.RelayCommand(AddressOf RefreshAction)

        ''' <summary>
        ''' Async Sub so the method fits the RelayCommand delegate. It calls Load with both flags
        ''' True.
        ''' </summary>
        Private Async Sub RefreshAction(ByVal param As Object)
            Await Load(True, True)
        End Sub

        Private _markPendingChangesCommand As System.Windows.Input.ICommand = New IxbeDor.RelayCommand(AddressOf MarkPendingChangesAction)

        ''' <summary>
        ''' A Nothing parameter sets the flag to True, and a Boolean parameter sets it to that
        ''' value, so passing False clears it. Any other type leaves the flag unchanged but still
        ''' raises HasPendingChanges.
        ''' </summary>
        Protected Sub MarkPendingChangesAction(ByVal state As Object)
            If state Is Nothing Then
                Me._hasPendingChanges = True
            ElseIf TypeOf state Is Boolean Then
                Me._hasPendingChanges = CBool(state)
            End If
            Me.NotifyPropertyChanged("HasPendingChanges")
        End Sub
#End Region

#End Region

#Region "Constructors"
        Public Sub New(ByVal generalComputerInfo As GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
#End Region

    End Class
End Namespace
