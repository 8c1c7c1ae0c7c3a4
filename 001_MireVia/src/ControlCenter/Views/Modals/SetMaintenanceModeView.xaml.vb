Imports MireVia.ControlCenter.ViewModels.Modals
Imports System.Windows.Controls

Namespace ControlCenter.Views.Modals
    Public Class SetMaintenanceModeView
        ''' <summary>
        ''' Text that does not parse, whether empty, non-numeric or out of Integer range, sets
        ''' Duration to 0.
        ''' </summary>
        Private Sub TextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
            Dim control As TextBox = CType(sender, TextBox)
            Dim output As Integer = 0
            Integer.TryParse(control.Text, output)
            CType(DataContext(), SetMaintenanceModeViewModel).Duration = output
        End Sub

    End Class
End Namespace
