Imports System.ComponentModel.DataAnnotations

Namespace Models
  ''' <summary>
  ''' A client (customer) row. No Table attribute is given, so the table is Clients by the
  ''' context's naming conventions. Locations, computers, tickets and contacts point at it through
  ''' their ClientID.
  ''' </summary>
  Public Class Client
    <Key()>
    Public Property ClientID As Integer
    Public Property Name As String
    Public Property Company As String
    Public Property ExternalID As Integer
  End Class
End Namespace
