Namespace Classes.Constants
    ''' <summary>
    ''' The group a data tile is listed under in the workspace editor.
    ''' </summary>
    Public Enum DataTileCategory
        None
        Common
        System
        Device
        Assets
        Network
        Security
        Windows
        Operations
        Monitoring
        Monitors
        Automation
        Tickets
        Plugin
        Additional
    End Enum

    ''' <summary>
    ''' What a data tile shows, which decides how the computer screen treats it (plugin tiles are
    ''' hosted apart).
    ''' </summary>
    Public Enum DataTileType
        Informational
        Status
        Data
        Chart
        Storage
        View
        Plugin
        LegacyPlugin
    End Enum

    ''' <summary>
    ''' Which of its three views a data tile shows; Idle is a tile that is not shown at all.
    ''' </summary>
    Public Enum DataTileState
        Idle
        Minimized
        Normal
        Maximized
    End Enum
End Namespace
