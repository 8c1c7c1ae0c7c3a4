' Maps a TimeCategory row: a named category that TimeSlip.CategoryID refers to, plus two general
' extra columns.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Models
    <Table("TimeCategory")>
    Public Class TimeCategory
        Private _TimeCategoryId As Integer
        Private _Name As String
        Private _Extra1 As String
        Private _Extra2 As Integer

        ''' <summary>
        ''' The key is called TimeCategoryId in code but ID in the table, so the code and any raw
        ''' SQL use different names for it.
        ''' </summary>
        <Key>
        <Column("ID")>
        Public Property TimeCategoryId() As Integer
            Get
                Return _TimeCategoryId
            End Get
            Set(ByVal value As Integer)
                _TimeCategoryId = value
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

        Public Property Extra1() As String
            Get
                Return _Extra1
            End Get
            Set(ByVal value As String)
                _Extra1 = value
            End Set
        End Property

        ''' <summary>
        ''' Extra2 is a non-nullable Integer, so a newly constructed category holds 0 here until it
        ''' is set.
        ''' </summary>
        Public Property Extra2() As Integer
            Get
                Return _Extra2
            End Get
            Set(ByVal value As Integer)
                _Extra2 = value
            End Set
        End Property
    End Class
End Namespace
