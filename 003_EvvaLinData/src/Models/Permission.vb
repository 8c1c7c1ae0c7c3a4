' Permission row with a composite key of PermID then ClassID, holding a 64-bit value.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  <Table("Permissions")>
  Public Class Permission
    <Key()>
    <Column(Order:=0)>
    Public Property PermID As Integer
    <Key()>
    <Column(Order:=1)>
    Public Property ClassID As Integer
    <Column("Permission")>
    Public Property Permissions As Int64
  End Class
End Namespace
