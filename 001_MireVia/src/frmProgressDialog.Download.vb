''' <summary>
''' Progress of a file download shown in the dialog (the handlers a WebClient's download events
''' are joined to): the bar and the bytes received follow the download, and the
''' dialog closes when it ends (reporting an error or a cancel).
''' </summary>
Partial Public Class frmProgressDialog

    Public Sub DownloadProgUpdated(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ProgressValue = e.ProgressPercentage
        lblDetails.Text = String.Format("{0:N0} of {1:N0} KB", e.BytesReceived \ 1024, Math.Max(0, e.TotalBytesToReceive) \ 1024)
    End Sub

    Public Sub DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' The bar is disabled first, so closing asks no confirmation.
        pbarProgress.Enabled = False
        If e.Cancelled Then
            lblDetails.Text = "Download cancelled."
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("The download failed: " & e.Error.Message, lblTitle.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ProgressValue = 100
        End If
        Me.Close()
    End Sub

End Class
