Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace ControlCenter.Controls.FooterItems.Views
    ''' <summary>
    ''' The view of a count in the control center's footer (DataPointFooterItemViewModel): its
    ''' header and the count beside it.
    ''' </summary>
    Public Class DataPointFooterItem
        Inherits UserControl

        Public Sub New()
            Dim panel As New StackPanel With {.Orientation = Orientation.Horizontal, .Margin = New Thickness(6, 0, 6, 0)}
            Dim header As New TextBlock With {.Margin = New Thickness(0, 0, 4, 0)}
            header.SetBinding(TextBlock.TextProperty, New Binding("Header"))
            Dim count As New TextBlock With {.FontWeight = FontWeights.Bold}
            count.SetBinding(TextBlock.TextProperty, New Binding("Count"))
            panel.Children.Add(header)
            panel.Children.Add(count)
            Content = panel
        End Sub
    End Class
End Namespace
