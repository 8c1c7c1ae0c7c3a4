' Entity model for a licence key in the ProductKeys table, attached to a client and a computer by
' ID.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  <Table("ProductKeys")>
  Public Class ProductKey
    <Key()>
    Public Property ID As Integer
    Public Property ClientID As Integer
    Public Property ProductName As String
    Public Property Serial As String
    Public Property License As String
    Public Property ExpireDate As DateTime
    Public Property UseExpire As Integer
    Public Property Notes As String
    Public Property ComputerID As Integer
    Public Property LicenseType As Integer
    ''' <summary>
    ''' ClientID and ComputerID are plain Integer, so Entity Framework treats both relationships as
    ''' required.
    ''' </summary>
    <ForeignKey("ClientID")> Public Overridable Property Client As Client
    <ForeignKey("ComputerID")> Public Overridable Property Computer As Computer
  End Class
End Namespace
