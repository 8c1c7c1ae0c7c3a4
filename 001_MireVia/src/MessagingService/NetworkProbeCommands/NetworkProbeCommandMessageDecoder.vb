' Declares a public class with no members, fields or methods of its own.
Namespace MessagingService.NetworkProbeCommands
    Public Class NetworkProbeCommandMessageDecoder

    End Class
End Namespace
