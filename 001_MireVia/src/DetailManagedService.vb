''' <summary>
''' One service row under a location, contact or service (the grids' detail levels).
''' </summary>
Public Class DetailManagedService
    Public Property ServiceDefinitionID As Integer
    Public Property ServiceDefinitionGUID As Guid
    Public Property ServiceName As String = ""
    Public Property SKU As String = ""
    Public Property Description As String = ""
    Public Property Count As Integer
    Public Property Type As EvvaLinCommon.ManagedConstants.ManagedTypeFlags
    Public Property GroupID As Integer
    Public Property GroupName As String = ""

    Public ReadOnly Property TypeName As String
        Get
            Return Type.ToString()
        End Get
    End Property
End Class
