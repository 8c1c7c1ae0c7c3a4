Partial Class CrystalReport_Reports_DS

    Partial Public Class usp_GetReportResults_ReportingServicesRow

        ''' <summary>
        ''' A row of the usp_GetReportResults_ReportingServices table, made by the table from its row
        ''' builder (as the rows of every typed data set are).
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class
