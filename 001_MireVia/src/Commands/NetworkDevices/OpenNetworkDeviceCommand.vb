Imports MireVia.Commands
Imports MireVia.ControlCenter
Imports IxbeDor.Classes.Constants
Imports EvvaLin.Models

Namespace Commands.NetworkDevices
    Partial Public Class OpenNetworkDeviceCommand
        Inherits CommandBase

        Public Sub New(windowOpener As IOpenWindow)
            _windowOpener = windowOpener
        End Sub

#Region "Properties"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Network Device Open Open"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return OpenNetworkDeviceCommandGuid
            End Get
        End Property
#End Region

#Region "Methods"

#Region "Virtual Methods"

        ''' <summary>
        ''' Accepts a positive Integer id, a NetworkDevice, or a collection of them. For a
        ''' collection, only the first item is checked, and an empty one gives False.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False
            Dim target = parameter

            If TypeOf target Is Integer Then
                Return DirectCast(target, Integer) > 0
            ElseIf TypeOf target Is NetworkDevice Then
                Dim deviceId = -1
                Return Integer.TryParse(DirectCast(target, NetworkDevice).Id, deviceId) AndAlso deviceId > 0
            ElseIf TypeOf target Is IEnumerable(Of NetworkDevice) Then
                Dim networkDevices = DirectCast(target, IEnumerable(Of NetworkDevice))

                Dim deviceId = -1
                For Each d In networkDevices
                    If Not Integer.TryParse(d.Id, deviceId) OrElse deviceId < 1 Then
                        Return False
                    End If
                    Return True
                Next
                Return False
            Else
                Return False
            End If
        End Function
#End Region

        ''' <summary>
        ''' One window is opened per device. Device Ids go through Convert.ToInt32, so they must be
        ''' numeric.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                OpenNetworkDevice(DirectCast(parameter, Integer))
            ElseIf TypeOf parameter Is NetworkDevice Then
                OpenNetworkDevice(Convert.ToInt32(DirectCast(parameter, NetworkDevice).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of NetworkDevice) Then
                For Each device As NetworkDevice In DirectCast(parameter, IEnumerable(Of NetworkDevice))
                    OpenNetworkDevice(Convert.ToInt32(device.Id))
                Next
            End If
        End Sub

        Private Sub OpenNetworkDevice(deviceId As Integer)
            ' The form always opens on its Main tab.
            _windowOpener.NetworkDeviceForm(deviceId, 0, frmNetDevice.NetworkDeviceTabPages.Main)
        End Sub

#End Region

    End Class
End Namespace
