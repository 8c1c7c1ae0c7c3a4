' Contract for a computer-screen data tile. On top of the base tile contract it adds a context
' change and a round trip of its property values through a string-keyed dictionary.
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports System.Windows.Input

Namespace ComputerScreen.Interfaces
Public Interface IEvvaLinComputerScreenDataTileViewModel
    Inherits IComputerScreenDataTileViewModel

#Region " Properties "
    Property UseNewUnitOfWork As Boolean
    ReadOnly Property ToggleInfoPanelCommand As ICommand
#End Region

#Region " Methods "
    ''' <summary>
    ''' ByRef lets an implementation replace the caller's own context variable.
    ''' </summary>
    Overloads Function ChangeContext(ByRef ComputerContext As ComputerContext) As Task
    Function GetPropertyValues() As Dictionary(Of String, Object)
    Sub SetPropertyValues(dict As Dictionary(Of String, Object))
#End Region

End Interface
End Namespace
