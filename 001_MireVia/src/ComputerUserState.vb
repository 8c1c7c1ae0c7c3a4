' Serializable integer codes, zero to three, for a computer user's activity state.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices

<Serializable()> _
Public Enum ComputerUserState As Integer
    Active = 0
    Idle = 1
    Offline = 2
    [Something] = 3
End Enum
