Namespace Commands.RemoteConnections
    Partial Public MustInherit Class ActiveTunnelCommandBase
        ''' <summary>The tunnel manager of the remote connection, set by the tunnel manager constructors.</summary>
        Private _tunnelManager As Global.MireVia.RemoteConnections.Tunnels.Interfaces.ITunnelManager
    End Class
End Namespace

Namespace Commands.User
    Partial Public Class CopyUserCommand
        ''' <summary>The models CanExecute accepts, by model type.</summary>
        Private _accpetableModels As Dictionary(Of CommandHelpers.ModelType, Boolean)
    End Class
End Namespace

Namespace Commands.CustomCommands
    Partial Public Class CustomCommandCommandWrapper
        ''' <summary>The custom command this wrapper runs.</summary>
        Private ReadOnly _commandId As Integer
        ''' <summary>Runs the custom command on the computer ids the wrapper collects.</summary>
        Private ReadOnly _baseCommand As CustomCommandCommand
    End Class
End Namespace

Namespace Commands.Computer.Inventory
    Partial Public Class ResendEverythingCommand
        ''' <summary>The agent commands the bundle sends to searches, clients, locations and groups, in order.</summary>
        Private CommandListing As EvvaLinCommon.ManagedEnums.RemoteCommandIDs()
    End Class
End Namespace

Namespace Commands.Computer.Open
    Partial Public Class ComputerOpenWindowCommand
        ''' <summary>True opens the computer in a new computer screen rather than the current one.</summary>
        Protected InNewScreen As Boolean
    End Class
End Namespace
