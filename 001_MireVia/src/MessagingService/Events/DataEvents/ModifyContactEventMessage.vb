' Message describing an add, delete or update of a contact. It holds the contact id plus optional
' client, location and computer ids, all fixed at construction.
Namespace MessagingService.Events.DataEvents
  Public Class ModifyContactEventMessage
    Inherits EventMessageBase
    Private _type As ActionType
    Private _contactId As Integer
    Private _clientId As Integer
    Private _locationId As Integer
    Private _computerId As Integer

    Public Enum ActionType
      Add
      Delete
      Update
      None
    End Enum

    ''' <summary>
    ''' Only type and contactId are required. The three optional ids default to 0, so an omitted id
    ''' cannot be told apart from an explicit 0.
    ''' </summary>
    Public Sub New(type As ActionType, contactId As Integer, Optional clientId As Integer = 0, Optional locationId As Integer = 0, Optional computerId As Integer = 0)
      MyBase.new()
      _type = type
      _contactId = contactId
      _clientId = clientId
      _locationId = locationId
      _computerId = computerId
    End Sub

    Public ReadOnly Property Type As ActionType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property ContactId As Integer
      Get
        Return _contactId
      End Get
    End Property

    Public ReadOnly Property ClientId As Integer
      Get
        Return _clientId
      End Get
    End Property

    Public ReadOnly Property LocationId As Integer
      Get
        Return _locationId
      End Get
    End Property

    Public ReadOnly Property ComputerId As Integer
      Get
        Return _computerId
      End Get
    End Property

  End Class
End Namespace
