' Message identifying a network device by its id, location id and client id, with an optional list
' of PropertyName values saying which device fields changed.
Imports System.Collections.Generic

Namespace MessagingService.Events.DataEvents
  Public Class ModifyNetworkDeviceEventMessage
    Inherits EventMessageBase
    Public Enum PropertyName
      Name
      ModelName
      Manufacturer
      AssetDate
      Client
      ClientId
      Location
      LocationId
      Type
      IpAddress
      Description
      Flags
      Uptime
      LastContact
      Alert
      AlertMessage
      Status
      DataIn
      DataOut
      MacAddress
    End Enum

    Private _propertyChangedList As List(Of PropertyName)
    Private _deviceId As Integer
    Private _locationId As Integer
    Private _clientId As Integer

    ''' <summary>
    ''' All three ids are required here, unlike the optional ids of the contact and group messages.
    ''' </summary>
    Public Sub New(deviceId As Integer, locationId As Integer, clientId As Integer, Optional propertyChangedList As List(Of PropertyName) = Nothing)
      MyBase.new()
      _deviceId = deviceId
      _locationId = locationId
      _clientId = clientId
      ' An omitted list leaves PropertyChangedList as Nothing rather than empty, so receivers must
      ' test for Nothing. A list that is passed is stored by reference, so later changes made by
      ' the sender show through.
      If propertyChangedList IsNot Nothing Then _propertyChangedList = propertyChangedList
    End Sub

    Public ReadOnly Property PropertyChangedList As List(Of PropertyName)
      Get
        Return _propertyChangedList
      End Get
    End Property

    Public ReadOnly Property DeviceId As Integer
      Get
        Return _deviceId
      End Get
    End Property

    Public ReadOnly Property LocationId As Integer
      Get
        Return _locationId
      End Get
    End Property

    Public ReadOnly Property ClientId As Integer
      Get
        Return _clientId
      End Get
    End Property
  End Class
End Namespace
