' Entity for an email row keyed by EmailID, holding addresses, subject, body and one attachment as
' a name plus bytes.
Imports System.ComponentModel.DataAnnotations

Namespace Models
Public Class OutGoingEmail
    <Key()>
    Public Property EmailID As Integer

    Public Property From As String

    ''' <summary>
    ''' To is a Visual Basic keyword, so it is written in brackets.
    ''' </summary>
    Public Property [To] As String

    Public Property CC As String

    Public Property Subject As String

    Public Property Body As String

    Public Property AttachName As String

    Public Property Attachment As Byte()

    Public Property DateAdded As Date
End Class
End Namespace
