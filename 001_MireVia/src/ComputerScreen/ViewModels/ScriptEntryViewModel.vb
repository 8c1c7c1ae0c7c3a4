' Script log or schedule entry with id, name, state text, date and message as properties, plus
' Scheduled, LogItem, Running and ItemId kept as public fields.
Namespace ComputerScreen.ViewModels
Public Class ScriptEntryViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property Id As Integer
    Public Property ScriptName As String
    Public Property State As String
    Public Property [Date] As DateTime
    Public Property Message As String

    Public Scheduled As Boolean
    Public LogItem As Boolean
    Public Running As Boolean
    Public ItemId As Long

End Class
End Namespace
