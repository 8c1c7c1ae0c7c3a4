' Records a device found on the network by id and IP address, along with the time it was last
' updated.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class FoundDeviceViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Property Id As Integer

    Public Property IpAddress As String

    Public Property LastUpdated As DateTime

#End Region

End Class
End Namespace
