
Namespace MessagingService.RemoteCommands
    ''' <summary>
    ''' The remote commands that patching sends (Windows Update run and defaults, patch install and
    ''' patch inventory); the computer screen's patch history keeps the rows of these commands.
    ''' </summary>
    Public Module PatchCommandIds
        Public ReadOnly Property PatchCommands As List(Of Integer)
            Get
                Return New List(Of Integer) From {
                    CInt(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.RunWindowsUpdate),
                    CInt(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcPatchInstall),
                    CInt(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcPatchInventory),
                    CInt(EvvaLinCommon.ManagedEnums.RemoteCommandIDs.rcSetWindowsUpdateDefaults)}
            End Get
        End Property
    End Module

    ''' <summary>
    ''' What a process lockdown command asks of the agent: the list in force, an empty start
    ''' (lockdown edited from scratch) or the list to set.
    ''' </summary>
    Public Enum LockdownCommandType
        GetCurrent = 0
        Blank = 1
        [Set] = 2
    End Enum
End Namespace
