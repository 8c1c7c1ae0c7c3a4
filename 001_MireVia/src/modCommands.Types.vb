Partial Module modCommands
    ''' <summary>
    ''' Agent commands named by the command code (numbers of modEnums.RemoteCommandIDs).
    ''' </summary>
    Public Enum CommandTypes
        STask = RemoteCommandIDs.ScheduleTask
        Hotfix = RemoteCommandIDs.InstallHotFix
    End Enum
End Module
