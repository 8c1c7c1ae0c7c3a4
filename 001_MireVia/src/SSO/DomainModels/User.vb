' Describes a user for the SSO code. It is built either from a user model or from an explicit id,
' name and email. ToString returns Name, so String.Join in AuditHelper lists users by name.
Imports EvvaLin.Models
Imports System

Namespace SSO.DomainModels
    Public Class User
        Public Sub New(model As EvvaLin.Models.User)
           ' Convert.ToInt32 throws if the model's Id is not a number.
           _Id = Convert.ToInt32(model.Id)
           _Name = model.Name
           ' A missing folder becomes the string "0", so the user gets FolderId 0. This
           ' constructor never sets Email, which stays Nothing.
           _FolderId = Convert.ToInt32(If(model.Folder?.Id, "0"))
        End Sub
        
        ''' <summary>
        ''' This constructor leaves FolderId at 0.
        ''' </summary>
        Public Sub New(id As Int32, name As String, email As String)
           _Id = id
           _Name = name
           _Email = email
        End Sub
         
        Public ReadOnly Property Id As Int32
            Get
                Return _Id
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property FolderId As Int32
            Get
                Return _FolderId
            End Get
        End Property

        Public ReadOnly Property Email As String
            Get
                Return _Email
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Name
        End Function

        Private _Id As Int32
        Private _Name As String
        Private _FolderId As Int32
        Private _Email As String
    End Class
End Namespace
