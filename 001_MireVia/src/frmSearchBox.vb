''' <summary>
''' Closes the dialog with DialogResult.OK when the OK button is clicked.
''' </summary>
Public Class frmSearchBox

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
