' Message naming the kind of item imported and, optionally, its id. The constructor also calls the
' inherited FullTreeRefresh with Nothing before it returns.
Namespace MessagingService.Events.DataEvents
  Public Class ImportEventMessage
    Inherits EventMessageBase
    Private _type As ImportType
    Private _id As Integer


    Public Enum ImportType
      Group
      Monitor
      Script
      Tool
      CustomMenu
      CustomCommand
      Client
      Contact
      PackedScript
      Search
    End Enum

    ''' <summary>
    ''' When id is omitted, the Id property reads 0.
    ''' </summary>
    Sub New(type As ImportType, Optional id As Integer = 0)
      MyBase.New()

      _type = type
      _id = id

      FullTreeRefresh(Nothing)
    End Sub

    Public ReadOnly Property Type As ImportType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property Id As Integer
      Get
        Return _id
      End Get
    End Property
  End Class
End Namespace
