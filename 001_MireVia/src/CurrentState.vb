' Service states numbered one to seven, matching the Windows service status CurrentState values.
Option Strict Off
Option Explicit On

Friend Enum CurrentState As UInteger
    SERVICE_STOPPED = &H1
    SERVICE_START_PENDING = &H2
    SERVICE_STOP_PENDING = &H3
    SERVICE_RUNNING = &H4
    SERVICE_CONTINUE_PENDING = &H5
    SERVICE_PAUSE_PENDING = &H6
    SERVICE_PAUSED = &H7
End Enum
