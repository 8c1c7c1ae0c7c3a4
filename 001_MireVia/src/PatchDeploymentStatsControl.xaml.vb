Imports System.Windows.Controls
Partial Public Class PatchDeploymentStatsControl
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Loaded can fire each time the control rejoins the visual tree, logging again.
    ''' </summary>
    Private Sub PatchDeploymentStatsControl_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        LogBackgroundEvent("PatchDeploymentStatsControl:OnLoad")
    End Sub
End Class
