' Code-behind class for a XAML list item that adds no behavior.
Namespace Controls
Public Class WebExtensionClaimListViewItem
End Class
End Namespace
