' Code-behind for a UserControl whose constructor only loads its XAML-defined layout.
Imports System.Windows.Controls

Namespace ControlCenter.Views
Public Class ControlCenterTopNavView
    Inherits UserControl

    Public Sub New()
        Me.InitializeComponent()

    End Sub


End Class
End Namespace
