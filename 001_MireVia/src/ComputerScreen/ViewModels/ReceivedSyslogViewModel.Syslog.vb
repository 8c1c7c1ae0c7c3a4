Namespace ComputerScreen.ViewModels
    ''' <summary>
    ''' A syslog message the probe received, as its syslog list shows it: when it was recorded,
    ''' the message as received, and the same message laid out for reading (empty when the
    ''' list shows the raw text).
    ''' </summary>
    Partial Public Class ReceivedSyslogViewModel
        Public Property DateRecorded As Date
        Public Property SysLog As String
        Public Property FormattedSysLog As String
    End Class
End Namespace
