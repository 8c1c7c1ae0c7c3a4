Imports Microsoft.Win32

''' <summary>
''' One-time usage tips: each tip is shown to a user once, then remembered in the user's
''' registry key (SOFTWARE\EvvaLin\Client\&lt;user&gt;\Tips).
''' </summary>
Module modTips

    Private Function TipsKeyPath() As String
        Dim user As String = If(objConfig Is Nothing OrElse objConfig.Username = "", "Default", objConfig.Username)
        Return clsConfig.ClientKeyPath & "\" & user & "\Tips"
    End Function

    Public Function TipAlreadyShown(tipName As String) As Boolean
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(TipsKeyPath(), False)
            Return key IsNot Nothing AndAlso CInt(key.GetValue(tipName, 0)) <> 0
        End Using
    End Function

    ''' <summary>
    ''' Shows the tip unless the user has seen it or turned tips off; True when it was shown now.
    ''' </summary>
    Public Function ShowTipToUser(tipName As String, tipText As String) As Boolean
        Try
            If objConfig IsNot Nothing AndAlso Not CBool(objConfig.Prop("ltuser_showtips", "True")) Then Return False
            If TipAlreadyShown(tipName) Then Return False
            MsgBox(tipText, MsgBoxStyle.Information, "Tip")
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(TipsKeyPath())
                key.SetValue(tipName, 1)
            End Using
            Return True
        Catch ex As Exception
            LogEvent("Tip error: " & ex.Message)
            Return False
        End Try
    End Function
End Module
