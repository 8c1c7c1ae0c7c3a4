''' <summary>
''' Construction and disposal of the report manager.
''' frmReport.vb repeats the declarations of frmReport.BrandingControls.vb, frmReport.FilterControls.Designer.vb and
''' frmReport.Load.vb, frmReport.ReportFilters.vb and frmReport.FilterPanels.vb and stays out of the build; what it alone added (the component container and
''' Dispose) is here.
''' </summary>
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' reportID selects that report in the tree when the window opens; 0 selects none.
    ''' </summary>
    Public Sub New(Optional ByVal reportID As Integer = 0)
        MyBase.New()
        InitializeComponent()
        Me.ReportID = reportID
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
