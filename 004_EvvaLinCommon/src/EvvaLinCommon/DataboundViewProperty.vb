Namespace EvvaLinCommon
    ''' <summary>
    ''' Marks a property of a data tile view model as bound to the view; DependentType names the
    ''' model whose data it shows (Nothing when it is the tile's own state).
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=False, Inherited:=False)>
    Public Class DataboundViewPropertyAttribute
        Inherits Attribute

        Public Sub New()
        End Sub

        Public Sub New(dependentType As Type)
            Me.DependentType = dependentType
        End Sub

        Public ReadOnly Property DependentType As Type
    End Class
End Namespace

Namespace EvvaLinCommands.ProbeCommands
    ''' <summary>
    ''' SNMP value types by their ASN.1 tag, as the probe's get/set OID commands carry them.
    ''' </summary>
    Public Enum SNMPObjectTypes
        otInteger = 2
        otOctetString = 4
        otNull = 5
        otObjectID = 6
        otIPAddress = 64
        otCounter32 = 65
        otGauge32 = 66
        otUnsignedInteger32 = 66
        otTimeTicks = 67
        otOpaque = 68
        otNSAP = 69
        otCounter64 = 70
    End Enum
End Namespace
