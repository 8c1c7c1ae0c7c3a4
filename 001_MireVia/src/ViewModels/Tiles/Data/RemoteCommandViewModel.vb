' Carries one remote command's current state as plain settable properties with no logic, keeping
' both a numeric CommandId and a RemoteCommandIDs enum value.
Imports EvvaLinCommon.ManagedEnums

Namespace ViewModels.Tiles.Data
    Public NotInheritable Class RemoteCommandViewModel

        Public Property CommandId As Integer
        Public Property RemoteCommandId As RemoteCommandIDs
        Public Property RemoteCommandName As String
        Public Property Parameters As String
        Public Property Status As RemoteCommandStatus
        Public Property Output As String
        Public Property FastTalk As Boolean
        ''' <summary>
        ''' Being a non-nullable DateTime, an unset value reads as DateTime.MinValue rather than
        ''' Nothing.
        ''' </summary>
        Public Property DateUpdated As DateTime
        Public Property Technician As String

    End Class
End Namespace
