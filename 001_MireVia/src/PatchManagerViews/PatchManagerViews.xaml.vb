' Code-behind for two views: one splits the spare width of DetailsGrid evenly across five policy
' panels on every resize, the other selects all PolicyName text on focus.
Imports System.Windows.Controls.Primitives
Imports System.Windows
Imports IxbeDor.Controls

Namespace PatchManagerViews
Public Class PatchConfgurationGroups
    Sub New()
        InitializeComponent()
        AddHandler SizeChanged, AddressOf GridSizeChanged
    End Sub
    Private Sub GridSizeChanged(o As Object, e As EventArgs)
        ' The Double result rounds to Integer; a grid 1000 wide gives 708.
        Dim lAvailedWidth As Integer = DetailsGrid.ActualWidth - 315 + 27 - 4
        ' Grids narrower than 292 leave the panel widths unchanged.
        If lAvailedWidth > 0 Then
            ' 708 / 5 is 141.6, which rounds to 142 per panel.
            Dim lEachStackWidth As Integer = lAvailedWidth / 5
            SP_GroupDetails.Width = lEachStackWidth
            SP_MicrosoftUpdatePolicy.Width = lEachStackWidth
            SP_AppCareUpdatePolicy.Width = lEachStackWidth
            SP_RebootPolicy.Width = lEachStackWidth
            SP_ApprovalPolicy.Width = lEachStackWidth
        End If
    End Sub
End Class
Public Class PatchConfigurationApproval
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub PolicyName_GotFocus(sender As Object, e As RoutedEventArgs) Handles PolicyName.GotFocus
        PolicyName.SelectAll()
    End Sub
End Class

End Namespace
