' Plain property bag for one collected object: its id, name and raw value string, running figures
' (average, count, min, max, last value), an SNMP value type and the last update time.
Imports EvvaLinCommon

Namespace ComputerScreen.ViewModels
Public Class SelfCollectionObjectViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property ObjectID As String
    Public Property Name As String
    Public Property Value As String
    Public Property Average As Double
    Public Property Count As Integer
    Public Property Min As Double
    Public Property Max As Double
    Public Property LastValue As Double
    Public Property ValueType As ManagedEnums.SnmpValueType
    Public Property LastUpdate As DateTime

End Class
End Namespace
