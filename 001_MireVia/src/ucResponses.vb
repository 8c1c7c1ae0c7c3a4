''' <summary>
''' Shows the replies to one message in a list grouped by computer, with a column for each question
''' of the message. Assigning Message stores it and calls Initialize. Initialize loads people who
''' responded and people who did not into m_Responses, creates one list group per computer name, and
''' then has displayResponses build the columns and rows. The refresh button repeats the same load.
''' The print button selects every row when none is selected, then clicks the third item of the
''' list's context menu.
''' </summary>
Public Class ucResponses
    Private m_Message As modMessage._Message
    ''' <summary>
    ''' Responders come first, followed by the people who have not responded; displayResponses reads
    ''' this list and Initialize rebuilds it.
    ''' </summary>
    Private m_Responses As ArrayList
    Private Sub Initialize()
        'get the message
        msgMain.Message = m_Message
        pnlQuestions.Visible = True
        'build up the responses and questions if applicable

        'get the responses
        m_Responses = modMessage.getResponses(m_Message.MessageID, 0)
        'as well as the people that have not responded
        m_Responses.AddRange(modMessage.getNotResponded(m_Message.MessageID))

        'setup the responses based on computer groups
        Dim sGroupName As String
        Dim _rp As modMessage._Response
        ' Clearing first means a refresh drops groups for computers that no longer appear.
        lstResponses.Groups.Clear()
        For Each _rp In m_Responses
            sGroupName = modDBaseHelper.getComputerName(_rp.ComputerID)
            ' The key lookup returns Nothing when no group has that name, so each computer gets
            ' exactly one group; for example, three responses from two computers give two groups.
            If lstResponses.Groups(sGroupName) Is Nothing Then
                lstResponses.Groups.Add(sGroupName, sGroupName)
            End If
        Next
        sGroupName = Nothing

        ' With no questions the list is only cleared, not rebuilt.
        If m_Message.Questions Is Nothing = False Then
            displayResponses()
        Else
            lstResponses.Items.Clear()
        End If
    End Sub
    Private Sub ucResponses_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the references held by the control when it is disposed.
        m_Message = Nothing
        m_Responses = Nothing
    End Sub

    Private Sub ucResponses_Load(sender As Object, e As EventArgs) Handles Me.Load
        ListView_AddCommonMenu(lstResponses)
    End Sub
    Private Sub Splitter_MouseEnter(sender As Object, e As EventArgs) Handles Splitter1.MouseEnter, Splitter2.MouseEnter
        CType(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter_MouseLeave(sender As Object, e As EventArgs) Handles Splitter2.MouseLeave, Splitter1.MouseLeave
        CType(sender, Splitter).BackColor = SystemColors.Control
    End Sub

    Private Sub list_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstResponses.ColumnClick, lstQuestions.ColumnClick
        colSort(sender, e)
    End Sub
    Private Sub lstQuestions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstQuestions.SelectedIndexChanged

    End Sub

    Private Sub lstResponses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResponses.SelectedIndexChanged

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Initialize()
    End Sub

    Private Sub btnExport_ButtonClick(sender As Object, e As EventArgs) Handles btnExport.ButtonClick
        PlainTextToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing goes through the context menu attached to the list, so nothing happens when the
        ' list has none.
        If lstResponses.ContextMenu Is Nothing = False Then
            ' An existing selection is kept as it is; only an empty selection is widened to all
            ' rows before the menu item runs.
            If lstResponses.SelectedItems.Count = 0 Then
                For Each item As ListViewItem In lstResponses.Items
                    lstResponses.SelectedIndices.Add(item.Index)
                Next
            End If
            lstResponses.Focus()
            lstResponses.ContextMenu.MenuItems(2).PerformClick()
        End If
    End Sub

    Private Sub PlainTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlainTextToolStripMenuItem.Click

    End Sub

    Private Sub ExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem.Click

    End Sub

    Private Sub toggleQuestions()
        ' Suspending layout lets the panel and splitter changes be laid out in a single pass.
        Me.SuspendLayout()
        If m_Message.Questions.Count > 0 Then
            pnlQuestions.BringToFront()
            Splitter1.Visible = True
            pnlQuestions.Visible = True
        Else
            Splitter1.Visible = False
            pnlQuestions.Visible = False
        End If
        Me.ResumeLayout()
    End Sub
    Private Sub displayQuestions()
        'displays actual question and possible answers just like the question dialog does
        lstResponses.Items.Clear()
        Dim _q As modMessage._Question
        For Each _q In m_Message.Questions
            'add the response for the question
            displayResponses()
        Next
    End Sub
    ''' <summary>
    ''' Builds the columns "User Name", "TimeReceived" and one per question, then adds one row per
    ''' entry of m_Responses.
    ''' </summary>
    Private Sub displayResponses()
        Dim _r As modMessage._Response
        Dim sAnswer As String
        Dim iResponse As Integer
        If m_Responses Is Nothing Then
            Exit Sub
        End If

        Dim _Q As modMessage._Question
        ' Columns are rebuilt each time, so they reflect the questions of the current message.
        lstResponses.Columns.Clear()
        If lstResponses.Columns.Count = 0 Then
            lstResponses.Columns.Add("User Name", 100)
            lstResponses.Columns.Add("TimeReceived", 200)
            For Each _Q In m_Message.Questions
                lstResponses.Columns.Add(_Q.Name, _Q.Name, 150)
            Next
        End If

        lstResponses.Items.Clear()
        For Each _r In m_Responses
            Dim _lstitem As ListViewItem = lstResponses.Items.Add(_r.UserName)
            ' The computer name is looked up the same way as in Initialize, so each row lands in a
            ' group created there.
            _lstitem.Group = lstResponses.Groups(modDBaseHelper.getComputerName(_r.ComputerID))
            _lstitem.SubItems.Add(_r.TimeReceived.ToString)

            ' Answers are placed by position: Answer1 goes under the first question column,
            ' Answer2 under the second, and so on, up to five answer subitems per row.
            For iResponse = 0 To 4
                sAnswer = ""
                Select Case iResponse
                    Case 0
                        sAnswer = _r.Answer1
                    Case 1
                        sAnswer = _r.Answer2
                    Case 2
                        sAnswer = _r.Answer3
                    Case 3
                        sAnswer = _r.Answer4
                    Case 4
                        sAnswer = _r.Answer5
                    Case Else
                        sAnswer = _r.Answer1
                End Select
                ' A single empty answer turns the whole row grey, even when the row's other
                ' answers are filled in.
                If sAnswer.Length = 0 Then
                    _lstitem.SubItems.Add("No Response")
                    _lstitem.ForeColor = Color.Gray
                Else
                    _lstitem.SubItems.Add(sAnswer)
                End If
                sAnswer = Nothing
            Next
            _lstitem = Nothing
        Next
    End Sub

    'properties
    Friend Property Message() As modMessage._Message
        Get
            Return m_Message
        End Get
        Set(value As modMessage._Message)
            ' Each assignment, even of the same message, queries the responses again and rebuilds
            ' the whole list.
            m_Message = value
            Initialize()
        End Set
    End Property

End Class
