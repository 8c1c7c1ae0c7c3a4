' Caches the minimized, normal and maximized content templates of each default data-tile view,
' keyed by the view model type that the view is paired with, so a lookup in Mappings yields a
' tile's three templates. RegisterDefaultMappings builds one instance of each view and passes it
' to a TileToWrapper overload. That overload copies the view's three templates and class name into
' a new wrapper, which is then added under the view model type. Wrappers can only be created
' inside this class, because the constructor is private and Name has a private setter.
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports IxbeDor

Namespace ComputerScreen.Classes

    Public NotInheritable Class TileWrapper

        Private Shared _minimizedPropInfo As PropertyInfo = GetType(IxbeDor.Classes.CustomTile).GetProperty("MinimizedContentTemplate", BindingFlags.Instance Or BindingFlags.Public)
        ''' <summary>
        ''' DO NOT modify anything in this collection. If you absolutely feel you must do this, you're an idiot.
        ''' </summary>
        Public Shared ReadOnly Mappings As Dictionary(Of Type, TileWrapper) = New Dictionary(Of Type, TileWrapper)

        ''' <summary>
        ''' The three template properties refer to the same DataTemplate objects the source view
        ''' exposed when it was wrapped, or to Nothing where that view had none.
        ''' </summary>
        Public Property MinimizedDataTemplate As DataTemplate

        Public Property NormalDataTemplate As DataTemplate

        Public Property MaximizedDataTemplate As DataTemplate
        Private _name As String

        ''' <summary>
        ''' Holds the view's runtime class name, for example AgentStatusDataTileNEW for the agent
        ''' status view, not the view model type used as the key.
        ''' </summary>
        Public Property Name As String
            Get
                Return _name
            End Get

            Private Set(value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' Private, so a wrapper can only be created through TileToWrapper.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Call this once, because Dictionary.Add throws ArgumentException for a key that is
        ''' already present, so a second call fails on its first entry. All views are constructed
        ''' before the first Add, so an exception from any view constructor leaves Mappings
        ''' unchanged.
        ''' </summary>
        Public Shared Sub RegisterDefaultMappings()
            Dim agentStatusDataTile As New Views.Tiles.Data.AgentStatusDataTileNEW()
            Dim antivirusDataTile As New Views.Tiles.Data.AntivirusDataTileNEW()
            Dim alertsDataTile As New Views.Tiles.Data.AlertsDataTileNEW()
            Dim commandsDataTile As New Views.Tiles.Data.CommandsDataTileNEW()
            Dim effectivePolicyDataTile As New Views.Tiles.Data.EffectivePolicyDataTileNEW()
            Dim rolesDataTile As New Views.Tiles.Data.RolesDataTileNEW()
            Dim extraDataFieldDataTile As New Views.Tiles.Data.ExtraDataFieldDataTileNEW()
            Dim hardwareDataTile As New Views.Tiles.Data.HardwareDataTileNEW()
            Dim logsDataTileNEW As New Views.Tiles.Data.LogsDataTileNEW()
            Dim monitorsDataTile As New Views.Tiles.Data.MonitorsDataTileNEW()
            Dim networkDataTile As New Views.Tiles.Data.NetworkDataTileNEW()
            Dim networkProbeDataTile As New Views.Tiles.Data.NetworkProbeDataTileNEW()
            Dim patchingDataTile As New Views.Tiles.Data.PatchingDataTileNEW()
            Dim processesDataTile As New Views.Tiles.Data.ProcessesDataTileNEW()
            Dim redirectorsDataTile As New Views.Tiles.Data.RedirectorsDataTileNEW()
            Dim scriptsDataTile As New Views.Tiles.Data.ScriptsDataTileNEW()
            Dim selfCollectionDataTile As New Views.Tiles.Data.SelfCollectionDataTileNEW()
            Dim servicesDataTile As New Views.Tiles.Data.ServicesDataTileNEW()
            Dim softwareDataTile As New Views.Tiles.Data.SoftwareDataTileNEW()
            Dim startupDataTile As New Views.Tiles.Data.StartupDataTileNEW()
            Dim storageDataTile As New Views.Tiles.Data.StorageDataTileNEW()
            Dim systemDataTile As New Views.Tiles.Data.SystemDataTileNEW()
            Dim ticketsDataTile As New Views.Tiles.Data.TicketsDataTileNEW()
            Dim legacyPluginDataTile As New Views.Tiles.Data.LegacyPluginDataTileNEW()

            ' The keys and views match the default pairs registered in TileTemplateSelector, so a
            ' tile added there also needs an entry here if its templates are to be found through
            ' Mappings.
            Mappings.Add(GetType(ViewModels.Tiles.Data.AgentStatusDataTileViewModelNEW), TileToWrapper(agentStatusDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.AntivirusDataTileViewModelNEW), TileToWrapper(antivirusDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.AlertsDataTileViewModelNEW), TileToWrapper(alertsDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.CommandsDataTileViewModel), TileToWrapper(commandsDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.EffectivePolicyDataTileViewModel), TileToWrapper(effectivePolicyDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.RolesDataTileViewModel), TileToWrapper(rolesDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.ExtraDataFieldDataTileViewModel), TileToWrapper(extraDataFieldDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.HardwareDataTileViewModel), TileToWrapper(hardwareDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.LogsDataTileViewModel), TileToWrapper(logsDataTileNEW))
            Mappings.Add(GetType(ViewModels.Tiles.Data.MonitorsDataTileViewModel), TileToWrapper(monitorsDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.NetworkDataTileViewModel), TileToWrapper(networkDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.NetworkProbeDataTileViewModelNEW), TileToWrapper(networkProbeDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.PatchingDataTileViewModel), TileToWrapper(patchingDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.ProcessesDataTileViewModel), TileToWrapper(processesDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.ScriptsDataTileViewModel), TileToWrapper(scriptsDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.SelfCollectionDataTileViewModel), TileToWrapper(selfCollectionDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.ServicesDataTileViewModel), TileToWrapper(servicesDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.SoftwareDataTileViewModel), TileToWrapper(softwareDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.StartupDataTileViewModel), TileToWrapper(startupDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.StorageDataTileViewModel), TileToWrapper(storageDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.SystemDataTileViewModel), TileToWrapper(systemDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.TicketsDataTileViewModel), TileToWrapper(ticketsDataTile))
            Mappings.Add(GetType(ViewModels.Tiles.Data.LegacyPluginDataTileViewModel), TileToWrapper(legacyPluginDataTile))
        End Sub

        ''' <summary>
        ''' Overload resolution uses the compile-time type of the argument; for a CustomTile this
        ''' overload takes ContentTemplate as the normal template.
        ''' </summary>
        Private Shared Function TileToWrapper(tile As IxbeDor.Classes.CustomTile) As TileWrapper
            Return New TileWrapper() With {.MinimizedDataTemplate = tile.MinimizedContentTemplate, .NormalDataTemplate = tile.ContentTemplate, .MaximizedDataTemplate = tile.MaximizedContentTemplate, .Name = tile.GetType.Name}
        End Function

        ''' <summary>
        ''' For an IDataTileView, NormalContentTemplate supplies the normal template, and the
        ''' minimized and maximized templates are read as in the CustomTile overload.
        ''' </summary>
        Private Shared Function TileToWrapper(tile As IxbeDor.Integrations.Interfaces.IDataTileView) As TileWrapper
            Return New TileWrapper() With {.MinimizedDataTemplate = tile.MinimizedContentTemplate, .MaximizedDataTemplate = tile.MaximizedContentTemplate, .NormalDataTemplate = tile.NormalContentTemplate, .Name = tile.GetType.Name}
        End Function

    End Class
End Namespace
