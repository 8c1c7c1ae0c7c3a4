' Builds a computer-screen data tile that passes its computer info, unit-of-work factory and
' dialog service to the base class, then overrides both hooks to do nothing: no query appensions
' and no property loading.
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports IxbeDor.Services

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class ExtraDataFieldsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase

#Region "Constructor"
        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub
#End Region

#Region "ComputerScreenNormalDataTileViewModelBase Overrides"
        Public Overrides ReadOnly Property QueryAppensions As IEnumerable(Of String)
            Get
                ' Callers get Nothing here, not an empty sequence.
                Return Nothing
            End Get
        End Property

        Protected Overrides Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' An already completed task, so awaiting a refresh finishes at once whatever
            ' getNewData and ignoreThrottle are.
            Return Task.FromResult(Of Integer)(0)
        End Function
#End Region

    End Class
End Namespace
