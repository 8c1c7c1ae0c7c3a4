' Entity model for a row in the roledefinitions table. It holds detection and comparison strings,
' serial and product key strings, and integer flags. Its parent is referenced by a GUID string
' rather than by RoleDefinitionId.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  <Table("roledefinitions")>
  Public Class RoleDefinition
    <Key()>
    Public Property RoleDefinitionId As Integer
    Public Property RoleName As String
    Public Property RoleType As String
    Public Property RoleSubType As String
    Public Property DetectionString As String
    Public Property ComparisonOperator As String
    Public Property ComparisonResult As String
    Public Property SerialKeyString As String
    Public Property ProductKeyString As String
    Public Property RoleDetectionGUID As String
    Public Property IsRemote As Integer
    Public Property SearchId As Integer
    Public Property IsSupport As Integer
    Public Property ParentRoleDefinitionGUID As String
  End Class
End Namespace
