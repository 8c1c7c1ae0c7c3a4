' A user control that shows one message (subject, sender, body, image and an urgent marker) and
' presents its questions one at a time. Setting Message resets the question cursor and calls
' DisplayMessage, which ends by calling DisplayQuestion. DisplayQuestion discards the previous
' ucQuestion child and builds a new one for the current index. Next and Previous move that cursor
' with wraparound. An answer from the child is written back into the message's Questions list and
' raised again as QuestionAnswered, and Respond raises MessageFinished with the whole message.
' Most handlers catch and discard every exception.
Imports MireVia.modMessage

Public Class ucMessage

    ''' <summary>
    ''' Current message, read by nearly every member, so Message should be set before navigation,
    ''' Questions or AllQuestionsAnswered are used.
    ''' </summary>
    Dim m_Message As _Message

    Dim m_ShowQuestions As Boolean = True

    ''' <summary>
    ''' Zero-based position in m_Message.Questions of the question on screen; m_LastQuestionIndex
    ''' holds the position before each Next or Previous move.
    ''' </summary>
    Dim m_QuestionIndex As Integer = 0
    Dim m_LastQuestionIndex As Integer = 0

    ''' <summary>
    ''' QuestionAnswered passes the answered _Question as sender, while MessageFinished passes the
    ''' whole _Message.
    ''' </summary>
    Public Event QuestionAnswered(ByVal sender As Object)
    Public Event MessageFinished(ByVal sender As Object)

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub ucMessage_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Me.m_QuestionIndex = 0
        Me.m_LastQuestionIndex = 0
    End Sub

    Private Sub ucMessage_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
        End Select
    End Sub

    Private Sub ucMessage_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Subject must be assigned before setUrgent, which rebuilds the label from it. Any exception,
    ''' such as a missing Body, silently skips the remaining steps, including DisplayQuestion.
    ''' </summary>
    Private Sub DisplayMessage()
        Try

            Me.lblSubject.Text = m_Message.Subject
            Me.lblFrom.Text = m_Message.From
            ' A body that starts with "{" is passed through as RTF; anything else goes through
            ' AppendTextAsRtf. Either way the box is cleared first so only this body is shown.
            Me.txtBody.Clear()
            If (m_Message.Body.StartsWith("{")) Then
                Me.txtBody.AppendRtf(m_Message.Body)
            Else
                Me.txtBody.AppendTextAsRtf(m_Message.Body)
            End If

            Me.pbxImage.Image = modUtil.LoadImageFromUrl(m_Message.ImageUrl)

            ' Any positive Urgent value marks the message urgent; zero or negative shows the plain
            ' subject.
            If (m_Message.Urgent > 0) Then
                Me.setUrgent(True)
            Else
                Me.setUrgent(False)
            End If
            Me.DisplayQuestion()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the question panel from scratch on every call, so the child never carries state
    ''' between questions.
    ''' </summary>
    Private Sub DisplayQuestion()
        Dim q As ucQuestion
        Try
            For i As Integer = Me.pnlQuestions.Controls.Count - 1 To 0 Step -1
                Dim old As Control = Me.pnlQuestions.Controls(i)
                Dim oldQ As ucQuestion = TryCast(old, ucQuestion)
                ' Detaching handlers first stops a discarded child from still raising events into
                ' this control.
                If (Not oldQ Is Nothing) Then
                    RemoveHandler oldQ.QuestionAnswered, AddressOf ucMessage_QuestionAnswered
                    RemoveHandler oldQ.NextQuestion, AddressOf ucMessage_NextQuestion
                End If
                ' When a handle exists, disposal is queued with BeginInvoke, so a child whose own
                ' NextQuestion event started this rebuild is not destroyed while still on the call
                ' stack. BeginInvoke needs a handle, so otherwise the child is disposed at once.
                If (Me.IsHandleCreated) Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf old.Dispose))
                Else
                    old.Dispose()
                End If
            Next
            Me.pnlQuestions.Controls.Clear()
            ' The panel and toolbar appear only with at least one question and ShowQuestions true;
            ' the navigation buttons appear only with more than one.
            If (Not m_Message.Questions Is Nothing AndAlso m_Message.Questions.Count > 0 AndAlso Me.m_ShowQuestions = True) Then
                Me.pnlQuestions.Visible = True
                Me.tsQuestions.Visible = True
                If (m_Message.Questions.Count > 1) Then
                    Me.btnPrevious.Visible = True
                    Me.btnNext.Visible = True
                    Me.tsQuestions_Split1.Visible = True
                Else
                    Me.btnPrevious.Visible = False
                    Me.btnNext.Visible = False
                    Me.tsQuestions_Split1.Visible = False
                End If

                ' Plus binds tighter than ampersand, so index 0 of 3 questions reads "Question 1
                ' of 3".
                lblQuestions.Text = "Question " & m_QuestionIndex + 1 & " of " & m_Message.Questions.Count

                q = New ucQuestion
                Me.pnlQuestions.Controls.Add(q)
                AddHandler q.QuestionAnswered, AddressOf ucMessage_QuestionAnswered
                AddHandler q.NextQuestion, AddressOf ucMessage_NextQuestion
                q.Dock = DockStyle.Fill
                ' Setting Message resets m_QuestionIndex to 0, so it stays below Questions.Count.
                q.Question = m_Message.Questions(m_QuestionIndex)
                q.BringToFront()

            Else
                Me.pnlQuestions.Visible = False
                Me.tsQuestions.Visible = False
            End If
            q = Nothing

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Always rebuilds the text from m_Message.Subject, so it replaces anything set through the
    ''' Subject property.
    ''' </summary>
    Friend Sub setUrgent(ByVal value As Boolean)
        If (value = True) Then
            Me.lblSubject.Text = "[ URGENT ] " & m_Message.Subject
        Else
            Me.lblSubject.Text = m_Message.Subject
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            m_LastQuestionIndex = m_QuestionIndex
            ' Wraps forward: with 3 questions, index 2 goes back to 0.
            If (m_QuestionIndex + 1 < m_Message.Questions.Count) Then
                m_QuestionIndex += 1
            Else
                m_QuestionIndex = 0
            End If
            Me.DisplayQuestion()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Try
            m_LastQuestionIndex = m_QuestionIndex
            ' Wraps backward: with 3 questions, index 0 goes to 2.
            If (m_QuestionIndex > 0) Then
                m_QuestionIndex -= 1
            Else
                m_QuestionIndex = m_Message.Questions.Count - 1
            End If
            Me.DisplayQuestion()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRespond_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRespond.Click
        Try
            RaiseEvent MessageFinished(m_Message)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ucMessage_NextQuestion(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only moves on when Next is visible, that is when there are two or more questions; with
        ' one question the child's request is ignored.
        If (Me.btnNext.Visible = True) Then
            Me.btnNext.PerformClick()
        End If
    End Sub

    Private Sub ucMessage_QuestionAnswered(ByVal sender As Object)
        Try
            ' The child passes its _Question as sender and it replaces the entry at the current
            ' index. A sender of any other type throws, and because the exception is swallowed,
            ' neither the store nor the event happens.
            m_Message.Questions(m_QuestionIndex) = CType(sender, _Question)
            RaiseEvent QuestionAnswered(CType(sender, _Question))
        Catch ex As Exception

        End Try
    End Sub

    Friend Property Questions() As ArrayList
        Get
            Return m_Message.Questions
        End Get
        Set(ByVal value As ArrayList)
            m_Message.Questions = value
            ' DisplayQuestion checks the list and ShowQuestions again, so the panel's final
            ' visibility follows that method.
            If (Not m_Message.Questions Is Nothing AndAlso m_Message.Questions.Count > 0) Then
                Me.pnlQuestions.Visible = True
                Me.tsQuestions.Visible = True
                DisplayQuestion()
            Else
                Me.pnlQuestions.Visible = False
                Me.tsQuestions.Visible = False
            End If
        End Set
    End Property

    Friend Sub AllowRespond(ByVal value As Boolean)
        Me.btnRespond.Enabled = value
    End Sub

    Friend Sub AllowAnswers(ByVal value As Boolean)
        Me.pnlQuestions.Enabled = value
    End Sub

    ''' <summary>
    ''' A question counts as unanswered when its Answer has length zero. An empty list returns True,
    ''' and a Nothing list throws to the caller because there is no handler here.
    ''' </summary>
    Friend Function AllQuestionsAnswered() As Boolean

        Dim AllAnswered As Boolean = True

        Dim q As _Question
        For Each q In m_Message.Questions
            If (q.Answer.Length = 0) Then
                AllAnswered = False
            End If
        Next

        Return AllAnswered

    End Function

    Friend Property Message() As _Message
        Get
            Return m_Message
        End Get
        Set(ByVal value As _Message)
            m_Message = value
            ' Both indexes are reset before DisplayMessage, so the first question is shown.
            Me.m_QuestionIndex = 0
            Me.m_LastQuestionIndex = 0
            Me.DisplayMessage()
        End Set
    End Property

    Friend Property Subject() As String
        Get
            Return Me.lblSubject.Text
        End Get
        Set(ByVal value As String)
            Me.lblSubject.Text = value
        End Set
    End Property

    Friend Property Body() As String
        Get
            Return Me.txtBody.Rtf
        End Get
        Set(ByVal value As String)
            ' Unlike DisplayMessage, the box is not cleared first, so a non-empty value is
            ' appended to the existing body; only an empty string clears it. The getter returns
            ' RTF markup, not plain text.
            If (value.Length > 0) Then
                If (value.StartsWith("{")) Then
                    Me.txtBody.AppendRtf(value)
                Else
                    Me.txtBody.AppendTextAsRtf(value)
                End If
            Else
                Me.txtBody.Clear()
            End If
        End Set
    End Property

    Friend Property From() As String
        Get
            Return Me.lblFrom.Text
        End Get
        Set(ByVal value As String)
            Me.lblFrom.Text = value
        End Set
    End Property

    Friend Property Image() As Image
        Get
            Return Me.pbxImage.Image
        End Get
        Set(ByVal value As Image)
            Me.pbxImage.Image = value
        End Set
    End Property

    Public Property ShowQuestions() As Boolean
        Get
            Return Me.m_ShowQuestions
        End Get
        Set(ByVal value As Boolean)
            ' Redrawing straight away rebuilds the question child, so the panel shows or hides
            ' without reloading the message.
            Me.m_ShowQuestions = value
            Me.DisplayQuestion()
        End Set
    End Property

End Class
