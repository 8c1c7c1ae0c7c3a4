Imports System.Windows.Controls
Imports EvvaLin.Controls.ContextMenu.Computer
Imports IxbeDor.extensions
Imports DevExpress.Data
Imports DevExpress.Xpf.Grid
Imports IxbeDor.Controls
Namespace PatchManagerViews
Partial Public Class PatchManagerApprovals
    Inherits UserControl
End Class
End Namespace
