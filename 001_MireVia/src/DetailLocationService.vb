''' <summary>
''' A service applied to one location, with its quantity.
''' </summary>
Public Class DetailLocationService
    Inherits DetailManagedService
    Public Property LocationID As Integer
    Public Property LocationName As String = ""
End Class
