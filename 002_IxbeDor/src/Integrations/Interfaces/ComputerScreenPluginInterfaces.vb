Imports System.Windows.Input

Namespace Integrations.Interfaces
    ''' <summary>
    ''' What an add-on brings to the computer screen: shortcut menu entries, action buttons and
    ''' data tiles. Each call may return Nothing for "none".
    ''' </summary>
    Public Interface IComputerScreenPluginContext
        Function GetShortcuts() As IEnumerable(Of IShortcutItem)
        Function GetActionItems() As IEnumerable(Of IActionItemViewModel)
        Function GetDataTileViewModels() As IEnumerable(Of IComputerScreenPluginDataTileViewModel)
    End Interface

    ''' <summary>
    ''' One entry of an add-on's shortcut menu: a command (IShortcutCommand), a submenu
    ''' (IShortcutCommandGroup) or both.
    ''' </summary>
    Public Interface IShortcutItem
        ReadOnly Property Text As String
    End Interface

    Public Interface IShortcutCommand
        Inherits IShortcutItem
        ReadOnly Property Command As ICommand
    End Interface

    Public Interface IShortcutCommandGroup
        Inherits IShortcutItem
        ReadOnly Property Children As IEnumerable(Of IShortcutItem)
    End Interface

    ''' <summary>
    ''' An add-on's button on the computer screen: a click runs ClickCommand, a right click opens
    ''' ShortcutItems as a menu (none when Nothing).
    ''' </summary>
    Public Interface IActionItemViewModel
        ReadOnly Property ClickCommand As ICommand
        ReadOnly Property ShortcutItems As IEnumerable(Of IShortcutItem)
    End Interface

    ''' <summary>
    ''' A state view model of an add-on's data tile; it is told the computer by id.
    ''' </summary>
    Public Interface IComputerScreenPluginDataTileStateViewModel
        Inherits IDataTileStateViewModel
        Sub ChangeContext(computerId As Integer)
    End Interface
End Namespace
