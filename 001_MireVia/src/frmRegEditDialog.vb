' A dialog for editing one registry-style entry, its name and its data. The constructor fits the
' layout and title to the value type and uses the mode to unlock the name, the value or both.
' Every text change reruns the name and value checks, and OK is enabled only while both pass. The
' value box filters key presses by type. For DWORD and QWORD values the radio buttons convert the
' text between decimal and hex, and OK turns hex back into decimal before it sets DialogResult.
Option Strict Off
Option Explicit On

Public Class frmRegEditDialog

    Dim tTip As ToolTip
    ''' <summary>
    ''' Existing names for the duplicate check in ValidateName; this stays Nothing when the caller
    ''' passes no list.
    ''' </summary>
    Dim m_keyNames As List(Of String)
    ''' <summary>
    ''' 1 unlocks the name, 2 unlocks the value and 3 unlocks both; the constructor leaves both
    ''' boxes as designed for any other number.
    ''' </summary>
    Dim m_mode As Integer
    Dim m_type As String
    ''' <summary>
    ''' Holds lowercase letters only, so txtValue_KeyPress lowers each typed character before the
    ''' lookup.
    ''' </summary>
    Dim hexchars As List(Of Char) = New List(Of Char)({"a"c, "b"c, "c"c, "d"c, "e"c, "f"c})
    Dim m_disallowDupeName As Boolean

    Public Sub New(Name As String, Value As String, Type As String, Mode As Integer, Optional KeyNames As List(Of String) = Nothing, Optional DisallowDupeName As Boolean = False)

        If KeyNames IsNot Nothing Then
            m_keyNames = KeyNames
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        tTip = New ToolTip
        m_disallowDupeName = DisallowDupeName

        Me.txtName.Text = Name
        Me.txtValue.Text = Value
        Me.m_type = Type
        Me.m_mode = Mode

        ' Only the DWORD and QWORD case leaves grpBase visible; string, binary and multi-string
        ' types hide it.
        Select Case Type

            Case "REG_SZ", "REG_BINARY", "Binary Value", "String Value"

                Me.grpBase.Visible = False

                Me.Height = 155
                Me.Width = 360
                pnlMain.Width = Me.Width - 25

                Me.Text = "Edit String"
                Me.pnlBase.Height = 46
                Me.pnlStringData.Width = pnlBase.Width

                Me.rbHex.Checked = False

                ' Binary data uses the string layout and differs only in the label describing the
                ' expected text.
                If Type = "REG_BINARY" Or Type = "Binary Value" Then
                    Me.lblTextValueData.Text = "Value Data: (Comman Separated hex values (ex: 56,A5,4F,92))"
                    txtValue.Text = Value
                End If

            Case "REG_DWORD", "DWORD Value", "REG_QWORD", "QWORD Value"

                If Type = "REG_DWORD" OrElse Type = "DWORD Value" Then
                    Me.Text = "Edit DWORD"
                Else
                    Me.Text = "Edit QWORD"
                End If
                Me.Height = 190
                Me.Width = 325

            Case "REG_MULTI_SZ"

                Me.grpBase.Visible = False
                Me.Height = 300
                Me.Width = 360
                pnlMain.Width = Me.Width - 25

                Me.txtValue.Multiline = True
                txtValue.AcceptsReturn = True
                Me.txtValue.Height = 192
                Me.txtValue.ScrollBars = ScrollBars.Both
                Me.Text = "Edit Multi-String"
                Me.pnlBase.Height = 192 + 26
                Me.pnlStringData.Width = pnlBase.Width
                ' Multi-string data arrives comma-separated and each comma becomes a line break;
                ' "a,b" shows as "a", "b" and then a line holding one space.
                If Value <> "" Then
                    Me.txtValue.Text = txtValue.Text.Replace(",", vbCrLf) + vbCrLf + " "
                End If
                Me.rbHex.Checked = False

        End Select
        ' Applies after every case; a type matched by no case keeps the designer size plus 40.
        Me.Height = Me.Height + 40

        Me.lblError.Visible = False

        ' The error label is moved only when the name is editable, which is the only time the
        ' duplicate-name error can show.
        If Mode = 1 Or Mode = 3 Then
            Me.lblError.Location = New Point(Me.lblError.Left, pnlMain.Height - 4 * Me.lblError.Height)
            Me.txtName.BackColor = Color.White
            Me.txtName.ReadOnly = False
        End If

        If Mode = 2 Or Mode = 3 Then
            Me.txtValue.BackColor = Color.White
            Me.txtValue.ReadOnly = False
        End If

        ' Runs the checks once up front so that OK starts disabled when the initial fields fail.
        UpdateFormState()

    End Sub

    Private Sub rbHex_CheckedChanged(sender As Object, e As EventArgs) Handles rbHex.CheckedChanged

        Try

            If Me.rbHex.Checked Then
                Me.rbDec.Checked = False
                ' Decimal "26" becomes "1A"; if the text cannot be converted (empty, too large or
                ' not a number), the exception is swallowed and the text stays as it was.
                Me.txtValue.Text = CULng(Me.txtValue.Text).ToString("X")
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub rbDec_CheckedChanged(sender As Object, e As EventArgs) Handles rbDec.CheckedChanged

        Try

            If Me.rbDec.Checked Then
                Me.rbHex.Checked = False
                ' The "&H" prefix makes the conversion read the text as hex, so "1A" becomes "26";
                ' failures leave the text unchanged.
                Me.txtValue.Text = CULng("&H" + Me.txtValue.Text)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Try
            If Me.rbHex.Checked Then
                ' The caller always receives decimal text; "1A" is returned as "26". If the
                ' conversion throws, an error is shown and the dialog stays open.
                Try
                    Me.txtValue.Text = CULng("&H" + Me.txtValue.Text)
                Catch
                    lblError.Text = "Error: Value cannot be converted"
                    lblError.Visible = True
                    Return
                End Try
            End If
            ' Bounds are saved only on the success path; the hex-error Return above skips both
            ' this and Close.
            Settings.setObjectBounds(Me)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch
        End Try

        ' Also runs if anything in the Try throws, and the dialog then closes without an OK
        ' result.
        Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Settings.setObjectBounds(Me)
        Close()

    End Sub

    Private Sub MEKeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Try

            Select Case e.KeyCode

                Case Keys.F7 'Spell Check
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If

                Case Keys.F8 'Closes Window
                    Close()

                Case Keys.F6 'Applies Changes
                    Me.btnOK.PerformClick()

                Case Keys.F1 'Brings up web page for help
                    OpenHelp(Me.Name)

                Case Keys.F12 'Searches for Text
                    Search(Me)

                ' Enter in the value box does nothing here, so a multi-line value can take new
                ' lines; elsewhere it clicks Cancel or OK depending on focus.
                Case Keys.Enter 'Use Enter As Tab
                    If Me.ActiveControl Is Me.btnCancel Then
                        btnCancel.PerformClick()
                    ElseIf Not Me.ActiveControl Is txtValue Then
                        btnOK.PerformClick()
                    End If

            End Select

        Catch
        End Try

    End Sub

    Private Sub anyText_TextChanged(sender As Object, e As EventArgs) Handles txtValue.TextChanged, txtName.TextChanged

        UpdateFormState()

    End Sub

    ''' <summary>
    ''' When the name is editable, an empty name returns False and leaves the error label and colour
    ''' as they were; when it is not editable, the name always passes.
    ''' </summary>
    Private Function ValidateName() As Boolean

        Dim retVal As Boolean = False

        If m_mode = 1 Or m_mode = 3 Then
            If Not txtName.Text = "" Then

                ' The list lookup ignores case, so "Foo" and "foo" are duplicates.
                If m_disallowDupeName AndAlso m_keyNames.Exists(Function(k) String.Equals(k, txtName.Text, StringComparison.OrdinalIgnoreCase)) Then
                    lblError.Visible = True
                    lblError.Text = "Error: Duplicate Key Name"
                    txtName.BackColor = Color.Red
                    retVal = False
                Else
                    lblError.Visible = False
                    txtName.BackColor = Color.White
                    retVal = True
                End If

            End If
        Else
            retVal = True
        End If
        Return retVal

    End Function

    Private Function ValidateValue() As Boolean

        Dim retVal As Boolean = False

        If m_mode = 2 Or m_mode = 3 Then
            If m_type = "REG_BINARY" Or m_type = "Binary Value" Then

                ' The match starts at the beginning of the text and must equal the whole text.
                ' "56,A5" and "56," pass. "5" fails because the pattern matches "" at the start.
                Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(txtValue.Text, "(([a-fA-F0-9]{2}),)*([a-fA-F0-9]{2}){0,1}")
                If Not m.Value = txtValue.Text Then
                    txtValue.BackColor = Color.Red
                    lblError.Text = "Error: Misformatted binary expression"
                    lblError.Visible = True
                    retVal = False
                Else
                    lblError.Visible = False
                    txtValue.BackColor = Color.White
                    ' Empty text passes the pattern but still returns False, so OK stays disabled.
                    If Not txtValue.Text = "" Then
                        retVal = True
                    End If
                End If

            Else

                ' Types other than binary need only non-empty text here; their format is enforced
                ' by key filtering.
                If Not txtValue.Text = "" Then
                    retVal = True
                End If

            End If
        Else
            retVal = True
        End If
        Return retVal

    End Function

    Private Function ValidateFormFields() As Boolean

        ' Non-short-circuit And runs both checks every time, so each one colours its own box.
        ' Label changes from the value check come last and override those from the name check.
        Return ValidateName() And ValidateValue()

    End Function

    Private Sub UpdateFormState()

        If ValidateFormFields() Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If

    End Sub

    Private Sub txtValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValue.KeyPress

        Dim kc As Char = e.KeyChar

        ' Control characters such as Backspace pass through so that editing keys keep working.
        If Char.IsControl(kc) Then Exit Sub

        Select Case m_type

            Case "REG_DWORD", "DWORD Value", "REG_QWORD", "QWORD Value"

                ' In hex mode, digits and a-f in either case are allowed; in decimal mode, only
                ' digits are allowed.
                If Me.rbHex.Checked Then

                    If hexchars.Contains(Char.ToLower(kc)) Or Char.IsDigit(kc) Then

                    Else
                        e.Handled = True
                    End If

                Else
                    If Char.IsDigit(kc) Then
                    Else
                        e.Handled = True
                    End If
                End If

            ' Binary text allows hex digits and commas; string and multi-string types are not
            ' filtered.
            Case "REG_BINARY", "Binary Value"

                If hexchars.Contains(Char.ToLower(kc)) Or Char.IsDigit(kc) Or kc = "," Then
                Else
                    e.Handled = True
                End If

        End Select

    End Sub

End Class
