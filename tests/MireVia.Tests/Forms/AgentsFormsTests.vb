Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The monitor window: an edit of the new monitor's name turns its Close button into Add.
''' </summary>
<Collection("Forms")>
Public Class AgentsFormsTests
    Implements IDisposable

    Public Sub New()
        SignInForForms()
        modMain.objPlugin = LoaderWithoutAddOns()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modMain.objPlugin = Nothing
    End Sub

    <Fact>
    Public Sub Monitor_EditOfTheNameEnablesAdd()
        Using frm As New frmAgents(1, 0, frmAgents.RemoteDeviceType.ComputerMonitor), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.Equal("New Monitor", frm.Text)
            Assert.False(frm.btnAddSaveClose.Enabled)
            frm.txtName.Text = "qtest monitor"
            Assert.True(frm.btnAddSaveClose.Enabled)
            Assert.Equal("Add", frm.btnAddSaveClose.Text)
        End Using
    End Sub
End Class
