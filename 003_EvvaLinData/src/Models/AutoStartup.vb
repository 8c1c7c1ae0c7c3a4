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
    ''' <summary>
    ''' The startup definition (autostartupdefs) the entry was found under.
    ''' </summary>
    Public Property AutoDefID As Integer
    Public Property Name As String
    Public Property Value As String
    Public Property Filename As String
    Public Property Last_date As Date
    <ForeignKey("AutoDefID")>
    Public Overridable Property AutoDefinition As AutoStartupDefinition
  End Class

  ''' <summary>
  ''' Where the agent looks for programs that start with Windows (table autostartupdefs): the
  ''' registry key or folder, what kind of place it is and how an entry is removed.
  ''' </summary>
  <Table("AutoStartupDefs")>
  Public Class AutoStartupDefinition
    <Key()>
    <DatabaseGenerated(DatabaseGeneratedOption.None)>
    <Column("AUTODEFID")>
    Public Property AutoDefID As Integer
    Public Property Name As String
    Public Property Location As String
    Public Property LType As EvvaLinCommon.ManagedEnums.AutoStartupLocationType
    Public Property RemoveMethod As EvvaLinCommon.ManagedEnums.AutoStartupRemovalType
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
