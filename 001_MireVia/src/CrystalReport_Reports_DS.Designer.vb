Partial Class CrystalReport_Reports_DS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class usp_GetReportResults_ReportingServicesDataTable
        Inherits Global.System.Data.DataTable
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class usp_GetReportResults_ReportingServicesRow
        Inherits Global.System.Data.DataRow
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Partial Public Class usp_GetReportResults_ReportingServicesRowChangeEvent
        Inherits Global.System.EventArgs
        
    End Class
    
End Class
