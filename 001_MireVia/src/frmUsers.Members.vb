' Helpers of the user window that its other parts call.
Partial Public Class frmUsers

    ''' <summary>
    ''' True when the text holds anything but letters, digits, "_", "-" and "." (and spaces when
    ''' allowSpaces is True).
    ''' </summary>
    Private Function hasSpecialCharacters(ByVal text As String, ByVal allowSpaces As Boolean) As Boolean
        For Each c As Char In text
            If Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c OrElse c = "."c Then Continue For
            If allowSpaces AndAlso c = " "c Then Continue For
            Return True
        Next
        Return False
    End Function

End Class
