' Name/value pair entity in the properties table, keyed by the Name string.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
<Table("properties")>
Public Class LtProperty

    <Key()>
    Public Property Name As String

    Public Property Value As String
End Class
End Namespace
