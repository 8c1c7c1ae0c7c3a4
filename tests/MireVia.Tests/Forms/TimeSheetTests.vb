Imports System.Windows.Forms
Imports MireVia
Imports Xunit

''' <summary>
''' The time sheet window (frmTimeSheet): opened on a slip, it lists the day's slips and loads
''' that slip into the editor.
''' </summary>
<Collection("Forms")>
Public Class TimeSheetTests
    <Fact>
    Public Sub TimeSheet_OpenedOnASlipAtMidnightListsAndLoadsIt()
        SignInForForms()
        Dim slipId As Integer = CInt(Run("INSERT INTO timeslips (UserID, Hours, Mins, Description, Date) VALUES (@p0, 1, 15, 'rvb midnight backup', CURDATE()); SELECT LAST_INSERT_ID()", modMain.g_Permissions.User.UserID))
        Try
            Using frm As New frmTimeSheet(modMain.g_Permissions.User.UserID, slipId), closer As New DialogCloser()
                ShowWindow(frm)
                Application.DoEvents()
                Assert.Contains(CStr(slipId), frm.lstTimeSheet.Items.Cast(Of ListViewItem)().Select(Function(i) CStr(i.Tag)))
                Assert.Equal("rvb midnight backup", frm.txtDesc.Text)
            End Using
        Finally
            Run("DELETE FROM timeslips WHERE TimeSlipID = @p0", slipId)
        End Try
    End Sub
End Class
