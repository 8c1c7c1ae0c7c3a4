' Maps rows of the WebControlCenterOptions table as name/value option pairs.
Imports System.ComponentModel.DataAnnotations

Namespace Models

    <Table("WebControlCenterOptions")>
    Public Class WebControlCenterProperty

        ''' <summary>
        ''' Being the key, each name is unique.
        ''' </summary>
        <Column("PropertyName")> <Key()>
        Public Property Name As String

        <Column("PropertyValue")>
        Public Property Value As String

    End Class
End Namespace
