''' <summary>
''' Declares the code-behind class with no members, so it adds no behavior.
''' </summary>
Public Class PatchListViewItem
End Class
