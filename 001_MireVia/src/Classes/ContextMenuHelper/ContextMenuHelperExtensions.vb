' Converts the helper's context menu tree into IxbeDor menu items, walking submenus recursively.
' The module is marked Obsolete, so each call site is flagged.
Imports System.Runtime.CompilerServices

Namespace Classes

    <Obsolete>
    Friend Module ContextMenuHelperExtensions

        <Extension>
        Public Function ToLpfItem(ByRef item As ContextMenuHelper.Interfaces.IContextMenuBaseItem) As IxbeDor.Interfaces.IContextMenuItem
            Dim rtn As IxbeDor.Interfaces.IContextMenuItem = Nothing
            Dim subMenu = TryCast(item, ContextMenuHelper.Interfaces.IContextSubMenu)
            ' Submenus are tested first, so an object that is both a submenu and an item becomes a
            ' submenu with no command.
            If subMenu IsNot Nothing Then
                rtn = New IxbeDor.Classes.ContextMenuItem(item.DisplayText, Nothing, Nothing, False, IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.None)
                rtn.Children.AddRange(subMenu.Children.Select(Function(i) i.ToLpfItem()), True)
            Else
                Dim basicItem = TryCast(item, ContextMenuHelper.Interfaces.IContextMenuItem)
                If basicItem IsNot Nothing Then
                    ' The command must be a RelayCommand or Nothing; any other ICommand makes
                    ' CType throw.
                    rtn = New IxbeDor.Classes.ContextMenuItem(item.DisplayText, CType(basicItem.Command, IxbeDor.RelayCommand), basicItem.Tag, False, IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.None)
                Else
                    ' Anything that is neither kind becomes a separator.
                    rtn = New IxbeDor.Classes.ContextMenuSeparator()
                End If
            End If
            Return rtn
        End Function

    End Module
End Namespace
