' Turns a GeneralComputerInfo into a status line. The update, standby and shutdown markers give a
' dated message, and zero or a value of another type gives Nothing. Any other value is shown as an
' uptime in days, hours, minutes and seconds.
Imports System.Globalization
Namespace ComputerScreen.Converters
Public Class ComputerUptimeToStringConverter
    Implements Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements Windows.Data.IValueConverter.Convert
        Dim periodToConvert = TryCast(value, Classes.GeneralComputerInfo)
        If periodToConvert Is Nothing Then
            Return Nothing
        End If

        ' ToShortDateString formats with the current thread culture, not with the culture
        ' argument.
        Dim lastContact As String = periodToConvert.ComputerLastContact.ToShortDateString
        Select Case periodToConvert.ComputerUpTime
            ' The marker cases are matched before Case Else, so their enum values are never read
            ' as minutes.
            Case Classes.ComputerUpTimeEnum.UpdateStarted : Return String.Format("Update started on {0}", lastContact)
            Case Classes.ComputerUpTimeEnum.Standby : Return String.Format("Standby on {0}", lastContact)
            Case Classes.ComputerUpTimeEnum.Shutdown : Return String.Format("Shutdown on {0}", lastContact)
            Case 0 : Return Nothing
            Case Else
                ' ComputerUpTime is read as minutes: minutes times 60 seconds times 10,000,000
                ' ticks per second. For example, 1500 gives 90,000 seconds, shown as "1d 1h 0m
                ' 0s".
                Dim uptime = New TimeSpan(periodToConvert.ComputerUpTime * 60 * 10000000)
                Return String.Format("{0}d {1}h {2}m {3}s", uptime.Days, uptime.Hours, uptime.Minutes, uptime.Seconds)
        End Select
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
