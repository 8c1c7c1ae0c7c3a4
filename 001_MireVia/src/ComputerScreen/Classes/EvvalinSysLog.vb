Namespace ComputerScreen
    ''' <summary>
    ''' The syslog facilities a probe's syslog monitor can match, by the facility code of the
    ''' syslog protocol (RFC 5424) that the monitor stores.
    ''' </summary>
    Public NotInheritable Class EvvalinSysLog
        Private Sub New()
        End Sub

        Public Class Facility
            Public Sub New(id As Integer, name As String)
                Me.Id = id
                Me.Name = name
            End Sub

            Public ReadOnly Property Id As Integer
            Public ReadOnly Property Name As String
        End Class

        Public Shared ReadOnly Property Facilities As New List(Of Facility) From {
            New Facility(0, "Kernel"),
            New Facility(1, "User"),
            New Facility(2, "Mail"),
            New Facility(3, "System Daemons"),
            New Facility(4, "Security/Authorization"),
            New Facility(5, "Syslogd"),
            New Facility(6, "Line Printer"),
            New Facility(7, "Network News"),
            New Facility(8, "UUCP"),
            New Facility(9, "Clock Daemon"),
            New Facility(10, "Security/Authorization (private)"),
            New Facility(11, "FTP Daemon"),
            New Facility(12, "NTP"),
            New Facility(13, "Log Audit"),
            New Facility(14, "Log Alert"),
            New Facility(15, "Clock Daemon (2)"),
            New Facility(16, "Local 0"),
            New Facility(17, "Local 1"),
            New Facility(18, "Local 2"),
            New Facility(19, "Local 3"),
            New Facility(20, "Local 4"),
            New Facility(21, "Local 5"),
            New Facility(22, "Local 6"),
            New Facility(23, "Local 7")
        }
    End Class
End Namespace
