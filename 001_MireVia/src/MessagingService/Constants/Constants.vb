Namespace MessagingService.Constants
    ''' <summary>
    ''' What a command message is aimed at.
    ''' </summary>
    Public Enum TargetTypes
        InvalidTarget = 0
        Computer = 1
        Client = 2
        Location = 3
        Group = 4
        NetworkDevice = 5
        Search = 6
        System = 7
    End Enum

    ''' <summary>
    ''' Registry value kinds of the remote registry commands (the Windows REG_* numbers).
    ''' </summary>
    Public Enum RegistryDataTypes
        rdtSTRING = 1
        rdtEXPANDSZ = 2
        rdtBINARY = 3
        rdtDWORD = 4
        rdtMULTISZ = 7
        rdtQWORD = 11
    End Enum
End Namespace
