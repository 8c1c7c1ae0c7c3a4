Imports System.Windows.Input

Namespace Integrations.Interfaces
    ''' <summary>
    ''' A button an add-on puts in the header of a grid control (GridControlGuid). With Children
    ''' and no Command it opens a drop-down of those entries.
    ''' </summary>
    Public Interface IGridControlHeaderItem
        ReadOnly Property Guid As Guid
        ReadOnly Property GridControlGuid As Guid
        ReadOnly Property Header As String
        ReadOnly Property Command As ICommand
        ReadOnly Property Children As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
        ReadOnly Property IconProviderGuid As Guid
        ReadOnly Property IconValue As Integer
    End Interface

    ''' <summary>
    ''' An entry an add-on puts in the category explorer (the side navigation); a child entry
    ''' names its parent's MyGuid as ParentGuid.
    ''' </summary>
    Public Interface ICategoryExplorerItem
        ReadOnly Property MyGuid As Guid
        ReadOnly Property ParentGuid As Guid
        ReadOnly Property Text As String
        ReadOnly Property Tooltip As String
        ReadOnly Property Command As ICommand
        ReadOnly Property ContextMenuItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
    End Interface

    ''' <summary>
    ''' An entry an add-on puts in the console's New menu.
    ''' </summary>
    Public Interface INewActionItem
        ReadOnly Property Guid As Guid
        ReadOnly Property Text As String
        ReadOnly Property Command As ICommand
    End Interface

    Public Enum WorkspaceTypes
        [Default]
        Custom
        System
    End Enum
End Namespace
