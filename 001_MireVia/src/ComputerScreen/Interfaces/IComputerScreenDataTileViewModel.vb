' Describes a computer-screen data tile view model: it carries the current GeneralComputerInfo and
' services, read-only flags for maximizing, and settable drag-and-drop flags. It also has async
' methods to change or drop the computer context, plus a parameterless Tick.
Imports MireVia.ComputerScreen.Classes
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.MessagingService.Interfaces
Imports System.Threading


Namespace ComputerScreen.Interfaces
    Public Interface IComputerScreenDataTileViewModel
        Inherits IDataTileViewModel
#Region " Properties "
        ReadOnly Property GeneralComputerInfo As GeneralComputerInfo
        ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
        ReadOnly Property DialogService As IDialogService
        ReadOnly Property MessagingService As IMessagingService
        ReadOnly Property RefreshOnMaximized As Boolean
        ReadOnly Property IsMaximizable As Boolean
        ''' <summary>
        ''' These two are the only settable properties here, so code outside the tile can update its
        ''' drag state.
        ''' </summary>
        Property IsDragging As Boolean
        Property IsCurrentDropTarget As Boolean
#End Region

#Region " Methods "
        Function ChangeContext(generalComputerInfo As GeneralComputerInfo) As Tasks.Task
        Function OnComputerContextRemoved(computerId As Int32) As Tasks.Task
        Sub Tick()
#End Region

    End Interface
End Namespace
