' Message reporting whether a script succeeded on a computer, with ids and names for both.
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.ScriptResults
Public Interface IScriptResultMessage
    Inherits IMessage

#Region " Properties "
    Property ScriptId As Integer

    Property ComputerId As Integer

    Property ComputerName As String

    Property ScriptName As String

    Property Success As Boolean

#End Region

End Interface
End Namespace
