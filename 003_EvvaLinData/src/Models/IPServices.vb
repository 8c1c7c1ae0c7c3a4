' Names a network service, keyed by Port plus Protocol, so a port can appear once for each
' protocol value.
Imports System.ComponentModel.DataAnnotations
Namespace Models
Public Class IPServices
    <Key>
    <Column(Order:=1)>
    Public Property Port As Integer

    <Key>
    <Column(Order:=2)>
    Public Property Protocol As Integer

    Public Property Name As String
    Public Property Description As String
End Class
End Namespace
