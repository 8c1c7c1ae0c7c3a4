' Provides a modal-style editor for a script held in another form's TextBox. Load copies the
' target text in, disables the parent's cancel button and leaves Save disabled until the first
' edit. The Save button sets DoSave and closes the form. FormClosing then writes the text back, or
' asks about unsaved edits, before re-enabling the parent controls. Dragged text or dropped files
' are spliced in at the drop point.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports EvvaLinControls
Public Class frmScriptTextEditor

    Public Property Caller As Control
    ''' <summary>
    ''' TextBox to load and return
    ''' </summary>
    Public Property TargetTextBox As TextBox
    Dim DoSave As Boolean = False
    Dim Unsaved As Boolean = False
    Public Loaded As Boolean = True
    Public Property ParentSaveButton As Button
    Public Property ParentCancelButton As Button
    Public Property SelectedText As String = ""


    Private Sub ScriptTextEditorTextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ScriptTextEditorTextBox.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F2
                    ' F2 is caught on key up, and any exception from ShowReplacements is swallowed
                    ' by the empty Catch.
                    ShowReplacements(Me, "", 0, -2, ScriptTextEditorTextBox)

            End Select
        Catch

        End Try

    End Sub

    Private Sub ScriptTextEditorTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ScriptTextEditorTextBox.KeyDown 'basic shortcut tests
        If e.KeyCode = Keys.A Then
            If e.Control Then
                ScriptTextEditorTextBox.SelectAll()
            End If
        End If
    End Sub


    Private Sub frmScriptTextEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bmp As Bitmap = My.Resources.Script_Edit
        Dim hIcon As IntPtr = bmp.GetHicon
        ' The icon is cloned so the form owns its own copy before the native handle from GetHicon
        ' is destroyed on the next line.
        Me.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        LibWrap.DestroyIcon(hIcon)

        Loaded = True

        ' Setting Text raises TextChanged, which marks the editor dirty, so the flag and Save
        ' button are reset after this assignment.
        ScriptTextEditorTextBox.Text = TargetTextBox.Text

        Unsaved = False
        ScriptTextEditorSave.Enabled = False

        ' Puts the caret at the end of the loaded text.
        ScriptTextEditorTextBox.Select(ScriptTextEditorTextBox.Text.Length, 0)

        ParentCancelButton.Enabled = False


    End Sub

    Private Sub ScriptTextEditorSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptTextEditorSave.Click
        DoSave = True
        Me.Close()

    End Sub

    Private Sub ScriptTextEditorClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptTextEditorClose.Click
        Me.Close()
    End Sub

    Private Sub ScriptTextEditorTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptTextEditorTextBox.TextChanged
        ScriptTextEditorSave.Enabled = True
        Unsaved = True
    End Sub

    Private Sub frmScriptTextEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If DoSave = True Then
            TargetTextBox.Text = ScriptTextEditorTextBox.Text
            ParentSaveButton.Enabled = True
        ElseIf Unsaved = True Then
            ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel button set, so the
            ' reply is Yes, No or Cancel.
            Dim result = MsgBox("Save unsaved changes?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Script Text Editor Unsaved!")
            If result = MsgBoxResult.Yes Then
                TargetTextBox.Text = ScriptTextEditorTextBox.Text
                ParentSaveButton.Enabled = True
            ElseIf result = MsgBoxResult.Cancel Then
                ' Cancel keeps the editor open and leaves the parent's buttons as they are; No
                ' falls through, dropping the edits.
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' These steps run on every close that isn't cancelled, whether or not anything was saved.
        Caller.Enabled = True
        ParentCancelButton.Enabled = True
        Loaded = False
    End Sub

    Private Sub ScriptTextEditorTextBox_DragDrop(sender As Object, e As DragEventArgs) Handles ScriptTextEditorTextBox.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) = True Then
            Dim sc As TextBox = CType(sender, TextBox)
            Dim position As Integer
            If sc.Text = "" Then
                sc.Text = CType(e.Data.GetData(DataFormats.Text), String)
            Else
                ' The text is split after the character under the drop point: for "abc" dropped
                ' over index 1, position is 2 and the result is "ab" + dropped + "c".
                position = sc.GetCharIndexFromPosition(sc.PointToClient(New Point(e.X, e.Y))) + 1
                sc.Text = sc.Text.Substring(0, position) & CType(e.Data.GetData(DataFormats.Text), String) & sc.Text.Substring(position)
            End If

        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim sc As TextBox = CType(sender, TextBox)
            Dim position As Integer
            Dim builder As New System.Text.StringBuilder
            Dim filePaths() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Try
                For Each filePath As String In filePaths
                    If System.IO.File.Exists(filePath) Then
                        ' Each existing file's contents are added in drop order, each followed by
                        ' a line break, and paths that don't exist are skipped.
                        builder.AppendLine(System.IO.File.ReadAllText(filePath))
                    End If
                Next
            Catch ex As Exception
                ' After a read error, whatever was read before the failure is still inserted
                ' below.
                MessageBox.Show(String.Format("There was an error reading file(s): {0}", ex.Message), "File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            If sc.Text = "" Then
                sc.Text = builder.ToString
            Else
                position = sc.GetCharIndexFromPosition(sc.PointToClient(New Point(e.X, e.Y))) + 1
                sc.Text = sc.Text.Substring(0, position) & builder.ToString & sc.Text.Substring(position)
            End If
        End If

    End Sub


    Private Sub ScriptTextEditorTextBox_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles ScriptTextEditorTextBox.DragOver, Me.DragOver
        Try
            ' This handler serves both the TextBox and the form, and it focuses the form while
            ' something is dragged over it.
            If Not Me.Focused Then
                Focus()
            End If
            If e.Data.GetDataPresent(DataFormats.Text) OrElse
                e.Data.GetDataPresent(DataFormats.FileDrop) Then
                ' Only text or file drops are accepted, matching the two cases DragDrop handles.
                e.Effect = DragDropEffects.All
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
