' Compares two network probe command messages on their command, probe id and parameters, and
' builds a matching hash by XOR of those three fields' hash codes, so messages that compare equal
' also hash alike.
Namespace MessagingService.NetworkProbeCommands
Class NetworkProbeCommandMessageEqualityComparer
    Public Shared Function [Equals](ByVal x As INetworkProbeCommandMessage, ByVal y As INetworkProbeCommandMessage) As Boolean
        Return x.NetworkProbeCommand = y.NetworkProbeCommand AndAlso x.ProbeId = y.ProbeId AndAlso x.Parameters = y.Parameters
    End Function

    Public Shared Function GetHashCode(ByVal obj As INetworkProbeCommandMessage) As Integer
        Return obj.NetworkProbeCommand.GetHashCode() Xor obj.ProbeId.GetHashCode() Xor obj.Parameters.GetHashCode()
    End Function
End Class
End Namespace
