Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' Editing windows: an edit of a field enables saving (group, monitors, schedules), a report's
''' advanced option enables its row and its ticket search button sits inside its row.
''' </summary>
<Collection("Forms")>
Public Class EditorFormsTests
    Public Sub New()
        SignInForForms()
        Run("DELETE FROM mastergroups WHERE Name='ftest group'")
    End Sub

    <Fact>
    Public Sub Group_ChangeOfGroupTypeEnablesSave()
        Run("INSERT INTO mastergroups (Name, FullName) VALUES ('ftest group','ftest group')")
        Dim id As Integer = CInt(Run("SELECT GroupID FROM mastergroups WHERE Name='ftest group'"))
        Using frm As New frmGroup(id), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.False(frm.btnSave.Enabled)
            frm.cbxGroupType.SelectedIndex = If(frm.cbxGroupType.SelectedIndex = 1, 0, 1)
            Assert.True(frm.btnSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseMonitor_EditOfTheNameEnablesSave()
        Using frm As New frmDAgents(0, 0), closer As New DialogCloser()
            ShowWindow(frm)
            frm.txtName.Text = "ftest database monitor"
            Assert.True(frm.btnSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Schedule_EditOfTheNameEnablesSave()
        Using frm As New frmSchedule(0), closer As New DialogCloser()
            ShowWindow(frm)
            frm.btnSave.Enabled = False
            frm.txtName.Text = "ftest schedule"
            Assert.True(frm.btnSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Report_AdvancedOptionEnablesItsRow()
        Using frm As New frmReport(0), closer As New DialogCloser()
            frm.chkAdv1.Checked = True
            Assert.True(frm.pnlAdv1.Enabled)
            frm.chkAdv1.Checked = False
            Assert.False(frm.pnlAdv1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Report_TicketSearchButtonSitsInsideItsRow()
        Using frm As New frmReport(0), closer As New DialogCloser()
            ShowWindow(frm)
            Assert.True(frm.btnSearchTicketID.Right <= frm.pnlTicketID.ClientSize.Width)
        End Using
    End Sub

End Class
