''' <summary>
''' What the caller hands the wizard: the ticket and report
''' categories its lists offer, and the routine the finished monitor goes to.
''' </summary>
Partial Public Class NewDeviceMonitorWizard

    Friend Property TicketCategories As List(Of modUtil.SimpleDataHolder)
        Get
            Return _TicketCategories
        End Get
        Set(value As List(Of modUtil.SimpleDataHolder))
            _TicketCategories = value
        End Set
    End Property

    Friend Property ReportCategories As List(Of modUtil.SimpleDataHolder)
        Get
            Return _ReportCategories
        End Get
        Set(value As List(Of modUtil.SimpleDataHolder))
            _ReportCategories = value
        End Set
    End Property

    Public Property Callback As System.Action(Of GroupMonitor)
        Get
            Return _Callback
        End Get
        Set(value As System.Action(Of GroupMonitor))
            _Callback = value
        End Set
    End Property

End Class
