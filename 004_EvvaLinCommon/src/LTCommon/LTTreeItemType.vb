''' <summary>
''' Kinds of the nodes of the patch trees (LTTreeViewItem.Type): the same numbers as
''' LTTreeViewItem.TreeViewItemType (0 root, 1 client, 2 location, 3 computer group).
''' </summary>
Public Enum LTTreeItemType
    [Global] = 0
    Client = 1
    Location = 2
    Group = 3
End Enum
