Imports System.ComponentModel.DataAnnotations

Namespace Models
  ''' <summary>
  ''' A program the agent found starting with Windows on a computer (table autostartup).
  ''' </summary>
  <Table("AutoStartup")>
  Public Class AutoStartup
    <Key()>
    Public Property AutoStartID As Integer
    Public Property ComputerID As Integer
  End Class

  ''' <summary>
  ''' A service name that automatic service monitoring leaves alone.
  ''' </summary>
  <Table("AutoServicesBlacklist")>
  Public Class AutoServiceBlackList
    <Key()>
    Public Property ServiceID As Integer
    Public Property ServiceName As String
  End Class

  ''' <summary>
  ''' A workspace of the computer screen; its tiles and who may use it are in
  ''' WorkspaceDataTileRelations and WorkspacePermissions by Id.
  ''' </summary>
  Public Class Workspace
    <Key()>
    Public Property Id As Integer
    Public Property Name As String
    Public Property GUID As String
    Public Property IconId As Integer
  End Class
End Namespace
