' Two commands that each hand ValidationCommand a confirmation function from CommandDialogs
' together with a base command built from the same data-access object.
Imports IxbeDor.Classes
Namespace Commands.NetworkDevices
    Public Class DeleteNetworkDeviceCommand
        Inherits ValidationCommand

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(AddressOf CommandDialogs.DeleteNetworkDevice, New DeleteNetworkDeviceCommandBase(dal))
        End Sub

    End Class

    Public Class IgnoreNetworkDeviceCommand
        Inherits ValidationCommand

        Public Sub New(dal As IControlCenterDAL)
            MyBase.New(AddressOf CommandDialogs.IgnoreSelectedDevices, New IgnoreNetworkDeviceCommandBase(dal))
        End Sub
    End Class

End Namespace
