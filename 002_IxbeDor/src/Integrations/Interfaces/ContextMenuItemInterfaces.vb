Imports System.Windows.Input

Namespace Integrations.Interfaces
    ''' <summary>
    ''' A context menu entry an add-on supplies for one kind of object (ObjectType). Root entries
    ''' go into a menu category, child entries under the entry whose Guid is their ParentGuid.
    ''' </summary>
    Public Interface IContextMenuItem
        ''' <summary>
        ''' The kinds of objects whose context menus add-ons can extend.
        ''' </summary>
        Enum Type
            Client
            Location
            Computer
            Contact
            Group
            tGroup
            Groups
            NetworkDevice
            Search
            SearchFolder
            Script
            ScriptFolder
            Dataview
            Folder
            ReportFolder
            User
            UserFolder
            ClientUserFolder
        End Enum

        ReadOnly Property Guid As Guid
        ReadOnly Property ObjectType As Type
        ReadOnly Property Text As String
        ReadOnly Property Command As ICommand
    End Interface

    Public Interface IRootContextMenuItem
        Inherits IContextMenuItem
        ''' <summary>
        ''' The block of the menu the entry goes into (Constants.ClientContextMenu*Category).
        ''' </summary>
        ReadOnly Property ContextMenuCategory As Guid
    End Interface

    Public Interface IChildContextMenuItem
        Inherits IContextMenuItem
        ReadOnly Property ParentGuid As Guid
    End Interface

    ''' <summary>
    ''' An add-on object that creates context menu entries; ProviderGuid identifies it.
    ''' </summary>
    Public Interface IContextMenuItemProvider
        ReadOnly Property ProviderGuid As Guid
    End Interface

    Public Interface IRootContextMenuItemProvider
        Inherits IContextMenuItemProvider
        ''' <summary>
        ''' serviceLocator is the console's service locator, for the services the entries need.
        ''' </summary>
        Function CreateRoots(serviceLocator As Object) As IEnumerable(Of IRootContextMenuItem)
    End Interface

    Public Interface IChildContextMenuItemProvider
        Inherits IContextMenuItemProvider
        Function CreateChildren(serviceLocator As Object) As IEnumerable(Of IChildContextMenuItem)
    End Interface

    ''' <summary>
    ''' Lets an add-on tell the console that its entries changed, so they are created again.
    ''' The Try forms return False instead of throwing for an unknown provider.
    ''' </summary>
    Public Interface IInvalidateContextMenuItems
        Sub InvalidateRootContextMenuItems(provider As IRootContextMenuItemProvider)
        Sub InvalidateChildContextMenuItems(provider As IChildContextMenuItemProvider)
        Function TryInvalidateRootContextMenuItems(provider As IRootContextMenuItemProvider) As Boolean
        Function TryInvalidateChildContextMenuItems(provider As IChildContextMenuItemProvider) As Boolean
    End Interface
End Namespace
