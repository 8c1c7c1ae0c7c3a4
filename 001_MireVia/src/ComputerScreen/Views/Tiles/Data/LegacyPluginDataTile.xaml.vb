' Shows a view model's Windows Forms TabPage inside a WPF tile. The view model is cached each time
' the data context changes. When the WindowsFormsHost loads, the page is added to the TabControl
' that the host wraps. A missing view model, page, host or TabControl silently ends that handler,
' with nothing added.
Imports System.Windows
Imports System.Windows.Forms
Imports System.Windows.Forms.Integration
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data

Namespace ComputerScreen.Views.Tiles.Data

Public Class LegacyPluginDataTileNEW : Inherits IxbeDor.Classes.CustomTile

    Private _legacyPluginDataTileViewModel As LegacyPluginDataTileViewModel

    Private Sub LegacyPluginDataTile_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        ' DirectCast throws if the new context is another type; a Nothing context clears the
        ' field.
        _legacyPluginDataTileViewModel = DirectCast(e.NewValue, LegacyPluginDataTileViewModel)
    End Sub

    Private Sub WinFormsHost_Loaded(sender As Object, e As RoutedEventArgs)
        If _legacyPluginDataTileViewModel Is Nothing Then Return
        Dim Page = _legacyPluginDataTileViewModel.TabPage
        If Page Is Nothing Then Return
        Dim host As WindowsFormsHost = TryCast(sender, WindowsFormsHost)
        If host Is Nothing Then Return
        Dim tabs As System.Windows.Forms.TabControl = TryCast(host.Child, System.Windows.Forms.TabControl)
        If tabs Is Nothing Then Return
        tabs.TabPages.Add(Page)
    End Sub
End Class
End Namespace
