' Entity for a group row keyed by GroupID, with a parent link, depth, names, numeric settings and
' maintenance fields. It is made of plain auto-properties and has no Table attribute.
Imports System.ComponentModel.DataAnnotations

Namespace Models
Public Class MasterGroup
    <Key()>
    Public Property GroupID As Integer

    Public Property ParentID As Integer

    ''' <summary>
    ''' Parents and Children are plain strings; any list format inside them is handled only by the
    ''' code that reads them.
    ''' </summary>
    Public Property Parents As String

    Public Property Children As String

    Public Property depth As Integer

    Public Property Name As String

    Public Property FullName As String

    Public Property Permissions As Integer

    Public Property Template As Integer

    Public Property AutoJoinScript As Integer

    Public Property Master As Integer

    Public Property LimitToParent As Integer

    Public Property Control As Integer

    Public Property ControlID As Integer

    Public Property Notes As String

    Public Property MaintenanceID As Integer

    Public Property MaintWindowApplied As Date

    Public Property GroupType As Integer

    Public Property Priority As Integer
End Class
End Namespace
