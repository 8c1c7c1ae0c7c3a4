''' <summary>
''' A managed service definition of the catalog (table managedservicedefinitions): the product a
''' client, location or group is billed for. MasterServiceDefinition (catalog/group rows) and
''' MasterService (a definition as applied to one client) derive from it.
''' </summary>
Public Class ManagedServiceDefinition

    Public Property ServiceDefinitionID As Integer
    Public Property ServiceDefinitionGuid As Guid = Guid.Empty
    Public Property SKU As String = ""
    Public Property Name As String = ""
    Public Property Description As String = ""
    Public Property ServiceType As EvvaLinCommon.ManagedConstants.ManagedTypeFlags
    ''' <summary>
    ''' Quantity applied (or the number of targets the service reaches).
    ''' </summary>
    Public Property Count As Integer

    ''' <summary>
    ''' The type as text, for the grids' type columns.
    ''' </summary>
    Public ReadOnly Property ServiceTypeName As String
        Get
            Return ServiceType.ToString()
        End Get
    End Property

    Public ReadOnly Property TypeName As String
        Get
            Return ServiceType.ToString()
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the definition fields of another definition.
    ''' </summary>
    Public Sub New(source As ManagedServiceDefinition)
        If source Is Nothing Then Return
        ServiceDefinitionID = source.ServiceDefinitionID
        ServiceDefinitionGuid = source.ServiceDefinitionGuid
        SKU = source.SKU
        Name = source.Name
        Description = source.Description
        ServiceType = source.ServiceType
        Count = source.Count
    End Sub

    ''' <summary>
    ''' Fills the definition fields from a row of managedservicedefinitions.
    ''' </summary>
    Friend Sub PopulateDefinition(row As DataRow)
        ServiceDefinitionID = CInt(row("ServiceDefinitionID"))
        Dim g As Guid
        If Guid.TryParse(CStr(If(IsDBNull(row("ServiceDefinitionGuid")), "", row("ServiceDefinitionGuid"))), g) Then ServiceDefinitionGuid = g
        SKU = CStr(If(IsDBNull(row("SKU")), "", row("SKU")))
        Name = CStr(If(IsDBNull(row("Name")), "", row("Name")))
        Description = CStr(If(IsDBNull(row("Description")), "", row("Description")))
        ServiceType = CType(CInt(row("ServiceType")), EvvaLinCommon.ManagedConstants.ManagedTypeFlags)
    End Sub

End Class
