Namespace ComputerScreen.ViewModels
''' <summary>
''' A row of the probe's found devices, from the device the probe stored.
''' </summary>
Partial Public Class FoundDeviceViewModel

    Public Sub New(device As EvvaLin.Data.Access.Models.FoundDevice)
        Id = device.Id
        IpAddress = device.IpAddress
        LastUpdated = device.LastUpdate
    End Sub

End Class
End Namespace
