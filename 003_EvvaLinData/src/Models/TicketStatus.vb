' Lookup row of the ticketstatus table that pairs a status identifier with its label text.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("ticketstatus")>
    Public Class TicketStatus
        Private _TicketStatusID As Integer
        Private _TicketStatusText As String

        <Key>
        Public Property TicketStatusID() As Integer
            Get
                Return _TicketStatusID
            End Get
            Set(ByVal value As Integer)
                _TicketStatusID = value
            End Set
        End Property

        ''' <summary>
        ''' The property is named TicketStatusText but maps to the TicketStatus column, so any SQL
        ''' written against the table must use the column name.
        ''' </summary>
        <Column("TicketStatus")>
        Public Property TicketStatusText() As String
            Get
                Return _TicketStatusText
            End Get
            Set(ByVal value As String)
                _TicketStatusText = value
            End Set
        End Property
    End Class
End Namespace
