Partial Module modPatch

    ''' <summary>
    ''' What the Patch Manager views do when a step fails: the error is logged, the loading overlay
    ''' is taken away and the user is told which step failed and why.
    ''' </summary>
    Public Sub LogExceptionAndShowMessage(activity As String, ex As Exception, showOverlayAction As Action, hideOverlayAction As Action, dialogService As IxbeDor.Services.IDialogService)
        If g_Logger IsNot Nothing Then g_Logger.LogException(ex, "Patch Manager: " & activity)
        If hideOverlayAction IsNot Nothing Then hideOverlayAction.Invoke()
        Dim message As String = String.Format("{0} failed: {1}", activity, If(ex Is Nothing, "unknown error", ex.Message))
        If dialogService IsNot Nothing Then
            dialogService.ShowDialog(message, "Patch Manager")
        Else
            MsgBox(message, MsgBoxStyle.Exclamation, "Patch Manager")
        End If
    End Sub
End Module
