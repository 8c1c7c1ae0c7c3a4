' A Windows Forms control for editing one message: its name, subject, sender, rich-text body,
' urgent and root-only flags, an optional response script with parameters and a time window, and
' its attached questions. Assigning Message fills the controls through ucMessage_Display, and user
' edits raise ItemChanged, which turns the save button on or off. Questions are edited in child
' controls inside pnlQuestions, whose QuestionSaved and QuestionCancelled events update
' m_Message.Questions. Removed questions wait in m_DeletedQuestions until ucMessage_Save stores
' the message, stores each question, then deletes or resets each queued one. m_ItemEdit is raised
' while controls are filled in code, so their change handlers stay quiet.
Imports MireVia.Forms

Public Class ucMessageEditor

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent
        Initialize
    End Sub

    ''' <summary>
    ''' Drops the references to the message and the removal queue once the control is disposed.
    ''' </summary>
    Private Sub ucMessageEditor_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        m_Message = Nothing
        If (Not m_DeletedQuestions Is Nothing) Then
            m_DeletedQuestions.Clear
            m_DeletedQuestions = Nothing
        End If
        m_ItemEdit = False
    End Sub
    Private Sub ucMessageEditor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        
    End Sub

    ''' <summary>
    ''' Resets every field to a blank message, which is also what the Clear button uses.
    ''' </summary>
    Private Sub Initialize()
        ' Set first so that filling the controls below raises no ItemChanged.
        m_ItemEdit = True

        If (Not m_Message.Questions Is Nothing) Then
            m_Message.Questions.Clear
        End If

        m_DeletedQuestions = New ArrayList
        cbxQuestions.Items.Clear
        ' Combo items are stored as text, a null character, then an ID, so this placeholder
        ' carries ID 0.
        cbxQuestions.Items.Add("New Question" & vbNullChar & "0")
        cbxQuestions.Items.AddRange(modMessage.getQuestionsList.ToArray)
        cbxQuestions.SelectedIndex = 0

        cbxScripts.Items.Clear
        cbxScripts.Items.Add("Select a Response Script" & vbNullChar & "0")
        cbxScripts.Items.AddRange(modMain.objCache.Scriptslist.ToArray)
        cbxScripts.SelectedIndex = 0
        modUtil.ModCombos(cbxScripts)

        txtName.Text = ""
        txtSubject.Text = ""
        txtImageURL.Text = ""
        txtBody.Clear
        txtBody1.Clear
        ' The sender defaults to the email of the current user.
        txtFrom.Text = g_Permissions.User.Email
        mnuRootOnly.Checked = True
        mnuUrgent.Checked = False
        txtScriptParameters.Text = ""
        ' The default script window covers today, from 00:01 to 23:59.
        dtpStartTime.Value = New DateTime(Now.Year, Now.Month, Now.Day, 0, 1, 0)
        dtpEndTime.Value = New DateTime(Now.Year, Now.Month, Now.Day, 23, 59, 0)
        ToggleQuestionPanel(False)

        m_ItemEdit = False
    End Sub

    ''' <summary>
    ''' Both splitters use the highlight colour while the mouse is over them and go back to the
    ''' control colour when it leaves.
    ''' </summary>
    Private Sub Splitter1_MouseEnter(sender As Object, e As System.EventArgs) Handles Splitter1.MouseEnter, Splitter2.MouseEnter
        CType(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter1_MouseLeave(sender As Object, e As System.EventArgs) Handles Splitter1.MouseLeave, Splitter2.MouseLeave
        CType(sender, Splitter).BackColor = SystemColors.Control
    End Sub

    Private Sub btnClear_Click(sender As Object, e As System.EventArgs) Handles btnClear.Click
        Initialize()
        ' Raising ItemChanged re-checks the save button; after a reset the name is empty, so it
        ' turns off.
        RaiseEvent ItemChanged(sender)
    End Sub

    ''' <summary>
    ''' Copies a stored message into the controls; a message with ID 0 only gets an empty question
    ''' list.
    ''' </summary>
    Private Sub ucMessage_Display()
        m_ItemEdit = True

        If (m_Message.MessageID > 0) Then
            txtName.Text = m_Message.Name
            txtSubject.Text = m_Message.Subject
            txtImageURL.Text = m_Message.ImageUrl
            txtFrom.Text = m_Message.From
            txtBody1.Clear
            txtBody.Clear
            ' A body starting with "{" is loaded as RTF; any other body is trimmed and added as
            ' plain text. Both body boxes are filled, but saving reads only txtBody1.
            If (m_Message.Body.StartsWith("{")) Then
                txtBody1.RTF = m_Message.Body
                txtBody.AppendRtf(m_Message.Body)
            Else
                txtBody1.txtInput.AppendTextAsRtf(m_Message.Body.Trim)
                txtBody.AppendTextAsRtf(m_Message.Body.Trim)
            End If

            mnuRootOnly.Checked = (m_Message.RootOnly <> 0)
            mnuUrgent.Checked = (m_Message.Urgent <> 0)

            If (m_Message.ScriptID > 0) Then
                For Each cboItem As Object In cbxScripts.Items
                    ' Matching on the null character plus the ID keeps script 12 from matching an
                    ' item whose ID is 112, because the character before "12" there is "1", not
                    ' the null.
                    If (cboItem.ToString.EndsWith(vbNullChar & m_Message.ScriptID)) Then
                        cbxScripts.SelectedIndex = cbxScripts.Items.IndexOf(cboItem)
                        Exit For
                    End If
                Next

                txtScriptParameters.Text = m_Message.Parameters
                ' The pickers throw on dates outside their allowed range, and in that case both
                ' fall back to the current time.
                Try
                    dtpStartTime.Value = m_Message.StartTime
                    dtpEndTime.Value = m_Message.EndTime
                Catch ex As Exception
                    dtpStartTime.Value = Now
                    dtpEndTime.Value = Now
                End Try
            Else
                cbxScripts.SelectedIndex = 0
                dtpStartTime.Value = Now
                dtpEndTime.Value = Now
            End If
        Else
            m_Message.Questions = New ArrayList
        End If

        RefreshQuestionList()
        m_ItemEdit = False
    End Sub

    ''' <summary>
    ''' Copies the controls into m_Message and stores it; questions are written only when the
    ''' returned message ID is positive.
    ''' </summary>
    Private Sub ucMessage_Save()
        m_Message.Name = txtName.Text
        m_Message.Subject = txtSubject.Text
        m_Message.From = txtFrom.Text
        m_Message.Body = txtBody1.RTF
        ' CheckState is Unchecked (0) or Checked (1), which ucMessage_Display reads back with a
        ' test for non-zero.
        m_Message.RootOnly = mnuRootOnly.CheckState
        m_Message.Urgent = mnuUrgent.CheckState
        m_Message.ImageUrl = txtImageURL.Text
        m_Message.ScriptID = modUtil.GetIDFromCombo(cbxScripts)
        m_Message.Parameters = txtScriptParameters.Text
        m_Message.StartTime = dtpStartTime.Value
        m_Message.EndTime = dtpEndTime.Value

        m_Message.MessageID = save_Message(m_Message)
        If (m_Message.MessageID > 0) Then
            Dim tmpQuestion As _Question

            If (m_Message.Questions.Count > 0) Then
                For Each question As Object In m_Message.Questions
                    tmpQuestion = question
                    ' Each question is linked to the message ID first, and the ID returned by
                    ' saveQuestion is stored back.
                    tmpQuestion.MessageID = m_Message.MessageID
                    tmpQuestion.QuestionID = saveQuestion(tmpQuestion)
                Next
            End If

            If (m_DeletedQuestions.Count > 0) Then
                For Each delQuestion In m_DeletedQuestions
                    tmpQuestion = delQuestion
                    ' Only questions that were already stored are touched; one still in use
                    ' elsewhere is reset instead of deleted.
                    If (tmpQuestion.QuestionID > 0) AndAlso (tmpQuestion.MessageID > 0) Then
                        If (questionInUse(tmpQuestion.QuestionID)) Then
                            resetQuestion(tmpQuestion.QuestionID)
                        Else
                            deleteQuestion(tmpQuestion.QuestionID)
                        End If
                    End If

                Next
                m_DeletedQuestions.Clear
            End If

            btnSave.Enabled = False
            RaiseEvent MessageSaved(m_Message)
        End If
    End Sub

    ''' <summary>
    ''' Adds a question, either a copy of the one picked in cbxQuestions or a new one written in an
    ''' editor.
    ''' </summary>
    Private Sub btnNewQuestion_Click(sender As Object, e As System.EventArgs) Handles btnNewQuestion.Click
        If (m_ItemEdit) Then
            Return
        End If
        If (pnlQuestions.Controls.Count > 0) Then
            ' An editor in the panel means a question is being edited and has not been saved yet.
            If (TypeOf(pnlQuestions.Controls(0)) Is ucQuestionEditor) Then
                If (MsgBox("Your question has not been saved. Do you want to continue without saving?", MsgBoxStyle.YesNo, "Continue without saving?") = MsgBoxResult.No) Then
                    Return
                End If
            End If
        End If

        ToggleQuestionPanel()
        If (cbxQuestions.SelectedIndex > 0) Then
            Dim question As _Question = getQuestion(modUtil.GetIDFromCombo(cbxQuestions))
            ' A question already used elsewhere gets ID 0 here, so it is added as a new record. It
            ' skips the editor, and QuestionSaved appends it because ID 0 never matches.
            If (questionInUse(question.QuestionID)) Then
                question.QuestionID = 0
            End If
            question.MessageID = 0
            QuestionSaved(question)
        Else
            Dim editor As New ucQuestionEditor
            pnlQuestions.Controls.Add(editor)
            With editor
                .Dock = DockStyle.Fill
                AddHandler .QuestionSaved, AddressOf QuestionSaved
                AddHandler .QuestionCancelled, AddressOf QuestionCancelled
            End With
        End If
    End Sub

    Private Sub btnDeleteQuestion_Click(sender As Object, e As System.EventArgs) Handles btnDeleteQuestion.Click
        If (m_ItemEdit) Then
            Return
        End If
        ' The first selected row's index is also its index in m_Message.Questions, since
        ' RefreshQuestionList builds the rows in list order.
        If (MsgBox("Are you sure you want to delete the question [ " & CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question).Name & " ] permanently?", Microsoft.VisualBasic.vbYesNo, "Delete " & CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question).Name & "?") = MsgBoxResult.Yes) Then
            ' This deletes from the store at once, unlike Remove, which waits for the save.
            deleteQuestion(CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question).QuestionID)
            m_Message.Questions.Remove(CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question))
            ucMessage_Display
            cbxQuestions.Items.Clear
            cbxQuestions.Items.Add("New Question" & vbNullChar & "0")
            cbxQuestions.Items.AddRange(getQuestionsList.ToArray)
            cbxQuestions.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' With no row selected, the editor opens empty.
    ''' </summary>
    Private Sub btnEditQuestion_Click(sender As Object, e As System.EventArgs) Handles btnEditQuestion.Click
        If (m_ItemEdit) Then
            Return
        End If
        ToggleQuestionPanel()
        Dim editor As New ucQuestionEditor
        pnlQuestions.Controls.Add(editor)
        With editor
            .Dock = DockStyle.Fill
            If (lstQuestions.SelectedItems.Count > 0) Then
                .Question = CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question)
            End If
            AddHandler .QuestionSaved, AddressOf QuestionSaved
            AddHandler .QuestionCancelled, AddressOf QuestionCancelled
        End With
    End Sub

    ''' <summary>
    ''' Removes the selected questions from the message only; the ones already stored are queued for
    ''' deletion at save time.
    ''' </summary>
    Private Sub btnRemoveQuestion_Click(sender As Object, e As System.EventArgs) Handles btnRemoveQuestion.Click
        If (lstQuestions.SelectedItems.Count > 0) Then
            Dim question As _Question

            For Each item As ListViewItem In lstQuestions.SelectedItems
                Try
                    ' A Tag that is not in the list gives index -1, indexing then throws, and the
                    ' empty Catch skips that row.
                    question = m_Message.Questions(m_Message.Questions.IndexOf(CType(item.Tag, _Question)))
                    If (question.QuestionID > 0) Then
                        m_DeletedQuestions.Add(question)
                    End If
                    RaiseEvent ItemChanged(question)
                    m_Message.Questions.Remove(question)
                    question = Nothing
                Catch
                End Try
            Next
            RefreshQuestionList
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        ucMessage_Save
        ' The control is disposed straight after ucMessage_Save returns.
        Me.Dispose
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        ' Passing Nothing lets the listener tell a cancel apart from a save.
        RaiseEvent MessageSaved(Nothing)
        Me.Dispose
    End Sub

    ''' <summary>
    ''' Replaces the question with the same non-zero ID, or appends the question if none matches; a
    ''' sender that is not a _Question is ignored.
    ''' </summary>
    Private Sub QuestionSaved(sender As Object)
        If (TypeOf (sender) Is _Question) Then
            Dim found As Boolean = False
            Dim tmpQuestion As _Question

            For Each question As Object In m_Message.Questions
                tmpQuestion = question
                If (tmpQuestion.QuestionID <> 0) Then
                    If (tmpQuestion.QuestionID = CType(sender, _Question).QuestionID) Then
                        m_Message.Questions(m_Message.Questions.IndexOf(tmpQuestion)) = CType(sender, _Question)
                        found = True
                        Exit For
                    End If
                End If
            Next

            If (Not found) Then
                m_Message.Questions.Add(CType(sender, _Question))
            End If
            found = False
            RaiseEvent ItemChanged(sender)
            ToggleQuestionPanel(False)
            RefreshQuestionList()

        End If
    End Sub

    Private Sub QuestionCancelled(sender As Object)
        ToggleQuestionPanel(False)
    End Sub

    ''' <summary>
    ''' Closes the question panel and rebuilds the list view and the question combo from
    ''' m_Message.Questions.
    ''' </summary>
    Private Sub RefreshQuestionList()
        ToggleQuestionPanel(False)
        lstQuestions.Items.Clear
        cbxQuestions.Items.Clear
        cbxQuestions.Items.Add("New Question" & vbNullChar & "0")
        cbxQuestions.Items.AddRange(getQuestionsList.ToArray)

        Dim tmpQuestion As _Question

        For Each question As Object In m_Message.Questions
            tmpQuestion = question
            With lstQuestions.Items.Add(tmpQuestion.Name)
                .Tag = tmpQuestion
                .SubItems.Add(tmpQuestion.Body)
                ' The third column is added only when TypeData is not empty.
                If (tmpQuestion.TypeData.Length > 0) Then
                    .SubItems.Add(tmpQuestion.TypeData)
                End If
            End With
            Try
                For i As Integer = 0 To cbxQuestions.Items.Count - 1
                    ' Takes out the first combo entry whose text starts with this question's name,
                    ' so questions already attached are not offered again.
                    If cbxQuestions.Items(i).ToString.StartsWith(tmpQuestion.Name) Then
                        cbxQuestions.Items.Remove(cbxQuestions.Items(i))
                        cbxQuestions.SelectedIndex = 0
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        Next

        ' Adding stays possible up to five questions: with 4 the button is on, and after a fifth
        ' is added the count is 5 and it turns off.
        btnNewQuestion.Enabled = (m_Message.Questions.Count <= 4)
    End Sub

    Private Sub lstQuestions_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstQuestions.SelectedIndexChanged
        If (lstQuestions.SelectedItems.Count > 0) Then
            btnRemoveQuestion.Enabled = True
            If (lstQuestions.SelectedItems.Count = 1) Then
                ' Opening the panel disposes whatever it held, including an open editor, before
                ' the read-only view is added.
                ToggleQuestionPanel()
                Dim questionView As New ucQuestion
                pnlQuestions.Controls.Add(questionView)
                With questionView
                    .Dock = DockStyle.Fill
                    .Question = CType(m_Message.Questions(lstQuestions.SelectedItems(0).Index), _Question)
                    ' A question used elsewhere cannot be edited or deleted from here.
                    btnEditQuestion.Enabled = Not questionInUse(.Question.QuestionID)
                    btnDeleteQuestion.Enabled = Not questionInUse(.Question.QuestionID)
                End With
            Else
                btnEditQuestion.Enabled = False
                btnDeleteQuestion.Enabled = False
            End If
        Else
            ToggleQuestionPanel(False)
            btnRemoveQuestion.Enabled = False
            btnEditQuestion.Enabled = False
            btnDeleteQuestion.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Makes the drop-down list as wide as the combo and skips a zero width.
    ''' </summary>
    Private Sub cbxScripts_Resize(sender As Object, e As System.EventArgs) Handles cbxScripts.Resize
        Try
            If (CType(sender, ComboBox).Width > 0) Then
                CType(sender, ComboBox).DropDownWidth = CType(sender, ComboBox).Width
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cbxScripts_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxScripts.SelectedIndexChanged
        ' Index 0 is the placeholder, so the script fields are enabled only once a real script is
        ' picked.
        If (cbxScripts.SelectedIndex > 0) Then
            pnlScriptParameters.Enabled = True
            pnlStartTime.Enabled = True
            pnlEndTime.Enabled = True
        Else
            pnlScriptParameters.Enabled = False
            pnlStartTime.Enabled = False
            pnlEndTime.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Typing in any text field counts as a change unless the controls are being filled in code.
    ''' </summary>
    Private Sub Changed_KeyUps(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyUp, txtSubject.KeyUp, txtFrom.KeyUp, txtImageURL.KeyUp, txtScriptParameters.KeyUp, txtBody.KeyUp, txtBody1.KeyUp
        If (m_ItemEdit) Then
            Return
        End If

        RaiseEvent ItemChanged(sender)
    End Sub

    Private Sub Changed_Values(sender As Object, e As System.EventArgs) Handles dtpEndTime.ValueChanged, dtpStartTime.ValueChanged, cbxScripts.SelectedIndexChanged
        If (m_ItemEdit) Then
            Return
        End If

        RaiseEvent ItemChanged(sender)
    End Sub

    ''' <summary>
    ''' The menu items toggle themselves and always raise ItemChanged, whatever m_ItemEdit is.
    ''' </summary>
    Private Sub mnuUrgent_Click(sender As Object, e As System.EventArgs) Handles mnuUrgent.Click
        mnuUrgent.Checked = Not mnuUrgent.Checked

        RaiseEvent ItemChanged(sender)
    End Sub

    Private Sub mnuRootOnly_Click(sender As Object, e As System.EventArgs) Handles mnuRootOnly.Click
        mnuRootOnly.Checked = Not mnuRootOnly.Checked

        RaiseEvent ItemChanged(sender)
    End Sub

    ''' <summary>
    ''' Required fields are shaded MistyRose while empty and return to the window colour once they
    ''' have text.
    ''' </summary>
    Private Sub RequiredItems_Changed(sender As Object, e As EventArgs) Handles txtName.TextChanged, txtSubject.TextChanged, txtFrom.TextChanged, txtBody.SelectionChanged, txtBody.TextChanged
        If (CType(sender, Control).Text.Length > 0) Then
            CType(sender, Control).BackColor = SystemColors.Window
        Else
            CType(sender, Control).BackColor = Color.MistyRose
        End If
    End Sub

    ''' <summary>
    ''' Saving is allowed only when both the name and the subject have text.
    ''' </summary>
    Private Sub ucMessageEditor_ItemChanged(sender As Object) Handles Me.ItemChanged
        If txtName.Text = String.Empty Or txtSubject.Text = String.Empty Then
            btnSave.Enabled = False
        Else
            btnSave.Enabled = True
        End If
    End Sub


    Private Sub pnlQuestions_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles pnlQuestions.ControlAdded

    End Sub

    Private Sub pnlQuestions_ControlRemoved(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles pnlQuestions.ControlRemoved

    End Sub

    ''' <summary>
    ''' The Fill-docked panel is brought to the front last, so it takes the space left below the
    ''' Top-docked list and splitter. Both branches dispose the old question controls.
    ''' </summary>
    Private Sub ToggleQuestionPanel(Optional show As Boolean = True)
        If (show) Then
            pnlQuestionList.Dock = DockStyle.Top
            pnlQuestionList.BringToFront
            Splitter1.Visible = True
            Splitter1.Dock = DockStyle.Top
            Splitter1.BringToFront
            pnlQuestions.Visible = True
            DisposeQuestionControls()
            pnlQuestions.Controls.Clear
            pnlQuestions.Dock = DockStyle.Fill
            pnlQuestions.BringToFront
        Else
            pnlQuestionList.Dock = DockStyle.Fill
            pnlQuestionList.BringToFront
            Splitter1.Visible = False
            pnlQuestions.Visible = False
            DisposeQuestionControls()
            pnlQuestions.Controls.Clear
        End If
    End Sub

    Private Sub DisposeQuestionControls()
        ' The loop runs backwards because disposing a child removes it from Controls, which shifts
        ' the later indexes.
        For i As Integer = pnlQuestions.Controls.Count - 1 To 0 Step -1
            pnlQuestions.Controls(i).Dispose()
        Next
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Lets the owner save without disposing the control, unlike btnSave.
    ''' </summary>
    Friend Sub Save()
        ucMessage_Save
    End Sub

    Friend Property Message As Object
        Get
            Return m_Message
        End Get
        Set(value As Object)
            ' A value that is not a _Message is ignored, but the display still runs with the
            ' current message.
            If TypeOf (value) Is _Message Then
                m_Message = value
            End If
            ucMessage_Display
        End Set
    End Property

    ''' <summary>
    ''' The message being edited; ucMessage_Save writes the control values into it.
    ''' </summary>
    Dim m_Message As _Message
    ''' <summary>
    ''' Stored questions removed from the message, kept until the next successful save deletes or
    ''' resets them.
    ''' </summary>
    Dim m_DeletedQuestions As ArrayList
    ''' <summary>
    ''' True while code fills the controls; the change handlers check it to avoid raising
    ''' ItemChanged.
    ''' </summary>
    Dim m_ItemEdit As Boolean
    Event ItemChanged(ByVal sender As Object)
    Event MessageSaved(ByVal sender As Object)

    Private Sub txtBody1_Load(sender As Object, e As EventArgs) Handles txtBody1.Load

    End Sub
    
#End Region

End Class
