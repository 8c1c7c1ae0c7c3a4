' Entity model for a project row tied to a client and a ticket by ID. Its dates are non-nullable
' DateTime, so an unset Finished or DateDue holds DateTime.MinValue in memory.
Imports System.ComponentModel.DataAnnotations

Namespace Models
  Public Class Project
    <Key()>
    Public Property ProjectID As Integer
    Public Property ClientID As Integer
    Public Property TicketID As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property Started As DateTime
    Public Property Finished As DateTime
    Public Property Leader As Integer
    Public Property DateDue As DateTime
    Public Property Last_User As String
    Public Property Last_Date As DateTime
  End Class
End Namespace
