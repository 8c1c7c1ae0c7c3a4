' Declares actions on clients; most take an Int32 target id, Create and LimitToPrimary take none,
' and only Create returns a value.
Namespace ActionService.Interfaces
Public Interface IClientActions
    Sub Open(targetId As Int32)
    Function Create() As Int32
    Sub LimitToPrimary()
    Sub ClearPermissions(targetId As Int32)
    Sub ClearAllPermissions(targetId As Int32)
    Sub CopyPermissions(targetId As Int32)
    Sub SendWebPassowrdEmail(targetId As Int32)

End Interface
End Namespace
