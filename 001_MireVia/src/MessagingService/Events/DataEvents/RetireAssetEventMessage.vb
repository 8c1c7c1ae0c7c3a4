' Message saying that a computer or asset with a given id was retired, restored, deleted or
' refreshed. Type, action and id are all required and fixed at construction.
Namespace MessagingService.Events.DataEvents
  Public Class RetireAssetEventMessage
    Inherits EventMessageBase
    Private _type As AssetType
    Private _action As ActionType
    Private _id As Integer

    ''' <summary>
    ''' Action values combine freely with either AssetType. Nothing here limits Refresh to
    ''' computers, for example.
    ''' </summary>
    Public Enum ActionType
      Retire
      Restore
      Delete
      Refresh
    End Enum
    Public Enum AssetType
      Computer
      Asset
    End Enum

    Public Sub New(type As AssetType, action As ActionType, id As Integer)
      MyBase.new()
      _type = type
      _action = action
      _id = id
    End Sub

    Public ReadOnly Property Type As AssetType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property Action As ActionType
      Get
        Return _action
      End Get
    End Property

    Public ReadOnly Property Id As Integer
      Get
        Return _id
      End Get
    End Property

  End Class
End Namespace
