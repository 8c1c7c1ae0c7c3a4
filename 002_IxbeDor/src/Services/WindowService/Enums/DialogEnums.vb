Namespace Services.WindowService.Enums
    ''' <summary>
    ''' What an audit entry written for a window records (the audit action id).
    ''' </summary>
    Public Enum AuditObject
        Window = 17
    End Enum

    ''' <summary>
    ''' The preset button rows a dialog can show, listed left to right.
    ''' </summary>
    Public Enum DialogButtons
        OK
        OKCancel
        YesNo
        YesNoCancel
        NoYes
        Cancel
        Accept_Reject_Cancel
    End Enum

    ''' <summary>
    ''' The button a dialog was closed with; None when it was closed another way (the window's
    ''' close box, Escape with no Cancel button). Button1 to Button4 are the buttons of a
    ''' generated row that were given no result of their own.
    ''' </summary>
    Public Enum DialogResult
        None
        OK
        Cancel
        Yes
        No
        Accept
        Reject
        Delete
        Save
        SaveApplyOK
        Send
        Button1
        Button2
        Button3
        Button4
    End Enum
End Namespace
