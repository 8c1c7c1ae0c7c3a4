' Nests the MessageActionGlyph enumeration, which has a single member, inside a class that has no
' other members.
Namespace MessagingService.Models
    Public Class MessageAction

        Public Enum MessageActionGlyph
            Screwdriver
        End Enum
    End Class
End Namespace
