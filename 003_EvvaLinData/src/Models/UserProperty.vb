' Stores one named setting as a pair of strings, keyed by its name.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    Public Class UserProperty
        Private _Name As String
        Private _Value As String

        ''' <summary>
        ''' Name is the primary key, so each name appears only once. Callers must convert values of
        ''' other types to and from text.
        ''' </summary>
        <Key>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal value As String)
                _Value = value
            End Set
        End Property
    End Class
End Namespace
