Namespace EvvaLinCommon
    Public Module mdlEnums
        ''' <summary>
        ''' Agent commands by their command id (the ids of ManagedEnums.RemoteCommandIDs), for the
        ''' command level checks.
        ''' </summary>
        Public Enum LTCommand
            ''' <summary>
            ''' The inventory resend of the computer screen (RemoteCommandIDs.SyncInventory).
            ''' </summary>
            Resendinventory = 412
        End Enum
    End Module
End Namespace
