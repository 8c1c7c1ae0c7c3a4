' Entity Framework model for a stored credential row in the Passwords table. It ties a password
' value held as bytes to an optional client and location through navigation properties.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  <Table("Passwords")>
  Public Class Password
    <Key()>
    Public Property PasswordID As Integer
    ''' <summary>
    ''' The client and location the password belongs to (0 for none); callers read them as
    ''' optional values.
    ''' </summary>
    Public Property ClientID As Integer?
    Public Property LocationID As Integer?
    Public Property Title As String
    Public Property UserName As String
    Public Property URL As String
    <Column("Password")>
    Public Property PasswordData As Byte()
    Public Property Notes As String
    Public Property ExpireDate As Nullable(Of DateTime)
    Public Property Last_User As String
    Public Property Last_Date As DateTime
    ''' <summary>
    ''' Not mapped, so plaintext placed here by callers is never written back to the database.
    ''' </summary>
    <NotMapped>
    Public Property DecryptedPassword As String
    ''' <summary>
    ''' Overridable lets Entity Framework build lazy-loading proxies for these navigations.
    ''' </summary>
    <ForeignKey("LocationID")>
    Public Overridable Property Location As Location
    <ForeignKey("ClientID")>
    Public Overridable Property Client As Client
  End Class
End Namespace
