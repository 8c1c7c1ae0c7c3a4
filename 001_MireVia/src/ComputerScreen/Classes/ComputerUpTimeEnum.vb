Namespace ComputerScreen.Classes
    ''' <summary>
    ''' The special values of computers.Uptime, which otherwise holds minutes: -1 is shut down and
    ''' below -1 stands by (as the console's uptime columns show them), -3 an agent update that
    ''' has started.
    ''' </summary>
    Public Enum ComputerUpTimeEnum As Long
        Shutdown = -1
        Standby = -2
        UpdateStarted = -3
    End Enum
End Namespace
