''' <summary>
''' A contact reached by a service.
''' </summary>
Public Class DetailContactService
    Inherits DetailManagedService
    Public Property ContactID As Integer
    Public Property FirstName As String = ""
    Public Property LastName As String = ""
    Public Property Email As String = ""
End Class
