Imports IxbeDor.Classes.Constants

Namespace ComputerScreen.Classes.Enums
    ''' <summary>
    ''' The data tiles of the computer screen as audit ids: a maximized tile is audited with its
    ''' member's value and DisplayText. 0 is no member (a tile that is not found).
    ''' </summary>
    Public Module DataTiles
        Public Enum ComputerScreenDataTile
            <DisplayText("Legacy Plugin")> LegacyPlugin = 1
            <DisplayText("Generic Plugin")> GenericPlugin = 2
            <DisplayText("Agent Status")> AgentStatus = 3
            <DisplayText("Alerts")> Alerts = 4
            <DisplayText("Antivirus")> Antivirus = 5
            <DisplayText("Commands")> Commands = 6
            <DisplayText("Effective Policy")> EffectivePolicy = 7
            <DisplayText("Extra Data Fields")> ExtraDataFields = 8
            <DisplayText("Hardware")> Hardware = 9
            <DisplayText("Logs")> Logs = 10
            <DisplayText("Monitors")> Monitors = 11
            <DisplayText("Network Probe")> NetworkProbe = 12
            <DisplayText("Network")> Network = 13
            <DisplayText("Patching")> Patching = 14
            <DisplayText("Processes")> Processes = 15
            <DisplayText("Remote Backup")> RemoteBackup = 16
            <DisplayText("Roles")> Roles = 17
            <DisplayText("Scripts")> Scripts = 18
            <DisplayText("Self Collection")> SelfCollection = 19
            <DisplayText("Services")> Services = 20
            <DisplayText("Software")> Software = 21
            <DisplayText("Startup")> Startup = 22
            <DisplayText("System")> System = 23
            <DisplayText("Tickets")> Tickets = 24
            <DisplayText("Storage")> Storage = 25
        End Enum

        ''' <summary>
        ''' The core tiles by enum value: the Guid each tile view model reports (Guid property).
        ''' The plugin members have no entry.
        ''' </summary>
        Public ReadOnly DataTileEnumToGuidDict As New Dictionary(Of ComputerScreenDataTile, Guid) From {
            {ComputerScreenDataTile.AgentStatus, AgentStatusTileGUID},
            {ComputerScreenDataTile.Alerts, AlertsTileGUID},
            {ComputerScreenDataTile.Antivirus, AntivirusTileGUID},
            {ComputerScreenDataTile.Commands, CommandsTileGUID},
            {ComputerScreenDataTile.EffectivePolicy, EffectivePolicyTileGUID},
            {ComputerScreenDataTile.ExtraDataFields, ExtraDataFieldsTileGUID},
            {ComputerScreenDataTile.Hardware, HardwareTileGUID},
            {ComputerScreenDataTile.Logs, LogsTileGUID},
            {ComputerScreenDataTile.Monitors, MonitorsTileGUID},
            {ComputerScreenDataTile.NetworkProbe, NetworkProbeTileGUID},
            {ComputerScreenDataTile.Network, NetworkTileGUID},
            {ComputerScreenDataTile.Patching, PatchingTileGUID},
            {ComputerScreenDataTile.Processes, ProcessesTileGUID},
            {ComputerScreenDataTile.RemoteBackup, RemoteBackupTileGUID},
            {ComputerScreenDataTile.Roles, RolesTileGUID},
            {ComputerScreenDataTile.Scripts, ScriptsTileGUID},
            {ComputerScreenDataTile.SelfCollection, SelfCollectionTileGUID},
            {ComputerScreenDataTile.Services, ServicesTileGUID},
            {ComputerScreenDataTile.Software, SoftwareTileGUID},
            {ComputerScreenDataTile.Startup, StartupTileGUID},
            {ComputerScreenDataTile.System, SystemTileGUID},
            {ComputerScreenDataTile.Tickets, TicketsTileGUID},
            {ComputerScreenDataTile.Storage, StorageTileGUID}}

        ''' <summary>
        ''' The reverse of DataTileEnumToGuidDict: a core tile's Guid to its enum value.
        ''' </summary>
        Public ReadOnly DataTileCoreGuidToEnumDict As Dictionary(Of Guid, ComputerScreenDataTile) =
            DataTileEnumToGuidDict.ToDictionary(Function(pair) pair.Value, Function(pair) pair.Key)
    End Module
End Namespace
