' Carries one computer's identity, contact, SNMP and activity values as plain settable properties
' with no logic, so any validation or defaults belong to whatever fills them.
Imports EvvaLinCommon

Namespace Classes
Public Class GeneralComputerInfo
    Public Property ComputerId As Int32
    Public Property ComputerName As String
    Public Property ComputerDomain As String
    Public Property ComputerClient As String
    Public Property ComputerLocation As String
    Public Property ComputerContact As String
    Public Property ComputerUpTime As Int64
    Public Property ComputerLastUser As String
    Public Property ComputerIdleTime As Int32
    Public Property ComputerSnmpCommunityString As String
    Public Property ComputerSnmpCollectionTemplate As Int32
    ''' <summary>
    ''' This is the only member typed from the imported EvvaLinCommon namespace, which is what the
    ''' Imports line supports.
    ''' </summary>
    Public Property agentFlags As ManagedEnums.AgentFlags
End Class
End Namespace
