' Represents one TicketData row: an entry on a ticket that can carry text, a binary attachment, an
' address, the user who made it and a timestamp. Data annotations set the table name, the key and
' the DataType column. ForeignKey attributes tie the Ticket, DataType and User navigation
' properties to the TicketID, DataTypeID and UserID integers. The date setter turns every incoming
' value into local time before storing it.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("TicketData")>
    Public Class TicketData
        Private _TicketDataID As Integer
        Private _TicketID As Integer
        Private _DataTypeID As Integer
        Private _Data As String
        Private _Attachment As Byte()
        Private _Address As String
        Private _UserID As Integer
        Private _ticketDataDate As Date
        Private _Ticket As Ticket
        Private _DataType As TicketDataType
        Private _User As User
        <Key>
        Public Property TicketDataID() As Integer
            Get
                Return _TicketDataID
            End Get
            Set(ByVal value As Integer)
                _TicketDataID = value
            End Set
        End Property

        Public Property TicketID() As Integer
            Get
                Return _TicketID
            End Get
            Set(ByVal value As Integer)
                _TicketID = value
            End Set
        End Property

        ''' <summary>
        ''' The property is named DataTypeID but reads and writes the DataType column. It holds the
        ''' key of a TicketDataType row, which the DataType navigation property resolves.
        ''' </summary>
        <Column("DataType")>
        Public Property DataTypeID() As Integer
            Get
                Return _DataTypeID
            End Get
            Set(ByVal value As Integer)
                _DataTypeID = value
            End Set
        End Property

        Public Property Data() As String
            Get
                Return _Data
            End Get
            Set(ByVal value As String)
                _Data = value
            End Set
        End Property

        ''' <summary>
        ''' Arrays are reference types, so the getter returns the stored array itself. A caller that
        ''' changes its bytes changes this entity's attachment without passing through the setter.
        ''' </summary>
        Public Property Attachment() As Byte()
            Get
                Return _Attachment
            End Get
            Set(value As Byte())
                _Attachment = value
            End Set
        End Property

        Public Property Address() As String
            Get
                Return _Address
            End Get
            Set(ByVal value As String)
                _Address = value
            End Set
        End Property

        Public Property UserID() As Integer
            Get
                Return _UserID
            End Get
            Set(ByVal value As Integer)
                _UserID = value
            End Set
        End Property

        Public Property TicketDataDate() As Date
            Get
                Return _ticketDataDate
            End Get
            Set(ByVal value As Date)
                ' Every stored value ends up with Kind Local. An Unspecified value keeps its clock
                ' reading and is only relabelled. A Utc value is shifted, so 12:00 Utc on a
                ' machine at UTC+2 becomes 14:00 Local. A value that is already Local passes
                ' through ToLocalTime unchanged.
                If value.Kind = DateTimeKind.Unspecified Then
                    value = DateTime.SpecifyKind(value, DateTimeKind.Local)
                Else
                    value = value.ToLocalTime()
                End If

                _ticketDataDate = value
            End Set
        End Property

        ''' <summary>
        ''' Each ForeignKey attribute names the scalar property that carries the relation's key, so
        ''' TicketID and Ticket must describe the same ticket, and the same holds for the other two
        ''' pairs.
        ''' </summary>
        <ForeignKey("TicketID")>
        Public Overridable Property Ticket() As Ticket
            Get
                Return _Ticket
            End Get
            Set(ByVal value As Ticket)
                _Ticket = value
            End Set
        End Property

        <ForeignKey("DataTypeID")>
        Public Overridable Property DataType() As TicketDataType
            Get
                Return _DataType
            End Get
            Set(ByVal value As TicketDataType)
                _DataType = value
            End Set
        End Property

        <ForeignKey("UserID")>
        Public Overridable Property User() As User
            Get
                Return _User
            End Get
            Set(ByVal value As User)
                _User = value
            End Set
        End Property
    End Class
End Namespace
