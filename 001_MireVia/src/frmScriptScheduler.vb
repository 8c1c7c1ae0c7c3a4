''' <summary>
''' Lets the user schedule a script and fill in its parameters. The constructor stores the script ID
''' and passes the client-script flag to UcScriptSchedule1. Load reads the script's comma-separated
''' parameter names and builds one label and text box row for each name, prefilled from that
''' control's txtParameters text. OK validates the schedule, copies the label and text box pairs
''' into EnteredParamaters and closes with DialogResult.OK. Callers should read the dictionary only
''' after OK.
''' </summary>
Public Class frmScriptScheduler

    Dim m_ItemID As Integer
    Dim m_ID As Integer
    Dim m_ScriptID As Integer
    Public m_style As Integer

    Dim objDB As db

    ''' <summary>
    ''' Filled only in btnOk_Click and keyed by parameter name.
    ''' </summary>
    Public EnteredParamaters As New Dictionary(Of String, String)
    ''' <summary>
    ''' Kept parallel with parameterLabelBoxList, so index i pairs a name with its value box.
    ''' </summary>
    Private parameterTextBoxList As New List(Of TextBox)
    Private parameterLabelBoxList As New List(Of Label)

    ''' <summary>
    ''' m_ScriptID must be set here because Load uses it in the database queries.
    ''' </summary>
    Sub New(ScriptID As Integer, ClientScript As Boolean)
        m_ScriptID = ScriptID
        Call InitializeComponent()
        UcScriptSchedule1.ClientScript = ClientScript
        ModCombos(Me)
    End Sub

    Private Sub frmScheduler_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        objDB = Nothing
    End Sub

    ''' <summary>
    ''' Passed to BeginInvoke when the form has to close during Load.
    ''' </summary>
    Private Sub CloseMe()
        Me.Close()
    End Sub

    Private Sub frmScheduler_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cPackedScript As New clsPackedScript
        objDB = objdbfrm
        Dim Parameters As String
        ' The flag chooses whether parameter names come from LT_Scripts or from Scripts.
        If g_UsingPackedScripts Then
            Parameters = objDB.GetValue("Select Parameters From LT_Scripts where ScriptID=" & m_ScriptID, "").Trim
        Else
            Parameters = objDB.GetValue("Select Parameters From Scripts where ScriptID=" & m_ScriptID, "").Trim
        End If

        If Not CBool(objConfig.Prop("QAMode", "False")) Then
            Me.Text = "Run Script " & objCache.Scripts(m_ScriptID.ToString).ToString
        End If

        If Parameters.Trim.Length > 0 Then
            GroupBox4.Controls.Clear()
            Dim paramList = Parameters.Split(","c)
            ' Only five or fewer parameter names can be scheduled from this form.
            If paramList.Length > 5 Then
                MsgBox("Script requires too many parameters to be scheduled and must be run from another script.", MsgBoxStyle.Critical)
                ' BeginInvoke runs the close after Load has returned, not in the middle of the
                ' Load handler.
                BeginInvoke(New MethodInvoker(AddressOf CloseMe))
                Return
            End If

            ' Prefill text holds "|"-separated name=value pairs, for example "Name=Bob|Count=3".
            ' With parameter names "Name,Count", the two boxes get "Bob" and "3".
            Dim EnteredParameters = UcScriptSchedule1.txtParameters.Text.Split("|"c)

            Dim paramTable As New TableLayoutPanel
            paramTable.ColumnCount = 2
            paramTable.RowCount = EnteredParameters.Length + 1
            paramTable.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            paramTable.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            Dim paramRowCount As Integer = 0
            For Each Parameter In paramList
                Dim paramTextBox As New TextBox
                Dim paramLabel As New Label
                ' Each row is a fixed 28 pixels, which matches the height worked out below.
                paramTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 28))
                paramLabel.AutoSize = True
                paramLabel.TextAlign = ContentAlignment.MiddleLeft
                paramLabel.Text = Parameter
                paramLabel.Dock = DockStyle.Left
                paramTable.Controls.Add(paramLabel, 0, paramRowCount)
                parameterLabelBoxList.Add(paramLabel)
                For Each EnteredParameter In EnteredParameters
                    Dim splitParameter = EnteredParameter.Split("="c)
                    ' The loop does not stop at a match, so if a name repeats, the last pair wins.
                    ' Entries without "=" are skipped.
                    If splitParameter.Length > 1 AndAlso Parameter = System.Uri.UnescapeDataString(splitParameter(0)) Then
                        paramTextBox.Text = System.Uri.UnescapeDataString(splitParameter(1))
                    End If
                Next
                paramTextBox.Dock = DockStyle.Fill
                paramTable.Controls.Add(paramTextBox, 1, paramRowCount)
                parameterTextBoxList.Add(paramTextBox)

                paramRowCount = paramRowCount + 1
            Next
            ' Adds one more 28-pixel row after the parameter rows and places an empty label in it.
            paramTable.RowStyles.Add(New RowStyle(SizeType.Absolute, 28))
            paramTable.Controls.Add(New Label(), 0, paramRowCount)
            paramTable.Dock = DockStyle.Fill

            GroupBox4.Controls.Add(paramTable)
            ' Three parameters give a height of 28*3+20 = 104.
            GroupBox4.Height = 28 * (paramList.Count) + 20
            Me.Height = GroupBox4.Height + pnlSchedule_Bottom.Height + UcScriptSchedule1.Height + 40
        Else
            ' With no parameters, the inner parameters panel is shown instead, and the form height
            ' leaves out GroupBox4.
            GroupBox4.Visible = False
            UcScriptSchedule1.pnlParameters.Visible = True
            UcScriptSchedule1.GroupBox6.Height = 95
            Me.Height = pnlSchedule_Bottom.Height + UcScriptSchedule1.Height + 40
        End If
    End Sub

#Region " Buttons "

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' A non-empty error string keeps the form open, and nothing is copied.
        Dim ErrorString As String = UcScriptSchedule1.ValidateSchedule()
        If ErrorString <> "" Then
            MsgBox(ErrorString)
            Exit Sub
        End If

        EnteredParamaters.Clear()
        ' Pairs are matched by index. If two labels share a name, the later text box value wins.
        If parameterTextBoxList.Count = parameterLabelBoxList.Count Then
            For i As Integer = 0 To parameterLabelBoxList.Count - 1
                If EnteredParamaters.ContainsKey(parameterLabelBoxList(i).Text) Then
                    EnteredParamaters(parameterLabelBoxList(i).Text) = parameterTextBoxList(i).Text
                Else
                    EnteredParamaters.Add(parameterLabelBoxList(i).Text, parameterTextBoxList(i).Text)
                End If
            Next
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' Cancel is set only while the button caption reads "Cancel".
            If Button4.Text = "Cancel" Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Catch
        End Try
    End Sub

    Private Sub MEKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' F1 opens help, F7 spell-checks when a checker exists, F8 closes the form and F12
            ' searches.
            Select Case e.KeyCode
                Case Keys.F1
                    OpenHelp(Me.Name)
                Case Keys.F7
                    If Not g_SpellCheck Is Nothing Then
                        g_SpellCheck.SpellCheck(Me)
                    End If
                Case Keys.F8
                    Me.Close()
                Case Keys.F12
                    Search(Me)
            End Select
        Catch
        End Try
    End Sub
#End Region

End Class
