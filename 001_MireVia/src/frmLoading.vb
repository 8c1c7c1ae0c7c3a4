''' <summary>
''' Displays loading progress. SetStatus writes text to one of four labels chosen by an item number,
''' and SetProgressBarStatus shows or hides a progress bar. Both call DoEvents so the change paints
''' even while the caller keeps the UI thread busy, and both silently swallow any exception. The two
''' delegate types match these methods' signatures.
''' </summary>
Public Class frmLoading

    Private Sub frmLoading_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.BringToFront()
    End Sub

    Public Sub SetStatus(ByVal StatusText As String)
        ' Item 0 falls to Case Else, so this overload writes to lblStatus.
        SetStatus(StatusText, 0)
    End Sub

    Public Sub SetStatus2(ByVal StatusText As String, ByVal StatusItem As Integer)
        SetStatus(StatusText, StatusItem)
    End Sub

    Public Sub SetStatus(ByVal StatusText As String, ByVal StatusItem As Integer)
        Try
            ' Only 1, 2 and 3 pick their own label; any other number, including negative ones,
            ' goes to lblStatus.
            Select Case StatusItem
                Case 1
                    Me.lblStatus1.Text = StatusText
                Case 2
                    Me.lblStatus2.Text = StatusText
                Case 3
                    Me.lblStatus3.Text = StatusText
                Case Else
                    Me.lblStatus.Text = StatusText
            End Select
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Public Delegate Sub SetStatusDelegate(ByVal StatusText As String, ByVal StatusItem As Integer)
    Public Delegate Sub LoadingSetProgressDelegate(Value As Integer, Max As Integer)

    Public Sub SetProgressBarStatus(ByVal Value As Integer, ByVal Max As Integer)
        Try
            ' -1 hides the bar and ignores Max.
            If Value = -1 Then
                Me.pbDownload.Visible = False
            Else
                ' Maximum is set before Value so a new Value up to Max stays in range. A Value
                ' above Max or below zero throws, and the Catch swallows it, leaving the bar as it
                ' was.
                Me.pbDownload.Maximum = Max
                Me.pbDownload.Value = Value
                Me.pbDownload.Visible = True
                Me.pbDownload.BringToFront()
                System.Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
