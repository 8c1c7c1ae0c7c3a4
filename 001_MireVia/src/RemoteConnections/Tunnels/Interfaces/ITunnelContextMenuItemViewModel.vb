' Context menu item for tunnels that also exposes a string-keyed dictionary of data points.
Imports IxbeDor.Interfaces
Imports System.Windows.Controls
Imports System.Drawing

Namespace RemoteConnections.Tunnels.Interfaces
Public Interface ITunnelContextMenuItemViewModel
    Inherits IContextMenuItem


#Region " Properties "
    ReadOnly Property DataPoints As IDictionary(Of String, String)
#End Region

End Interface
End Namespace
