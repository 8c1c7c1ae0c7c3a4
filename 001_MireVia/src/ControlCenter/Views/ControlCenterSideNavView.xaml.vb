' Code-behind for this view; its constructor only loads the XAML-defined layout.
Imports System.Windows.Controls


Namespace ControlCenter.Views
Public Class ControlCenterSideNavView

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
