' Lookup row of the ticketpriority table that pairs a priority number with its display name.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("ticketpriority")>
    Public Class TicketPriority
        Private _Priority As Integer
        Private _Name As String

        ''' <summary>
        ''' The priority number is itself the primary key, so each priority value can appear only
        ''' once.
        ''' </summary>
        <Key>
        Public Property Priority() As Integer
            Get
                Return _Priority
            End Get
            Set(ByVal value As Integer)
                _Priority = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
    End Class
End Namespace
