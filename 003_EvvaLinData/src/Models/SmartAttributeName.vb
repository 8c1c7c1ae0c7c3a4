' Maps AttributeId to a name and a description in SmartAttributeNames, with no navigation to
' SmartAttribute.
Imports System.ComponentModel.DataAnnotations
Namespace Models

<Table("SmartAttributeNames")>
Public Class SmartAttributeName

    <Key>
    <Column(Order:=1)>
    Public Property AttributeId As Integer
    Public Property Name As String
    Public Property Description As String
End Class
End Namespace
