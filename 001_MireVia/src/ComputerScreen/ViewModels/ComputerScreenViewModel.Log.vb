Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel

        ''' <summary>
        ''' Writes a failure of the computer screen to the console's log, formatted like
        ''' String.Format, e.g. Log("ChangeContextAsync: {0}", ex.Message).
        ''' </summary>
        Private Sub Log(ByVal format As String, ByVal ParamArray args As Object())
            Dim message As String = If(args Is Nothing OrElse args.Length = 0, format, String.Format(format, args))
            g_Logger.LogEvent("ComputerScreen: " & message, EventLogEntryType.Warning)
        End Sub

        ''' <summary>
        ''' The text of a key in the user's language, or in the default language when the user's
        ''' language pack lacks it.
        ''' </summary>
        Private Function Localize(ByVal category As String, ByVal key As String) As String
            Return Localization.LocalizationService.Instance.GetString(category, key, True)
        End Function
    End Class
End Namespace
