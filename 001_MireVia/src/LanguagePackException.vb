' Exception carrying an extra status message, which callers assign after construction through a
' read-write property.
Imports System.Data.SqlClient
Imports EvvaLin.Data

Public Class LanguagePackException
    Inherits Exception

    Dim _StatusMessage As String

    ''' <summary>
    ''' Leaves the status message as Nothing until it is assigned.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property StatusMessage() As String
        Get
            Return Me._StatusMessage
        End Get
        Set(ByVal value As String)
            Me._StatusMessage = value
        End Set
    End Property

End Class
