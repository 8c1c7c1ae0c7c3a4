' Describes a search on one field, with three operator slots defaulting to "=" and three value
' slots defaulting to empty strings.
Imports System.Data.SqlClient

Public Class SearchField
    Public Property FieldName As String = ""
    Public Property RelatedFieldName As String = ""
    Public Property Ops As New List(Of String) From {"=", "=", "="}
    Public Property Values As New List(Of String) From {"", "", ""}
End Class
