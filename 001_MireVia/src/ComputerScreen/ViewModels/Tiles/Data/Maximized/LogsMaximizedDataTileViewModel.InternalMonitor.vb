Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    ''' <summary>
    ''' Which kind of monitor the logs tile's create-monitor command makes from the selected
    ''' events (its command parameter): an event monitor on the computer, or an internal monitor
    ''' over the events of all computers.
    ''' </summary>
    Public Enum InternalMonitor
        ComputerEvents = 0
        InternalEvents = 1
    End Enum

End Namespace
