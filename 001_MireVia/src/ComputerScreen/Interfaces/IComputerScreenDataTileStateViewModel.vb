' Describes the state view model behind a computer-screen data tile: it holds the current
' GeneralComputerInfo, the unit-of-work, dialog and messaging services, a map of
' DataboundViewPropertyAttribute entries and a ModelDepot. It exposes async ChangeContext, Load
' and SetProperties methods. GetUIThread returns a Dispatcher, and NotifyViewPropertiesChanged
' comes in a plain and a generic overload.
Imports MireVia.ComputerScreen.Classes
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.MessagingService.Interfaces
Imports System.Windows.Threading

Namespace ComputerScreen.Interfaces
    Public Interface IComputerScreenDataTileStateViewModel
        Inherits IDataTileStateViewModel
#Region " Properties "
        ReadOnly Property GeneralComputerInfo As GeneralComputerInfo
        ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
        ReadOnly Property DialogService As IDialogService
        ReadOnly Property MessagingService As IMessagingService
        ReadOnly Property DataboundViewProperties As IDictionary(Of String, DataboundViewPropertyAttribute)
        ReadOnly Property Depot As ModelDepot

#End Region

#Region " Methods "
        Function ChangeContext(generalComputerInfo As GeneralComputerInfo) As Threading.Tasks.Task
        ''' <summary>
        ''' Load and SetProperties take the same two optional flags, getNewData and ignoreThrottle,
        ''' and both flags default to False.
        ''' </summary>
        Function Load(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Threading.Tasks.Task
        Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Threading.Tasks.Task
        Function GetUIThread() As Dispatcher
        Function OnComputerContextRemoved(computerId As Int32) As Threading.Tasks.Task
        Sub NotifyViewPropertiesChanged()
        Sub NotifyViewPropertiesChanged(Of T)()
#End Region

    End Interface
End Namespace
