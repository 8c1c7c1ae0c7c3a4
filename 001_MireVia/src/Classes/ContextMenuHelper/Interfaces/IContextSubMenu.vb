' Describes a context-menu entry that holds child entries in an ObservableCollection, so bound
' menus see additions as they happen, and offers builder methods for nested submenus and command
' items.
Imports System.Collections.ObjectModel
Imports System.Windows.Input

Namespace Classes.ContextMenuHelper.Interfaces
    Public Interface IContextSubMenu
        Inherits IContextMenuBaseItem

#Region " Properties "
        ReadOnly Property Children As ObservableCollection(Of IContextMenuBaseItem)

#End Region


#Region " Methods "
        ''' <summary>
        ''' Each Add method returns an IContextSubMenu, so builder calls can be chained.
        ''' </summary>
        Function AddSubMenu(caption As String) As IContextSubMenu
        Function AddMenuItem(caption As String, command As ICommand, Optional tag As Object = Nothing) As IContextSubMenu
        ''' <summary>
        ''' Localized variants take a category and a key in place of a literal caption.
        ''' </summary>
        Function AddLocalizedSubMenu(localizationCategory As String, localizationKey As String) As IContextSubMenu
        Function AddLocalizedMenuItem(localizationCategory As String, localizationKey As String, command As ICommand, Optional tag As Object = Nothing) As IContextSubMenu
        ''' <summary>
        ''' Accepts plain items and submenus alike, since both derive from IContextMenuBaseItem.
        ''' </summary>
        Sub AppendCollection(items As IEnumerable(Of IContextMenuBaseItem))

#End Region
    End Interface
End Namespace
