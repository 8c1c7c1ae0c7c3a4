Namespace Classes.Commands
    ''' <summary>
    ''' What a command is aimed at; the same values as the console's messaging target types, so a
    ''' value converts to them unchanged.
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
End Namespace
