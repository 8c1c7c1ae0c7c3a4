Imports IxbeDor.Integrations.Interfaces

Namespace Integrations.Controls
    ''' <summary>
    ''' The tile an add-on's data tile view model is shown in: the add-on brings the templates
    ''' (IComputerScreenPluginDataTileViewModel.View), the tile shows the view model with them.
    ''' </summary>
    Public Class ComputerScreenPluginDataTile
        Inherits Global.IxbeDor.Classes.CustomTile

        Public Sub New()
            AddHandler DataContextChanged, AddressOf OnDataContextChanged
        End Sub

        Private Sub OnDataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
            Dim tile = TryCast(e.NewValue, IComputerScreenPluginDataTileViewModel)
            Dim view = If(tile Is Nothing, Nothing, tile.View)
            Content = e.NewValue
            ContentTemplate = If(view Is Nothing, Nothing, view.NormalContentTemplate)
            MinimizedContentTemplate = If(view Is Nothing, Nothing, view.MinimizedContentTemplate)
            MaximizedContentTemplate = If(view Is Nothing, Nothing, view.MaximizedContentTemplate)
        End Sub
    End Class
End Namespace
