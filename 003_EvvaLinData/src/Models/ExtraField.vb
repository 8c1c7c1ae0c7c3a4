' Maps the ExtraField table, which describes a configurable field: its form, sort order, section
' and type; password, encryption, hidden and restricted flags; and view and edit permission
' strings.
Imports System.ComponentModel.DataAnnotations

Namespace Models
<Table("ExtraField")>
Public Class ExtraField
    <Key>
    Public Property ID As Int32
    Public Property Form As Int32
    Public Property Name As String
    Public Property Sort As Int32
    Public Property NoBreak As Int32
    Public Property FType As Int32
    Public Property Section As String
    Public Property UnEditable As Int32
    Public Property Collapsed As Int32
    Public Property Fill As String
    Public Property LtGuid As String
    Public Property IsPassword As Boolean
    Public Property IsEncrypted As Boolean
    Public Property IsHidden As Boolean
    Public Property IsRestricted As Boolean
    Public Property ViewPermissions As String
    Public Property EditPermissions As String
End Class
End Namespace
