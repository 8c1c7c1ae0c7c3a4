' Holds one past remote command run as plain settable properties with no logic, with start and
' finish times alongside status and output.
Imports EvvaLinCommon.ManagedEnums

Namespace ViewModels.Tiles.Data
    Public NotInheritable Class RemoteCommandHistoryViewModel

        Public Property CommandId As Integer
        Public Property DateExecuted As DateTime
        Public Property Status As RemoteCommandStatus
        Public Property RemoteCommandId As RemoteCommandIDs
        Public Property RemoteCommandName As String
        Public Property Output As String
        Public Property User As String
        ''' <summary>
        ''' Being a non-nullable DateTime, an unset finish time reads as DateTime.MinValue rather
        ''' than Nothing.
        ''' </summary>
        Public Property DateFinished As DateTime

    End Class
End Namespace
