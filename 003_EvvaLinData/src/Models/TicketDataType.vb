' Lookup row that gives a text label to each kind of ticket data; TicketData.DataTypeID refers to
' its key.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    Public Class TicketDataType
        Private _TicketDataID As Integer
        Private _TicketDataTypeText As String

        <Key>
        Public Property TicketDataID() As Integer
            Get
                Return _TicketDataID
            End Get
            Set(ByVal value As Integer)
                _TicketDataID = value
            End Set
        End Property

        ''' <summary>
        ''' The label is stored in the column named TicketDataType, not in a column named after the
        ''' property.
        ''' </summary>
        <Column("TicketDataType")>
        Public Property TicketDataTypeText() As String
            Get
                Return _TicketDataTypeText
            End Get
            Set(ByVal value As String)
                _TicketDataTypeText = value
            End Set
        End Property
    End Class
End Namespace
