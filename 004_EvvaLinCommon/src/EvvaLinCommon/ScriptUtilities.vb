Imports System.Text

Namespace EvvaLinCommon
    ''' <summary>
    ''' Helpers for the commands the console sends to run script text on an agent.
    ''' </summary>
    Public NotInheritable Class ScriptUtilities
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The command line that runs the PowerShell text on the agent (sent as a DOS command):
        ''' powershell.exe with the text as an encoded command (UTF-16LE in base64), so no quote or
        ''' separator of the text can break the command or its parameter list. A leading "~" (the
        ''' command prompt's PowerShell marker) is not part of the script. With
        ''' bypassExecutionPolicy the machine's execution policy is bypassed for this run.
        ''' </summary>
        Public Shared Function CreatePowershellCommand(script As String, bypassExecutionPolicy As Boolean) As String
            Dim text As String = If(script, "")
            If text.StartsWith("~") Then text = text.Substring(1)
            Dim encoded As String = Convert.ToBase64String(Encoding.Unicode.GetBytes(text.Trim()))
            Return "powershell.exe -NoLogo -NoProfile -NonInteractive" &
                If(bypassExecutionPolicy, " -ExecutionPolicy Bypass", "") &
                " -EncodedCommand " & encoded
        End Function
    End Class
End Namespace
