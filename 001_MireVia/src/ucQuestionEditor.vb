''' <summary>
''' Edits one _Question of a message (ucMessageEditor's question panel). Save writes the fields
''' onto the question (a new one when none was given) and raises QuestionSaved with it; Cancel
''' leaves the question as it was and raises QuestionCancelled. Storing it is the message
''' editor's job (saveQuestion when the message is saved).
''' </summary>
Public Class ucQuestionEditor

    Private m_Question As _Question
    ''' <summary>True while the fields are filled from the question.</summary>
    Private m_ItemEdit As Boolean

    Public Event QuestionSaved(ByVal sender As Object)
    Public Event QuestionCancelled(ByVal sender As Object)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The combo index is the QuestionType value (0 to 4).
        cbxType.Items.AddRange([Enum].GetNames(GetType(QuestionType)))
        Me.Question = New _Question
    End Sub

    Private Sub Display()
        m_ItemEdit = True
        txtName.Text = m_Question.Name
        txtBody.Text = m_Question.Body
        txtImageURL.Text = m_Question.ImageUrl
        cbxType.SelectedIndex = CInt(m_Question.Type)
        txtTypeData.Text = m_Question.TypeData
        m_ItemEdit = False
        Changed(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Save needs a name. Options only apply to the answer types that offer a choice.
    ''' </summary>
    Private Sub Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged, cbxType.SelectedIndexChanged
        If m_ItemEdit Then Return
        btnSave.Enabled = (txtName.Text.Trim.Length > 0)
        Select Case CType(cbxType.SelectedIndex, QuestionType)
            Case QuestionType.RadioButton, QuestionType.CheckBox, QuestionType.DropDownList
                txtTypeData.Enabled = True
            Case Else
                txtTypeData.Enabled = False
        End Select
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        With m_Question
            .Name = txtName.Text.Trim
            .Body = txtBody.Text
            .ImageUrl = txtImageURL.Text.Trim
            .Type = CType(cbxType.SelectedIndex, QuestionType)
            .TypeData = If(txtTypeData.Enabled, txtTypeData.Text.Trim, "")
        End With
        RaiseEvent QuestionSaved(m_Question)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent QuestionCancelled(m_Question)
    End Sub

    ''' <summary>The question edited; Nothing starts a new one.</summary>
    Friend Property Question() As _Question
        Get
            Return m_Question
        End Get
        Set(ByVal value As _Question)
            If value Is Nothing Then value = New _Question
            m_Question = value
            Display()
        End Set
    End Property

End Class
