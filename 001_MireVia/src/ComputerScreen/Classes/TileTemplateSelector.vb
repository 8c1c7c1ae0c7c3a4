' Picks the WPF view for each tile view model by looking up the item's exact runtime type in a
' shared registry that maps view model types to view types, then wraps the view type it finds in a
' newly built DataTemplate. The shared constructor fills the registry with the default data-tile
' pairs before any shared member is first used, so later registrations through
' RegisterTileTemplateRelation or the exposed dictionary find the defaults already present. An
' item with no registered type, or whose template cannot be built, gets the UnknownTile resource
' instead.
Imports System.Collections.Concurrent
Imports System.Windows
Imports System.Windows.Controls

Namespace ComputerScreen.Classes
    Public Class TileTemplateSelector
        Inherits DataTemplateSelector

        ' Simple thread-safe key-ed dictionary to store unique templates
        ' this provides extensibility to multiple external modules so they can add templates at runtime
        ' important when you plan for dynamic loading of modules...
        Private Shared _viewModelViews As ConcurrentDictionary(Of Type, Type) = New ConcurrentDictionary(Of Type, Type)

        ''' <summary>
        ''' Exposes the live registry rather than a copy, so anything added or removed here changes
        ''' what SelectTemplate returns for later items.
        ''' </summary>
        Public Shared ReadOnly Property ViewModelViews As ConcurrentDictionary(Of Type, Type)
            Get
                Return _viewModelViews
            End Get
        End Property

        ''' <summary>
        ''' TryAdd leaves an existing key untouched, so a view model type listed twice keeps its
        ''' first view and raises no exception.
        ''' </summary>
        Shared Sub New()
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.AgentStatusDataTileViewModelNEW), GetType(Views.Tiles.Data.AgentStatusDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.AlertsDataTileViewModelNEW), GetType(Views.Tiles.Data.AlertsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.AntivirusDataTileViewModelNEW), GetType(Views.Tiles.Data.AntivirusDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.CommandsDataTileViewModel), GetType(Views.Tiles.Data.CommandsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.EffectivePolicyDataTileViewModel), GetType(Views.Tiles.Data.EffectivePolicyDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.ExtraDataFieldDataTileViewModel), GetType(Views.Tiles.Data.ExtraDataFieldDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.HardwareDataTileViewModel), GetType(Views.Tiles.Data.HardwareDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.LogsDataTileViewModel), GetType(Views.Tiles.Data.LogsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.MonitorsDataTileViewModel), GetType(Views.Tiles.Data.MonitorsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.NetworkDataTileViewModel), GetType(Views.Tiles.Data.NetworkDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.NetworkProbeDataTileViewModelNEW), GetType(Views.Tiles.Data.NetworkProbeDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.PatchingDataTileViewModel), GetType(Views.Tiles.Data.PatchingDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.ProcessesDataTileViewModel), GetType(Views.Tiles.Data.ProcessesDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.RolesDataTileViewModel), GetType(Views.Tiles.Data.RolesDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.ScriptsDataTileViewModel), GetType(Views.Tiles.Data.ScriptsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.SelfCollectionDataTileViewModel), GetType(Views.Tiles.Data.SelfCollectionDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.ServicesDataTileViewModel), GetType(Views.Tiles.Data.ServicesDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.ServicesDataTileViewModel), GetType(Views.Tiles.Data.ServicesDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.SoftwareDataTileViewModel), GetType(Views.Tiles.Data.SoftwareDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.StartupDataTileViewModel), GetType(Views.Tiles.Data.StartupDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.StorageDataTileViewModel), GetType(Views.Tiles.Data.StorageDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.SystemDataTileViewModel), GetType(Views.Tiles.Data.SystemDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.TicketsDataTileViewModel), GetType(Views.Tiles.Data.TicketsDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.PatchingDataTileViewModel), GetType(Views.Tiles.Data.PatchingDataTileNEW))
            _viewModelViews.TryAdd(GetType(ViewModels.Tiles.Data.LegacyPluginDataTileViewModel), GetType(Views.Tiles.Data.LegacyPluginDataTileNEW))

        End Sub


        ''' <summary>
        ''' TryAdd ignores a key that is already present, so this cannot replace a default pairing
        ''' or an earlier registration, and the first view type registered for a view model type
        ''' wins. The dictionary is concurrent, so modules may register from any thread.
        ''' </summary>
        Public Shared Sub RegisterTileTemplateRelation(ViewModelType As Type, ViewType As Type)
            _viewModelViews.TryAdd(ViewModelType, ViewType)
        End Sub

        Public Overrides Function SelectTemplate(item As Object, container As System.Windows.DependencyObject) As System.Windows.DataTemplate
            ' A FrameworkElement container and a non-null item are both needed, because the
            ' container resolves the UnknownTile fallback. Without them the call defers to the
            ' base selector, which returns Nothing.
            Dim uiElement = TryCast(container, FrameworkElement)
            If uiElement IsNot Nothing AndAlso item IsNot Nothing Then
                Dim template As DataTemplate
                Dim tileType As Type = Nothing
                ' The lookup matches item.GetType exactly, so a subclass of a registered view
                ' model finds nothing unless its own type is registered, and it falls back to
                ' UnknownTile.
                If _viewModelViews.TryGetValue(item.GetType, tileType) Then
                    Try
                        ' A template whose VisualTree is FrameworkElementFactory(tileType) creates
                        ' a new instance of the view type for each item it is applied to. Sealing
                        ' freezes the template so it cannot change after WPF receives it.
                        template = New DataTemplate() With {.VisualTree = New FrameworkElementFactory(tileType)}
                        template.Seal()
                    Catch ex As Exception
                        g_Logger.LogException(ex)
                        ' FindResource searches the container's resource tree and then the
                        ' application resources, and throws if UnknownTile is not found; TryCast
                        ' yields Nothing if the resource is not a DataTemplate.
                        template = TryCast(uiElement.FindResource("UnknownTile"), DataTemplate)
                    End Try
                Else
                    template = TryCast(uiElement.FindResource("UnknownTile"), DataTemplate)
                End If
                Return template
            Else
                Return MyBase.SelectTemplate(item, container)
            End If
        End Function
    End Class
End Namespace
