''' <summary>
''' Shows one question as input controls built from its Type and TypeData, preselects them from its
''' Answer, and writes the user's choices back into Answer. Setting Question runs Initialize, which
''' disposes the previous controls, builds new ones in pnlOptions and wires every value change to
''' ucQuestion_ValueChanged. That handler rebuilds Answer from all controls and raises
''' QuestionAnswered, while m_ItemEdit keeps it silent during Initialize. Tab in the text box raises
''' NextQuestion instead of inserting a tab.
''' </summary>
Public Class ucQuestion

    ''' <summary>
    ''' The question on display. ValueChanged rewrites its Answer, and both events pass it as the
    ''' sender.
    ''' </summary>
    Private m_Question As _Question
    ''' <summary>
    ''' True while Initialize builds controls. The DateTimePicker and TextBox get their handlers
    ''' before their values are set from Answer, so without this flag that setup would rewrite
    ''' Answer and raise QuestionAnswered.
    ''' </summary>
    Private m_ItemEdit As Boolean
    ''' <summary>
    ''' Joins selected values in ValueChanged and splits Answer in answerHas; checked tags "1" and
    ''' "3" give the answer "1,3".
    ''' </summary>
    Private m_Separator As Char = ","c

    Public Event QuestionAnswered(ByVal sender As Object)
    Public Event NextQuestion(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub ucQuestion_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_ItemEdit = False
    End Sub

#Region "Core Methods"

    Private Sub Initialize()
        m_ItemEdit = True

        'Remove the previous question's options
        For intCtl As Integer = Me.pnlOptions.Controls.Count - 1 To 0 Step -1
            Me.pnlOptions.Controls(intCtl).Dispose()
        Next

        'Set the body
        Me.lblBody.Text = m_Question.Body
        'Update the image
        If m_Question.ImageUrl.Length > 0 Then
            Me.pbxImage.Image = modUtil.LoadImageFromUrl(m_Question.ImageUrl)
        Else
            Me.pbxImage.Image = Nothing
        End If

        'Populate Options
        Dim objTemp As Control = Nothing
        Select Case m_Question.Type
            Case modEnums.QuestionType.RadioButton, modEnums.QuestionType.CheckBox, modEnums.QuestionType.DropDownList
                ' TypeData lists options separated by "|", each either plain text or "text~value".
                ' An empty TypeData builds no option controls.
                If (m_Question.TypeData.Length > 0) Then
                    ' A single option such as "Yes~1" becomes "Yes~1|", and the empty part after
                    ' the split is skipped by the length checks below.
                    If (Not m_Question.TypeData.Contains("|")) Then m_Question.TypeData &= "|"
                    Dim strOptions() As String = m_Question.TypeData.Split(CChar("|"))
                    ' The count includes empty parts: "a|b|c|d|e" gives 5 and separate controls,
                    ' while "a|b|c|d|e|" gives 6 and a ListBox. A DropDownList with more than 5
                    ' parts also becomes a ListBox, keeping the default single selection.
                    If strOptions.Length > 5 Then
                        objTemp = New ListBox()
                        Me.pnlOptions.Controls.Add(objTemp)
                        With DirectCast(objTemp, ListBox)
                            objTemp.Dock = DockStyle.Fill
                            Select Case m_Question.Type
                                Case modEnums.QuestionType.CheckBox
                                    .SelectionMode = SelectionMode.MultiSimple
                                Case modEnums.QuestionType.RadioButton
                                    .SelectionMode = SelectionMode.One
                            End Select
                            .IntegralHeight = False
                            Dim intIndex As Integer
                            For Each strOpt As String In strOptions
                                If (strOpt.Length > 0) Then
                                    If strOpt.Contains("~") Then
                                        ' The item keeps the shown text and the value in one
                                        ' string joined by a NUL character, which ValueChanged
                                        ' splits to get the value back.
                                        intIndex = .Items.Add(strOpt.Split(CChar("~"))(0) & vbNullChar & strOpt.Split(CChar("~"))(1))
                                        ' Answer is URL-decoded first, so "1%2C2" matches as
                                        ' "1,2". If decoding throws, the raw Answer is matched
                                        ' instead.
                                        Try
                                            If m_Question.Answer IsNot Nothing Then
                                                ' The match is against the separated values, so
                                                ' value "1" is not selected when Answer is "10,2".
                                                If answerHas(System.Web.HttpUtility.UrlDecode(m_Question.Answer), strOpt.Split(CChar("~"))(1)) Then
                                                    .SelectedIndices.Add(intIndex)
                                                End If
                                            End If
                                        Catch ex As Exception
                                            If m_Question.Answer IsNot Nothing Then
                                                If answerHas(m_Question.Answer, strOpt.Split(CChar("~"))(1)) Then
                                                    .SelectedIndices.Add(intIndex)
                                                End If
                                            End If
                                        End Try
                                    Else
                                        ' Without "~", the whole option text serves as both label
                                        ' and value.
                                        intIndex = .Items.Add(strOpt)
                                        If m_Question.Answer IsNot Nothing AndAlso answerHas(m_Question.Answer, strOpt) Then
                                            .SelectedIndices.Add(intIndex)
                                        End If
                                    End If
                                End If
                            Next
                            ' The handler is attached after preselection, so the selections made
                            ' above do not reach ValueChanged.
                            AddHandler .SelectedIndexChanged, AddressOf ucQuestion_ValueChanged
                        End With
                    Else
                        ' For RadioButton and CheckBox, objTemp stays Nothing here, and getControl
                        ' makes a new control for each option.
                        If (m_Question.Type = modEnums.QuestionType.DropDownList) Then objTemp = New ComboBox()
                        For Each strOpt As String In strOptions
                            If (strOpt.Length > 0) Then
                                If (m_Question.Type = modEnums.QuestionType.DropDownList) Then
                                    'Add to the control
                                    If strOpt.Contains("~") Then
                                        DirectCast(objTemp, ComboBox).Items.Add(strOpt.Split(CChar("~"))(0) & vbNullChar & strOpt.Split(CChar("~"))(1))
                                    Else
                                        DirectCast(objTemp, ComboBox).Items.Add(strOpt)
                                    End If
                                Else
                                    'Get the control
                                    objTemp = getControl(strOpt, m_Question.Type)
                                    'Set typed properties
                                    If TypeOf (objTemp) Is RadioButton Then
                                        With DirectCast(objTemp, RadioButton)
                                            If (m_Question.Answer IsNot Nothing AndAlso m_Question.Answer.Length > 0) Then
                                                ' Tag holds the part after "~", or the whole option
                                                ' text. Matching is against the separated values.
                                                .Checked = answerHas(m_Question.Answer, .Tag.ToString)
                                            End If
                                            AddHandler .CheckedChanged, AddressOf ucQuestion_ValueChanged
                                        End With
                                    ElseIf TypeOf (objTemp) Is CheckBox Then
                                        With DirectCast(objTemp, CheckBox)
                                            If (m_Question.Answer IsNot Nothing AndAlso m_Question.Answer.Length > 0) Then
                                                .Checked = answerHas(m_Question.Answer, .Tag.ToString)
                                            End If
                                            AddHandler .CheckedChanged, AddressOf ucQuestion_ValueChanged
                                        End With
                                    End If
                                    'Add the to the panel
                                    Me.pnlOptions.Controls.Add(objTemp)
                                    ' Docked controls are laid out from the back of the z-order,
                                    ' so bringing each new one to the front keeps the options in
                                    ' TypeData order from top to bottom.
                                    objTemp.Height = 18 'For text bug
                                    objTemp.Dock = DockStyle.Top
                                    objTemp.BringToFront()
                                End If
                            End If
                        Next
                        ' The ComboBox joins the panel only after all items are added and the
                        ' saved answer is selected.
                        If (m_Question.Type = modEnums.QuestionType.DropDownList) Then
                            With DirectCast(objTemp, ComboBox)
                                ' Only an item whose whole text, or value after NUL, equals Answer
                                ' is reselected. comboIndex gives -1 otherwise, which leaves nothing selected.
                                If m_Question.Answer IsNot Nothing AndAlso m_Question.Answer.Length > 0 Then .SelectedIndex = comboIndex(.Items, m_Question.Answer)
                                AddHandler .SelectedIndexChanged, AddressOf ucQuestion_ValueChanged
                            End With
                            Me.pnlOptions.Controls.Add(objTemp)
                            objTemp.Height = 18
                            objTemp.Dock = DockStyle.Top
                        End If
                    End If
                End If
            Case modEnums.QuestionType.DateAndTime
                objTemp = New DateTimePicker()
                Me.pnlOptions.Controls.Add(objTemp)
                With DirectCast(objTemp, DateTimePicker)
                    .Format = DateTimePickerFormat.Custom
                    ' A short time pattern ending in "t" selects 12-hour with AM/PM. Any other
                    ' pattern selects the 24-hour format.
                    If System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("t") Then
                        .CustomFormat = "dddd MM/dd/yyyy  hh:mm:ss tt"
                    Else
                        .CustomFormat = "dddd MM/dd/yyyy  HH:mm:ss"
                    End If
                    ' Starts at today's midnight. The handler is attached before Answer is
                    ' applied, and m_ItemEdit stops that change from reaching ValueChanged. CDate
                    ' reads Answer with the current culture.
                    .Value = Now.Date
                    .Dock = DockStyle.Top
                    AddHandler .ValueChanged, AddressOf ucQuestion_ValueChanged
                    If m_Question.Answer IsNot Nothing AndAlso m_Question.Answer.Length > 0 Then
                        .Value = CDate(m_Question.Answer)
                    End If
                End With
            ' AcceptsTab is set, yet the KeyDown handler below consumes Tab and moves to the next
            ' question.
            Case modEnums.QuestionType.Textbox
                objTemp = New TextBox()
                Me.pnlOptions.Controls.Add(objTemp)
                With DirectCast(objTemp, TextBox)
                    .Multiline = True
                    .AcceptsTab = True
                    .Dock = DockStyle.Fill
                    AddHandler .TextChanged, AddressOf ucQuestion_ValueChanged
                    AddHandler .KeyDown, AddressOf Me.ucQuestion_KeyDown
                    If m_Question.Answer IsNot Nothing AndAlso m_Question.Answer.Length > 0 Then
                        .Text = m_Question.Answer
                    End If
                End With
        End Select
        'Set the focus
        If objTemp IsNot Nothing Then objTemp.Focus()
        objTemp = Nothing
        'All done editing
        m_ItemEdit = False
    End Sub
    Private Sub ucQuestion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Tab
                ' Suppressing the key keeps the tab out of the text. NextQuestion gets the
                ' question, not the control, as sender.
                e.SuppressKeyPress = True
                e.Handled = True
                RaiseEvent NextQuestion(m_Question, e)
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds Answer from every control in pnlOptions, not just the sender. Radio buttons, check
    ''' boxes and list items append their value plus the separator, while ComboBox, DateTimePicker
    ''' and TextBox replace Answer outright. Checked tags "A" and "C" give "A,C,", which the final
    ''' trim turns into "A,C".
    ''' </summary>
    Private Sub ucQuestion_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_ItemEdit Then Exit Sub

        'Clear answer
        m_Question.Answer = ""

        For Each objItem As Control In Me.pnlOptions.Controls
            If TypeOf (objItem) Is RadioButton Then
                If DirectCast(objItem, RadioButton).Checked Then
                    m_Question.Answer &= objItem.Tag.ToString & m_Separator
                End If
            ElseIf TypeOf (objItem) Is CheckBox Then
                If DirectCast(objItem, CheckBox).Checked Then
                    m_Question.Answer &= objItem.Tag.ToString & m_Separator
                End If
            ElseIf TypeOf (objItem) Is ListBox Then
                Dim lbx As ListBox = DirectCast(objItem, ListBox)
                For Each SelectValue As Integer In lbx.SelectedIndices
                    If lbx.Items(SelectValue).ToString.Contains(vbNullChar) Then
                        m_Question.Answer &= lbx.Items(SelectValue).ToString.Split(CChar(vbNullChar))(1) & m_Separator
                    Else
                        m_Question.Answer &= lbx.Items(SelectValue).ToString & m_Separator
                    End If

                Next
                lbx = Nothing
            ElseIf TypeOf (objItem) Is ComboBox Then
                With DirectCast(objItem, ComboBox)
                    ' Text may be typed as well as chosen. When it holds a NUL-joined item, only
                    ' the value after the NUL is kept.
                    If (.Text.Contains(vbNullChar)) Then
                        m_Question.Answer = .Text.Split(CChar(vbNullChar))(1)
                    Else
                        m_Question.Answer = .Text
                    End If
                End With
            ElseIf TypeOf (objItem) Is DateTimePicker Then
                ' Uses a fixed 24-hour pattern, independent of the picker's display format.
                m_Question.Answer = DirectCast(objItem, DateTimePicker).Value.ToString("yyyy-MM-dd HH:mm:ss")
            ElseIf TypeOf (objItem) Is TextBox Then
                m_Question.Answer = DirectCast(objItem, TextBox).Text
            End If
        Next objItem
        'Trim the answer
        m_Question.Answer = m_Question.Answer.TrimEnd(m_Separator)
        RaiseEvent QuestionAnswered(m_Question)
    End Sub
    ''' <summary>
    ''' Splits "Red~R" into Text "Red" and Tag "R"; without "~" both are the whole text. Types other
    ''' than RadioButton and CheckBox get a plain Control, though Initialize only asks for those
    ''' two.
    ''' </summary>
    Private Function getControl(ByVal text As String, ByVal type As QuestionType) As Control
        Dim objReturn As New Control
        Dim tempTag As String = text

        If text.Contains("~") Then
            tempTag = text.Split(CChar("~"))(1)
            text = text.Split(CChar("~"))(0)
        End If
        Select Case type
            Case modEnums.QuestionType.RadioButton
                objReturn = New RadioButton()
            Case modEnums.QuestionType.CheckBox
                objReturn = New CheckBox()
        End Select

        With objReturn
            .Text = text
            .Tag = tempTag
            .Height = 18
        End With


        tempTag = Nothing

        Return objReturn
    End Function
    Private Function answerHas(ByVal answer As String, ByVal value As String) As Boolean
        ' Callers check Answer for Nothing first. An empty answer splits into a single empty
        ' element, so it matches only an empty value.
        Return Array.IndexOf(answer.Split(m_Separator), value) >= 0
    End Function
    ''' <summary>
    ''' Returns the first matching item when several share a value.
    ''' </summary>
    Private Function comboIndex(ByVal items As ComboBox.ObjectCollection, ByVal answer As String) As Integer
        For intIndex As Integer = 0 To items.Count - 1
            Dim strItem As String = items(intIndex).ToString
            If strItem = answer OrElse (strItem.Contains(vbNullChar) AndAlso strItem.Split(CChar(vbNullChar))(1) = answer) Then Return intIndex
        Next
        Return -1
    End Function

#End Region

    Private Sub ucQuestion_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
        End Select
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Setting the property rebuilds all option controls at once. Get returns the object whose
    ''' Answer ValueChanged keeps up to date.
    ''' </summary>
    Friend Property Question() As _Question
        Get
            Return Me.m_Question
        End Get
        Set(ByVal value As _Question)
            m_Question = value
            'Initialize it
            Initialize()
        End Set
    End Property
#End Region
End Class
