' Abstract base for a tile's minimized state view model. It passes the computer info and services
' to the shared state base and replaces SetProperties with an already completed task, so a
' minimized tile does no property work unless a derived class overrides it.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Models
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.BaseClasses
    Public MustInherit Class ComputerScreenMinimizedDataTileViewModelBase
        Inherits ComputerScreenDataTileStateViewModelBase
        Implements IComputerScreenMinimizedDataTileViewModel

#Region "Command Actions"
        Public Sub New(ByVal generalComputerInfo As GeneralComputerInfo, ByVal unitOfWorkFactory As IUnitOfWorkFactory, ByVal dialogService As IxbeDor.Services.IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        ''' <summary>
        ''' Both parameters are ignored. The returned Task(Of Boolean) is already complete, so
        ''' awaiting it continues at once.
        ''' </summary>
        Protected Overrides Function SetProperties(Optional ByVal getNewData As Boolean = False, Optional ByVal ignoreThrottle As Boolean = False) As System.Threading.Tasks.Task
            Return Task.FromResult(Of Boolean)(True)
        End Function
#End Region

    End Class
End Namespace
