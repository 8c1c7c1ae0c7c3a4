' Plain property bag for a remote command: its parameters, status as both an enum and text,
' output, a history flag, a last-update time and a technician string. Its auto-properties store
' values without any change notification.
Namespace ComputerScreen.ViewModels
Public Class RemoteCommandViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property CommandId As Integer
    Public Property RemoteCommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs
    Public Property RemoteCommandName As String
    Public Property Parameters As String
    Public Property Status As EvvaLinCommon.ManagedEnums.RemoteCommandStatus
    Public Property StatusText As String
    Public Property Output As String
    Public Property IsInHistory As Boolean
    Public Property DateUpdated As DateTime
    Public Property Technician As String

End Class
End Namespace
