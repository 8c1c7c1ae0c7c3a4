' Message describing an add, delete or update of a group, with an optional group id and an
' optional list of the group properties that changed.
Imports System.Collections.Generic

Namespace MessagingService.Events.DataEvents
  Public Class ModifyGroupEventMessage
    Inherits EventMessageBase
    Private _type As ActionType
    Private _groupId As Integer
    Private _propertyChangedList As List(Of PropertyName)

    Public Enum PropertyName
      ParentId
      Parents
      Children
      Depth
      Name
      FullName
      Permissions
      Template
      AutoJoinScript
      Master
      LimitToParent
      Control
      ControlId
      Notes
      MaintenanceId
      MaintWindowApplied
      GroupType
      Priority
      Guid
      AssetId
      NetworkPermissions
      NetworkJoin
      NetworkJoinOptions
      ContactPermissions
      ContactJoin
      ContactJoinOptions
    End Enum

    Public Enum ActionType
      Add
      Delete
      Update
      ''' <summary>
      ''' Create has the same underlying value as Add, so the two compare equal and a receiver
      ''' cannot tell which name the sender used.
      ''' </summary>
      Create = Add
    End Enum

    Public Sub New(type As ActionType, Optional groupId As Integer = 0, Optional propertyChangedList As List(Of PropertyName) = Nothing)
      MyBase.new()
      _type = type
      _groupId = groupId
      ' When no list is passed, the field stays Nothing, so PropertyChangedList returns Nothing
      ' rather than an empty list. A list that is passed is kept by reference.
      If propertyChangedList IsNot Nothing Then _propertyChangedList = propertyChangedList
    End Sub

    Public ReadOnly Property Type As ActionType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property LocationId As Integer
      Get
        Return _groupId
      End Get
    End Property

    Public ReadOnly Property PropertyChangedList As List(Of PropertyName)
      Get
        Return _propertyChangedList
      End Get
    End Property
  End Class
End Namespace
