' Pairs a network device's name with its IP address as public fields rather than properties;
' ToString shows only the name.
Imports IxbeDor

Namespace ComputerScreen.ViewModels
Public Class LightweightNetworkDeviceViewModel
    Inherits ViewModelBase

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Properties "

    Public Name As String

    Public IpAddress As String

#End Region

    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

End Class
End Namespace
