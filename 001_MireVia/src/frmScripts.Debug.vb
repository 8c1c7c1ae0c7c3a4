''' <summary>
''' Disables the debugger's step controls while the debugger loads or runs database work; the
''' callers enable Start / Reload again as each step allows.
''' </summary>
Partial Public Class frmScripts

    Friend Sub DisableBtns()
        For Each btn As Button In {StartDebugBtn, NextStepButton, NextBreakButton, FinishButton, ReloadButton, KillButton, EditInternalVarBtn, AddVarButton}
            If btn IsNot Nothing Then btn.Enabled = False
        Next
    End Sub

End Class
