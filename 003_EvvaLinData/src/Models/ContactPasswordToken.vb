' Holds a token linked to a contact's ID and email, with a date.
Namespace Models
Public Class ContactPasswordToken
    Public Property ContactID As Int32
    Public Property Email As String
    Public Property [Date] As DateTime
    Public Property Token As String
End Class
End Namespace
