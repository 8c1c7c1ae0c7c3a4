Imports Microsoft.Win32

''' <summary>
''' Where the user left windows and movable controls: setObjectBounds stores a control's bounds
''' (and a form's window state) under the user's registry key, getObjectBounds puts them back.
''' </summary>
Module Settings

    Private Function BoundsKeyName(ctrl As Control) As String
        Dim form As Form = ctrl.FindForm()
        If form Is Nothing OrElse form Is ctrl Then Return ctrl.Name
        Return form.Name & "." & ctrl.Name
    End Function

    Private Function BoundsKeyPath() As String
        Dim user As String = If(objConfig Is Nothing OrElse objConfig.Username = "", "Default", objConfig.Username)
        Return clsConfig.ClientKeyPath & "\" & user & "\Bounds"
    End Function

    Public Sub setObjectBounds(ctrl As Control)
        If ctrl Is Nothing Then Return
        Try
            Dim bounds As Rectangle = ctrl.Bounds
            Dim state As Integer = 0
            If TypeOf ctrl Is Form Then
                Dim frm As Form = DirectCast(ctrl, Form)
                If frm.WindowState <> FormWindowState.Normal Then bounds = frm.RestoreBounds
                state = CInt(frm.WindowState)
            End If
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(BoundsKeyPath())
                key.SetValue(BoundsKeyName(ctrl), String.Join(",", bounds.X, bounds.Y, bounds.Width, bounds.Height, state))
            End Using
        Catch ex As Exception
            LogEvent("Unable to save the bounds of " & ctrl.Name & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the stored bounds; a form that would lie off every screen keeps its own.
    ''' </summary>
    Public Sub getObjectBounds(ctrl As Control)
        If ctrl Is Nothing Then Return
        Try
            Dim stored As String
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(BoundsKeyPath(), False)
                If key Is Nothing Then Return
                stored = CStr(key.GetValue(BoundsKeyName(ctrl), ""))
            End Using
            Dim parts As String() = stored.Split(","c)
            If parts.Length < 4 Then Return
            Dim bounds As New Rectangle(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)), CInt(parts(3)))
            If TypeOf ctrl Is Form Then
                Dim frm As Form = DirectCast(ctrl, Form)
                If Not Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(bounds)) Then Return
                frm.StartPosition = FormStartPosition.Manual
                frm.Bounds = bounds
                If parts.Length > 4 AndAlso CInt(parts(4)) = CInt(FormWindowState.Maximized) Then frm.WindowState = FormWindowState.Maximized
            Else
                ctrl.Bounds = bounds
            End If
        Catch ex As Exception
            LogEvent("Unable to restore the bounds of " & ctrl.Name & ": " & ex.Message)
        End Try
    End Sub
End Module
