Namespace Commands.RemoteConnections
    Partial Public MustInherit Class ActiveTunnelCommandBase
        ''' <summary>The tunnel manager of the remote connection, set by the tunnel manager constructors.</summary>
        Private _tunnelManager As Global.MireVia.RemoteConnections.Tunnels.Interfaces.ITunnelManager
    End Class
End Namespace

Namespace Commands.User
    Partial Public Class CopyUserCommand
        ''' <summary>The models CanExecute accepts, by model type.</summary>
        Private _acceptableUserModels As Dictionary(Of CommandHelpers.ModelType, Boolean)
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

Namespace Commands.NetworkDevices
    Partial Public Class IgnoreNetworkDeviceCommandBase
        ''' <summary>
        ''' The probe computer of the network device's location (locations.ProbeID); 0 when the
        ''' device or its location is not found.
        ''' </summary>
        Private Function GetProbeIDFromNetworkDevice(deviceId As Integer) As Integer
            Dim q As New EvvaLin.Interfaces.ParameterizedQuery With {
                .Query = "SELECT l.ProbeID FROM networkdevices d JOIN locations l ON l.LocationID = d.LocationID WHERE d.DeviceID = @device;"
            }
            q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@device", deviceId.ToString()))
            Dim probeId As Integer
            Return If(Integer.TryParse(If(_db, objdbCMD).ParameterizedScalar(q, "0"), probeId), probeId, 0)
        End Function
    End Class
End Namespace
