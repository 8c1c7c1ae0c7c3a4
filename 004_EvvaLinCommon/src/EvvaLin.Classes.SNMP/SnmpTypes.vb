Namespace EvvaLin.Classes.SNMP
    ''' <summary>
    ''' One of the SNMP protocol versions a network device answers (the network device window keeps
    ''' the list); the window reads none of its members yet.
    ''' </summary>
    Public Class Selector
    End Class

    ''' <summary>
    ''' The custom data fields of an SNMP collection template, kept per template report name by
    ''' the network device window; the window reads none of its members yet.
    ''' </summary>
    Public Class TemplateCustomDataInformation
    End Class
End Namespace
