''' <summary>
''' A debugging dialog that lets the user force the outcome of one script function as either success
''' or failure, with a result message. The constructor stores the function number, two parameters
''' and any override text already set. The Load handler parses that text to preselect the type and
''' message. LoadOverrideResults then decides, per function number, whether the message comes from a
''' list of canned results or from a free text box. Save refuses to close until a type other than
''' the first entry is chosen, then takes the message from whichever control is visible.
''' </summary>
Public Class frmScriptsDebugSettings
    ''' <summary>
    ''' Drives the Select Case in LoadOverrideResults that picks the message choices.
    ''' </summary>
    Private functionId As Integer
    ''' <summary>
    ''' Used with param2 to fill the file names into the canned messages.
    ''' </summary>
    Private param1 As String
    Private param2 As String
    ''' <summary>
    ''' Expected in the form "Override: Success: message" or "Override: Failure: message"; empty
    ''' means no override yet.
    ''' </summary>
    Private overrideValue As String
    Private tempValue As String()
    Private overrideMsg As String

    Sub New(ByVal scriptFunctionId As Integer, Optional p1 As String = "", Optional p2 As String = "", Optional overValue As String = "")
        InitializeComponent()
        functionId = scriptFunctionId
        param1 = p1
        param2 = p2
        overrideValue = overValue
    End Sub

    Private Sub frmScriptsDebugSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'fill in the options for the type of success or error to override
        OverrideTypeCombo.SelectedIndex = 0 'default to the Please Make Selection
        If Not overrideValue = "" Then
            ' The limit of 3 keeps any colons inside the message together. For example, "Override:
            ' Failure: ERR x:y" gives "Override", " Failure" and " ERR x:y", and trimming the
            ' third part gives "ERR x:y".
            tempValue = overrideValue.Split(New Char() {":"c}, 3)
            OverrideMsgCombo.Text = tempValue(2).Trim
            ' Copied to the text box as well, so the message survives whichever control
            ' LoadOverrideResults leaves visible.
            OverrideMsgTextBox.Text = OverrideMsgCombo.Text
        End If
        ' With an empty override neither prefix matches, and the type stays at index 0.
        If overrideValue.StartsWith("Override: Success:") Then
            OverrideTypeCombo.SelectedIndex = 1
        ElseIf overrideValue.StartsWith("Override: Failure:") Then
            OverrideTypeCombo.SelectedIndex = 2
        End If
        'set the Override Message
        LoadOverrideResults()
    End Sub

    ''' <summary>
    ''' Runs after the Load handler has set the message text, so it adds items beneath the existing
    ''' text.
    ''' </summary>
    Private Sub LoadOverrideResults()
        Select Case functionId
            ' The combo can be edited, so the user may pick a canned result or type one.
            Case 19 '(WriteFile)
                OverrideMsgCombo.Items.Add("ERR Parameters are incorrect.")  '0
                OverrideMsgCombo.Items.Add(String.Format("ERR Access Denied writing to Local File {0} Or connection interrupted.", param1)) '2
                OverrideMsgCombo.Items.Add(String.Format("OK File Exists and is Current")) '3
                OverrideMsgCombo.Items.Add(String.Format("OK Downloaded File {0} and saved as {1}", param1, param2)) '4
                OverrideMsgCombo.Items.Add(String.Format("ERR Could not Download file {0}", param2)) '5
                OverrideMsgCombo.Items.Add(String.Format("ERR Download File Failed with Error: ")) '6
                OverrideMsgTextBox.Visible = False
                OverrideMsgCombo.Visible = True
            Case 28, 200 '(GetFile - Get a File from Path), (GetFile without {||})
                OverrideMsgCombo.Items.Add("ERR Parameters are incorrect.")  '0
                OverrideMsgCombo.Items.Add(String.Format("OK Found File {0} in Cache and copied to {1}", param1, param2))  '1
                OverrideMsgCombo.Items.Add(String.Format("ERR Access Denied writing to Local File {0} Or connection interrupted.", param1)) '2
                OverrideMsgCombo.Items.Add(String.Format("OK File Exists and is Current")) '3
                OverrideMsgCombo.Items.Add(String.Format("OK Downloaded File {0} and saved as {1}", param1, param2)) '4
                OverrideMsgCombo.Items.Add(String.Format("ERR Could not Download file {0}", param2)) '5
                OverrideMsgCombo.Items.Add(String.Format("ERR Download File Failed with Error: ")) '6
                OverrideMsgTextBox.Visible = False
                OverrideMsgCombo.Visible = True
            Case 201 'Get File with Default path
                OverrideMsgCombo.Items.Add("ERR Parameters are incorrect.")  '0
                OverrideMsgCombo.Items.Add(String.Format("ERR Access Denied writing to Local File {0} Or connection interrupted.", param1)) '2
                OverrideMsgCombo.Items.Add(String.Format("OK File Exists and is Current")) '3
                OverrideMsgCombo.Items.Add(String.Format("OK Downloaded File {0} and saved as {1}", param1, param2)) '4
                OverrideMsgCombo.Items.Add(String.Format("ERR Could not Download file {0}", param2)) '5
                OverrideMsgCombo.Items.Add(String.Format("ERR Download File Failed with Error: ")) '6
                OverrideMsgTextBox.Visible = False
                OverrideMsgCombo.Visible = True
            ' These functions take a free text result. The type list is replaced and locked at
            ' index 1, so the index 0 check in SaveBtn_Click always passes for them.
            Case 22, 30, 58, 133, 138, 188, 189 To 194, 204 To 210, 223 'Run VBScript, Pre Check Read only Registry key Custom, Pre Check Write Registry Key, Pre Check Delete Registry Key
                OverrideMsgTextBox.Visible = True
                OverrideMsgCombo.Visible = False

                'clear the Override Type dropdown
                OverrideTypeCombo.Items.Clear()
                OverrideTypeCombo.Items.AddRange(New Object() {"Not used", "(No Selection Available)", "not used"})
                OverrideTypeCombo.SelectedIndex = 1 'default to Success Selection
                OverrideTypeCombo.Enabled = False
            Case Else
                OverrideMsgTextBox.Visible = True
                OverrideMsgCombo.Visible = False
                ' Only the combo text is blanked; the loaded message remains in the text box.
                OverrideMsgCombo.Text = ""
        End Select

    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As EventArgs) Handles SaveBtn.Click
        Try
            ' Index 0 means no choice was made. The message box shows and the dialog stays open.
            If OverrideTypeCombo.SelectedIndex = 0 Then
                MsgBox("Please Select Either Success or Failure.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Visibility set by LoadOverrideResults decides which control supplies the message.
            If OverrideMsgCombo.Visible = True Then
                overrideMsg = OverrideMsgCombo.Text
            Else
                overrideMsg = OverrideMsgTextBox.Text
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On an exception the dialog stays open, and only the log records the failure.
            modUtil.LogEvent("ScriptDebugger: Exception setting Overrides:" & ex.Message)
        End Try
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        ' Closes without setting DialogResult to OK, so a caller that checks for OK sees no
        ' change.
        Me.Close()
    End Sub
End Class
