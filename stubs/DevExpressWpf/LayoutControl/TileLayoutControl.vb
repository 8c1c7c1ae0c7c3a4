' Stand-in for the DevExpress WPF tile layout (DevExpress.Xpf.LayoutControl.TileLayoutControl),
' built on the WPF WrapPanel: its children are laid out in rows.
Namespace DevExpress.Xpf.LayoutControl
    Public Class TileLayoutControl
        Inherits System.Windows.Controls.WrapPanel
    End Class
End Namespace
