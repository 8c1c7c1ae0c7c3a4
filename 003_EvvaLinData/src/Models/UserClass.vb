' Maps a user class row: an identifier, a name and two 64-bit permission values.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so references written as UserClass resolve to this
    ''' Userclass type.
    ''' </summary>
    Public Class Userclass
        Private _ClassID As Integer
        Private _Name As String
        Private _Permissions As Long
        Private _PermissionsHigh As Long

        <Key>
        Public Property ClassID() As Integer
            Get
                Return _ClassID
            End Get
            Set(ByVal value As Integer)
                _ClassID = value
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

        ''' <summary>
        ''' Permissions and PermissionsHigh are separate signed Long columns. This class neither
        ''' combines nor checks them, so any meaning of their bits lives in the code that reads
        ''' them.
        ''' </summary>
        Public Property Permissions() As Long
            Get
                Return _Permissions
            End Get
            Set(ByVal value As Long)
                _Permissions = value
            End Set
        End Property

        Public Property PermissionsHigh() As Long
            Get
                Return _PermissionsHigh
            End Get
            Set(ByVal value As Long)
                _PermissionsHigh = value
            End Set
        End Property
    End Class
End Namespace
