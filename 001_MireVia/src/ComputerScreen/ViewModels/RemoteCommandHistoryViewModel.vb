' Plain property bag for one remote command run: identifiers, start and finish times, status as
' both an enum and text, output and a user string. Its auto-properties only store values and raise
' no change notification of their own.
Namespace ComputerScreen.ViewModels
Public Class RemoteCommandHistoryViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property CommandId As Integer
    Public Property DateExecuted As DateTime
    Public Property Status As EvvaLinCommon.ManagedEnums.RemoteCommandStatus
    Public Property StatusText As String
    Public Property RemoteCommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
    Public Property RemoteCommandName As String
    Public Property Output As String
    Public Property User As String
    Public Property DateFinished As DateTime

End Class
End Namespace
