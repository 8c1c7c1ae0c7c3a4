''' <summary>
''' One application of a service definition to a target (row of managedservicexref): a client,
''' location or group, with a quantity and, for groups, the search the members are limited to.
''' </summary>
Public Class ManagedServiceXRef
    Public Property ServiceDefinitionID As Integer
    Public Property SearchID As Integer
    Public Property ApplyCount As Integer
    Public Property TargetID As Integer
    Public Property TargetTypeFlags As EvvaLinCommon.ManagedConstants.ManagedTypeFlags
End Class
