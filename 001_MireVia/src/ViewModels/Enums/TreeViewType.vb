Namespace ViewModels.Enums
''' <summary>
''' The tree item types (LTTreeViewItem.Type) that scope the patch dashboard's statistics: a
''' location or a patching group of the patch trees (the same values as
''' LTTreeViewItem.TreeViewItemType), or one computer, which no patch tree node stands for.
''' </summary>
Public Enum TreeViewType
    PATCH_LOCATION = LTTreeViewItem.TreeViewItemType.Location
    PATCH_COMPUTER_GROUP = LTTreeViewItem.TreeViewItemType.Group
    COMPUTER = 4
    PATCH_COMPUTER = 5
End Enum
End Namespace
