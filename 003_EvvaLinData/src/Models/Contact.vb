Imports System.ComponentModel.DataAnnotations

Namespace Models
  ''' <summary>
  ''' A contact of a client, optionally tied to one location. Its computers come through the
  ''' ContactComputers join table that MySQLDBContext maps.
  ''' </summary>
  Public Class Contact
    <Key()>
    Public Property ContactID As Integer
    Public Property ClientID As Integer
    Public Property LocationID As Integer
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Email As String
    ''' <summary>
    ''' The web (portal) password that ContactsRepository.GetByEmailPassword compares.
    ''' </summary>
    Public Property Password As String
    Public Property Phone As String

    <ForeignKey("ClientID")>
    Public Overridable Property Client As Client

    <ForeignKey("LocationID")>
    Public Overridable Property Location As Location

    Public Overridable Property Computers As ICollection(Of Computer)
  End Class
End Namespace
