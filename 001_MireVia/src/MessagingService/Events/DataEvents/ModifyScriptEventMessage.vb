' Message describing a change to a script: its id, the action, an optional list of changed
' properties and a folder id. Four writable flags say whether the script is a computer, mobile,
' network device or contact script. The constructor never sets those flags, so they stay False
' unless the sender assigns them afterwards. A separate unknown-type flag is fixed at
' construction.
Imports System.Collections.Generic

Namespace MessagingService.Events.DataEvents
  Public Class ModifyScriptEventMessage
    Inherits EventMessageBase
    Private _type As ActionType
    Private _scriptId As Integer
    Private _propertyChangedList As List(Of ScriptPropertyName)
    Private _IsComputerScript As Boolean
    Private _IsMobileScript As Boolean
    Private _IsNetworkDeviceScript As Boolean
    Private _IsContactScript As Boolean
    Private _FolderId As Integer
    ''' <summary>
    ''' Defaults to True through the constructor. A sender that omits the argument therefore marks
    ''' the type as unknown, even if it later sets one of the four type flags.
    ''' </summary>
    Private _isUnknownScriptType As Boolean

    Public Property IsComputerScript As Boolean
      Get
        Return _IsComputerScript
      End Get
      Set(value As Boolean)
        _IsComputerScript = value
      End Set
    End Property

    Public Property IsMobileScript As Boolean
      Get
        Return _IsMobileScript
      End Get
      Set(value As Boolean)
        _IsMobileScript = value
      End Set
    End Property

    Public Property IsNetworkDeviceScript As Boolean
      Get
        Return _IsNetworkDeviceScript
      End Get
      Set(value As Boolean)
        _IsNetworkDeviceScript = value
      End Set
    End Property

    Public Property IsContactScript As Boolean
      Get
        Return _IsContactScript
      End Get
      Set(value As Boolean)
        _IsContactScript = value
      End Set
    End Property

    Public Property FolderId As Integer
      Get
        Return _FolderId
      End Get
      Set(value As Integer)
        _FolderId = value
      End Set
    End Property

    Public ReadOnly Property IsUnknownScriptType As Boolean
      Get
        Return _isUnknownScriptType
      End Get
    End Property

    Public Enum ActionType
      Add
      Delete
      Update
      Rename
      MoveStatus
    End Enum

    Public Enum ScriptPropertyName
      ScriptName
      FolderId
      ScriptNotes
      Permissions
      EditPermission
      ComputerScript
      LocationScript
      MaintenanceScript
      FunctionScript
      LicenseData
      ScriptData
      ScriptVersion
      ScriptGuid
      ScriptFlags
      Parameters
      LastUser
      LastDate
    End Enum

    Public Sub New(scriptId As Integer, type As ActionType, Optional isUnknownScriptType As Boolean = True, Optional propertyChangedList As List(Of ScriptPropertyName) = Nothing, Optional currentFolderId As Integer = 0)
      MyBase.new()
      _scriptId = scriptId
      _type = type
      ' Without a list, the field stays Nothing, so PropertyChangedList returns Nothing rather
      ' than an empty list.
      If propertyChangedList IsNot Nothing Then _propertyChangedList = propertyChangedList
      _isUnknownScriptType = isUnknownScriptType
      ' Goes through the public setter, so FolderId starts at currentFolderId (0 when omitted).
      ' Unlike ScriptId and Type, it can still be changed by the sender later.
      FolderId = currentFolderId
    End Sub

    Public ReadOnly Property Type As ActionType
      Get
        Return _type
      End Get
    End Property

    Public ReadOnly Property ScriptId As Integer
      Get
        Return _scriptId
      End Get
    End Property

    Public ReadOnly Property PropertyChangedList As List(Of ScriptPropertyName)
      Get
        Return _propertyChangedList
      End Get
    End Property
  End Class
End Namespace
