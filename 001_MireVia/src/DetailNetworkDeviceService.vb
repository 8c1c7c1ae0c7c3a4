''' <summary>
''' A network device reached by a service.
''' </summary>
Public Class DetailNetworkDeviceService
    Inherits DetailManagedService
    Public Property NetworkDeviceID As Integer
    Public Property NetworkDeviceName As String = ""
End Class
