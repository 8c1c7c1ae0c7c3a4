''' <summary>
''' A user control that pairs a text box with a button opening a modal script text editor aimed at
''' that text box and at the host form's save and cancel buttons. Any edit enables the host's save
''' button. The box accepts dropped text at the drop point, and F2 opens replacements for it.
''' </summary>
Public Class ucTextBoxButton

    Public Property ParentSaveButton As Button
    Public Property ParentCancelButton As Button


    Private Sub ButtonMore_Click(sender As Object, e As EventArgs) Handles ButtonMore.Click
        ' The button stays disabled while the editor is open, and the editor receives it as
        ' Caller.
        ButtonMore.Enabled = False
        Dim f As New frmScriptTextEditor
        f.Caller = ButtonMore
        f.ParentSaveButton = ParentSaveButton
        f.ParentCancelButton = ParentCancelButton
        f.TargetTextBox = TextBoxText
        f.ShowDialog()
        f.Dispose()

    End Sub
    Private Sub TextBoxText_TextChanged(sender As Object, e As EventArgs) Handles TextBoxText.TextChanged
        Try
            ' If ParentSaveButton was never assigned, the exception is logged instead of being
            ' raised.
            ParentSaveButton.Enabled = True
        Catch ex As Exception
            LogEvent("Error at 'frmScripts.vb -> TextBoxText_TextChanged'.  Message: " & ex.Message)
        End Try
    End Sub
    Private Sub ParamDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBoxText.DragOver
        Try

            If e.Data.GetDataPresent(DataFormats.Text) Then
                ' Only text data gets the Move effect; anything else gets None, so the drop is
                ' refused.
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub ParamDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBoxText.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Then
            Dim box As TextBox = CType(sender, TextBox)
            Dim cursorLocation As Integer
            ' An empty box takes the dropped text whole.
            If box.Text = "" Then
                box.Text = e.Data.GetData(DataFormats.Text)
            Else
                ' The +1 puts the text after the character under the pointer: with "abc" and the
                ' pointer over index 1, the drop goes between "ab" and "c".
                cursorLocation = box.GetCharIndexFromPosition(box.PointToClient(New Point(e.X, e.Y))) + 1
                box.Text = box.Text.Substring(0, cursorLocation) & CType(e.Data.GetData(DataFormats.Text), String) & box.Text.Substring(cursorLocation)
            End If



        End If

    End Sub
    Private Sub ParamDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBoxText.DragEnter
        Try

            If e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
        End Try
    End Sub


    Private Sub TextBoxText_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxText.KeyUp
        Try

            Select Case e.KeyCode
                Case Keys.F2
                    ' Runs when F2 is released, passing the host form and this text box.
                    modUtil.ShowReplacements(Me.ParentForm, "", 0, -2, Me.TextBoxText)
            End Select

        Catch
            'nop
        End Try
    End Sub
End Class
