' Maps the dependancy table, where each row describes a file with its target OS range, location,
' MD5 hash, version, related process and service, alternate URL and stored bytes.
Imports System.ComponentModel.DataAnnotations

Namespace Models
<Table("dependancy")>
Public Class Dependency
    <Key>
    Public Property DependancyID As Int32
    Public Property DepType As Int32
    Public Property OS As String
    Public Property Bit3264 As Int32
    Public Property MinOS As Decimal
    Public Property MaxOS As Decimal
    Public Property Filename As String
    Public Property Location As String
    Public Property MD5Hash As String
    Public Property Version As String
    ''' <summary>
    ''' Holds the file's raw contents as a byte array column.
    ''' </summary>
    Public Property FileSource() As Byte()
    Public Property Process As String
    Public Property Service As String
    Public Property AltURL As String
    Public Property GUID As Guid
End Class
End Namespace
