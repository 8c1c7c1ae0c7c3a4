Namespace ControlCenter.Classes
    Public NotInheritable Class ControlCenterActions

        Private Sub New()
        End Sub

        Public Shared Sub Restart()
            g_Logger.LogInformational("Restarting control center.")
            ' ToList takes a snapshot first, so closing windows cannot change the collection
            ' during the loop.
            For Each owner As System.Windows.Window In objControlCenter.OwnedWindows.Cast(Of System.Windows.Window)().ToList()
                owner.Close()
            Next

            Try
                Application.Restart()
                objControlCenter.ForceClose()
            Catch ex As Exception
                g_Logger.LogException(ex, "Application restart failed.")
                Application.Exit()
            End Try
        End Sub

    End Class
End Namespace
