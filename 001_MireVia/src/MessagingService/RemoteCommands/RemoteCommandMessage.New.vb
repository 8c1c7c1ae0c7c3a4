Namespace MessagingService.RemoteCommands
    Partial Public Class RemoteCommandMessage

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A command for one target with its parameters, tagged by the target type as the encoder
        ''' tags its messages.
        ''' </summary>
        Public Sub New(targetId As Integer, targetType As Constants.TargetTypes, remoteCommandId As EvvaLinCommon.ManagedEnums.RemoteCommandIDs, parameters As String)
            Me.TargetId = targetId
            Me.TargetType = targetType
            Me.RemoteCommandID = remoteCommandId
            Me.Parameters = parameters
            Dim tag As String = TargetTag(targetType)
            If tag IsNot Nothing Then Me.Tags.Add(tag)
        End Sub

        ''' <summary>
        ''' The tag a message for the given target type carries (Nothing for types without one).
        ''' </summary>
        Friend Shared Function TargetTag(targetType As Constants.TargetTypes) As String
            Select Case targetType
                Case Constants.TargetTypes.System : Return "System"
                Case Constants.TargetTypes.Client : Return "Client"
                Case Constants.TargetTypes.Location : Return "Location"
                Case Constants.TargetTypes.Computer : Return "Managed Computer"
                Case Constants.TargetTypes.Group : Return "Group"
                Case Constants.TargetTypes.Search : Return "Search"
            End Select
            Return Nothing
        End Function
    End Class
End Namespace
