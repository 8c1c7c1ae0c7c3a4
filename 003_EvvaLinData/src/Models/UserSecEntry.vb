' Maps a UserSec row that grants a Permission value to a user for one client and one computer.
' UserID, ClientID and ComputerID together form the key, so there is at most one row per
' combination. Each key part is also the foreign key behind the matching navigation property.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("UserSec")>
    Public Class UserSecEntry
        Private _UserID As Integer
        Private _ClientID As Integer
        Private _ComputerID As Integer
        Private _Permission As Long
        Private _Computer As Computer
        Private _User As User
        Private _Client As Client
        ''' <summary>
        ''' With several Key attributes, the Column Order values fix each part's position in the
        ''' composite key: UserID, then ClientID, then ComputerID. Key values passed to a lookup by
        ''' key must follow that order.
        ''' </summary>
        <Key>
        <Column(Order:=0)>
        Public Property UserID() As Integer
            Get
                Return _UserID
            End Get
            Set(value As Integer)
                _UserID = value
            End Set
        End Property

        <Key>
        <Column(Order:=1)>
        Public Property ClientID() As Integer
            Get
                Return _ClientID
            End Get
            Set(value As Integer)
                _ClientID = value
            End Set
        End Property

        <Key>
        <Column(Order:=2)>
        Public Property ComputerID() As Integer
            Get
                Return _ComputerID
            End Get
            Set(value As Integer)
                _ComputerID = value
            End Set
        End Property

        Public Property Permission() As Long
            Get
                Return _Permission
            End Get
            Set(value As Long)
                _Permission = value
            End Set
        End Property

        ''' <summary>
        ''' These ForeignKey attributes reuse the key columns. Changing ComputerID, UserID or
        ''' ClientID therefore both re-points a navigation property and changes the entry's
        ''' identity.
        ''' </summary>
        <ForeignKey("ComputerID")>
        Public Overridable Property Computer() As Computer
            Get
                Return _Computer
            End Get
            Set(value As Computer)
                _Computer = value
            End Set
        End Property

        <ForeignKey("UserID")>
        Public Overridable Property User() As User
            Get
                Return _User
            End Get
            Set(value As User)
                _User = value
            End Set
        End Property

        <ForeignKey("ClientID")>
        Public Overridable Property Client() As Client
            Get
                Return _Client
            End Get
            Set(value As Client)
                _Client = value
            End Set
        End Property
    End Class
End Namespace
