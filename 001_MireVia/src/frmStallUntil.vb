''' <summary>
''' Shows a calendar that allows only one date, from today onward, and closes with an OK result when
''' the button is pressed.
''' </summary>
Public Class frmStallUntil

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmDatePicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set up default date ranges
        mcStallDate.TodayDate = Now
        mcStallDate.MinDate = Now
        mcStallDate.MaxSelectionCount = 1
        ' Preselects today, so a date is selected even if OK is pressed untouched.
        mcStallDate.SetDate(Now)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub


End Class
