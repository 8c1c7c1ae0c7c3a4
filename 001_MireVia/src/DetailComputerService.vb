''' <summary>
''' A computer reached by a service (through a group, limited to the group's search).
''' </summary>
Public Class DetailComputerService
    Inherits DetailManagedService
    Public Property ComputerID As Integer
    Public Property ComputerName As String = ""
End Class
