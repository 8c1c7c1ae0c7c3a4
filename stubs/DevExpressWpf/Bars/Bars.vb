' Stand-in for DevExpress WPF bars and menus (DevExpress.Xpf.Bars): bar items built on the WPF
' MenuItem, popup menus on the WPF ContextMenu, the toolbar on the WPF ToolBar.
Imports System.Windows.Controls

Namespace DevExpress.Xpf.Bars

    ''' <summary>A menu or toolbar entry; Content is the text it shows.</summary>
    Public Class BarItem
        Inherits MenuItem

        Public Property Content As Object
            Get
                Return Header
            End Get
            Set(value As Object)
                Header = value
            End Set
        End Property
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    ''' <summary>An entry that opens a submenu of the items in Items.</summary>
    Public Class BarSubItem
        Inherits BarItem
    End Class

    Public Class BarLinkContainerItem
        Inherits BarItem
    End Class

    Public Class CustomizablePopupMenuBase
        Inherits ContextMenu

        ''' <summary>Removes every entry, the built-in ones included.</summary>
        Public Sub ClearItems()
            Items.Clear()
        End Sub
    End Class

    Public Class PopupMenu
        Inherits CustomizablePopupMenuBase
    End Class

    Public Class ToolBarControl
        Inherits ToolBar
    End Class

End Namespace
