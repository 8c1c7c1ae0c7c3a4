' Handles session expiry. StartExpirationTimer starts ExpirationTimer, which waits until five
' minutes before the given expiry, shows a warning on the UI dispatcher, waits the five minutes,
' and then restarts the control center through ControlCenterActions.Restart. The first wait is
' split into chunks because Task.Delay accepts at most Integer.MaxValue milliseconds, about 24.8
' days. Only the log helper and the constant are shared; no state is kept between calls.
Imports System.Windows
Imports IxbeDor.Services

Namespace ControlCenter.Classes
    Public NotInheritable Class TokenExpirationManager
        Private Sub New()
        End Sub

        Private Const GracePeriodMinutes As Integer = 5

        Public Shared Sub StartExpirationTimer(absoluteExpirationDate As DateTime)
            ' The Task is not awaited, so this returns as soon as ExpirationTimer reaches its
            ' first Await.
            ExpirationTimer(absoluteExpirationDate).ConfigureAwait(True)
        End Sub

        Private Shared Sub ShowWarning()
            ' BeginInvoke queues the dialog on the UI thread and returns at once, so the final
            ' countdown starts without waiting for the user.
            Application.Current.Dispatcher.BeginInvoke(
                            (Sub()
                                 Dim dialogService = New WindowService.WindowService()
                                 dialogService.SetParent(objControlCenter)

                                 ' An OK result logs an acknowledgement; any other result is
                                 ' logged as an automatic close.
                                 LogMessage(If(dialogService.ShowDialog(
                                    $"For security reasons, your session will expire in {GracePeriodMinutes} minutes. Please save any changes that you have made and logout.",
                                    "Warning", WindowService.Enums.DialogButtons.OK) = WindowService.Enums.DialogResult.OK,
                                 "Timeout warning dialog acknowledged.", "Timeout warning dialog automatically closed."))
                             End Sub))
        End Sub

        ''' <summary>
        ''' Splits the wait into pieces no larger than Integer.MaxValue; for example, 3,000,000,000
        ''' ms becomes 2,147,483,647 followed by 852,516,353.
        ''' </summary>
        Private Shared Function GetDelayChunks(time As TimeSpan) As IEnumerable(Of Integer)
            Dim ms As Double = time.TotalMilliseconds
            Dim list As New List(Of Integer)
            Dim maxValue As Double = Integer.MaxValue

            Do While (ms - maxValue > 0)
                ms -= maxValue
                list.Add(Integer.MaxValue)
            Loop

            list.Add(Convert.ToInt32(ms))
            Return list

        End Function

        Private Shared Sub LogMessage(message As String)
            Dim properties As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
                {"LOCATION", NameOf(TokenExpirationManager)},
                {"MESSAGE", message}
            }

            g_Logger.LoggingHelper.LogInformational(properties)
        End Sub

        Private Shared Async Function ExpirationTimer(absoluteExpirationDate As DateTime) As Task
            ' Compared against DateTime.UtcNow, so absoluteExpirationDate must be in UTC or the
            ' warning time shifts by the local offset.
            Dim timeUntilWarning As TimeSpan = absoluteExpirationDate.AddMinutes(-GracePeriodMinutes).Subtract(DateTime.UtcNow)
            LogMessage($"Timer started. WAIT_TIME={timeUntilWarning}")
            'warn user
            For Each chunk As Integer In GetDelayChunks(timeUntilWarning)
                Await Task.Delay(chunk)
            Next

            LogMessage("Showing timeout warning.")
            ShowWarning()

            Dim timeUntilTimeout As TimeSpan = TimeSpan.FromMinutes(GracePeriodMinutes)
            LogMessage($"It's the final countdown. NEW_WAIT_TIME={timeUntilTimeout}")
            ' Counted from when the warning is queued, not from when the dialog closes.
            Await Task.Delay(timeUntilTimeout)
            ControlCenterActions.Restart()
        End Function
    End Class
End Namespace
