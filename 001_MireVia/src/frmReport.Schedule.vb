Imports EvvaLin.Interfaces

' The report schedule list of the report window: the scheduled mailings of reports
' (reportscheduler), set up on first use and refreshed on every call.
Partial Public Class frmReport

    ' The list is filled when it first shows (its tab is opened).
    Private Sub lablistviewReportSchedule_Load(sender As Object, e As EventArgs) Handles lablistviewReportSchedule.Load
        fillLabListViewReportSchedule()
    End Sub

    Friend Sub fillLabListViewReportSchedule()
        Try
            If lablistviewReportSchedule.m_objdb Is Nothing Then
                Dim l As New ILabListView.LabListViewProperties
                ' Arguments inside IFNULL are separated by ';;', as the field list is split on commas.
                l.fieldlist = "Reports.Name as `Report`,IFNULL(Clients.Name;;'Not Specified') as `Client`,ReportScheduler.Subject as `Subject`,ReportScheduler.TimeToSend as `Time To Send`,ReportScheduler.Interval as `Interval`,ReportScheduler.Selection as `Selection`"
                l.columnlist = "Report,Client,Subject,Time To Send,Interval"
                l.hiddenlist = "Selection"
                l.body = "From (ReportScheduler Join Reports on Reports.ReportID=ReportScheduler.ReportID) Left Join Clients on Clients.ClientID=ReportScheduler.ClientID"
                l.where = ""
                l.idColumn = "ReportScheduler.ScheduleID"
                l.sortField = "Report"
                l.groupField = ""
                l.sortOrder = 0
                l.filterControl = ""
                l.formatControl = ""
                l.iconControl = ""
                l.imageList = objFrmMain.imgListNav
                l.settingsName = "Report Schedule"
                With lablistviewReportSchedule
                    .m_objdb = objdbfrm
                    .Properties = l
                End With
            End If
            lablistviewReportSchedule.RefreshList()
        Catch ex As Exception
            LogEvent("Error at 'frmReport.vb -> fillLabListViewReportSchedule'.  Message: " & ex.Message)
        End Try
    End Sub

End Class
