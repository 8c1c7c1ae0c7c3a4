' A user control edits the comparison data for a comparer: one plain value, or for the state-based
' comparer three comparer/value pairs for normal, warning and error. InitializeControl must run
' first, because it fills the three combo boxes and sets _initialized. SetComparor decides which
' panel is shown and which serialized format Text uses, so it should be called before Text is
' assigned. Text reads and writes through GetControlData and SetControlData. ValueChanged fires
' when edits make the serialized data differ from the snapshot taken by SetCurrentStateAsOriginal.
Option Explicit On

Public Class ucComparerData
    ''' <summary>
    ''' Stays Nothing until SetCurrentStateAsOriginal runs, and while it is Nothing SomethingChanged
    ''' never raises ValueChanged.
    ''' </summary>
    Private Property originalValue As String = Nothing

    ''' <summary>
    ''' Before initialization the combo may be empty, so the getter returns Equals instead of
    ''' casting SelectedItem; once initialized, a selected item is assumed. The setter only touches
    ''' the combo when the id differs, so no redundant SelectedIndexChanged is raised.
    ''' </summary>
    Private Property normalComparer As EvvaLinComparer.Comparers
        Get
            If _initialized Then
                Return CType(CType(ComboBoxNormalState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers)
            End If
            Return EvvaLinComparer.Comparers.Equals
        End Get
        Set(value As EvvaLinComparer.Comparers)
            If _initialized AndAlso
                value <> CType(CType(ComboBoxNormalState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers) Then
                modUtil.SimpleComboBoxEnsureIdSelected(ComboBoxNormalState, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as normalComparer, bound to the warning combo box.
    ''' </summary>
    Private Property warningComparor As EvvaLinComparer.Comparers
        Get
            If _initialized Then
                Return CType(CType(ComboBoxWarningState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers)
            End If
            Return EvvaLinComparer.Comparers.Equals
        End Get
        Set(value As EvvaLinComparer.Comparers)
            If _initialized AndAlso
                value <> CType(CType(ComboBoxWarningState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers) Then
                modUtil.SimpleComboBoxEnsureIdSelected(ComboBoxWarningState, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as normalComparer, bound to the error combo box.
    ''' </summary>
    Private Property errorComparer As EvvaLinComparer.Comparers
        Get
            If _initialized Then
                Return CType(CType(ComboBoxErrorState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers)
            End If
            Return EvvaLinComparer.Comparers.Equals
        End Get
        Set(value As EvvaLinComparer.Comparers)
            If _initialized AndAlso
                value <> CType(CType(ComboBoxErrorState.SelectedItem, SimpleDataHolder).Id, EvvaLinComparer.Comparers) Then
                modUtil.SimpleComboBoxEnsureIdSelected(ComboBoxErrorState, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter skips equal values, so TextChanged, and through it SomethingChanged, fires only
    ''' on a real change.
    ''' </summary>
    Private Property normalData As String
        Get
            Return TextBoxNormalValue.Text
        End Get
        Set(value As String)
            If Not TextBoxNormalValue.Text.Equals(value) Then
                TextBoxNormalValue.Text = value
            End If
        End Set
    End Property

    Private Property warningData As String
        Get
            Return TextBoxWarningValue.Text
        End Get
        Set(value As String)
            If Not TextBoxWarningValue.Text.Equals(value) Then
                TextBoxWarningValue.Text = value
            End If
        End Set
    End Property

    Private Property errorData As String
        Get
            Return TextBoxErrorValue.Text
        End Get
        Set(value As String)
            If Not TextBoxErrorValue.Text.Equals(value) Then
                TextBoxErrorValue.Text = value
            End If
        End Set
    End Property


    Private _savedLayoutStyle As ColumnStyle
    ''' <summary>
    ''' Chooses the layout and the format used by DisplayText, GetControlData and SetControlData;
    ''' only SetComparor changes it.
    ''' </summary>
    Private Property _currentComparer As EvvaLinComparer.Comparers
    ''' <summary>
    ''' Set at the end of InitializeControl, so the selection changes made while filling the combos
    ''' raise no ValueChanged and the comparer properties never read an unfilled combo.
    ''' </summary>
    Private _initialized As Boolean = False


    ''' <summary>
    ''' The getter reflects only txtDataIN. The setter disables the combo boxes because ComboBox has
    ''' no ReadOnly.
    ''' </summary>
    Public Property [ReadOnly]() As Boolean
        Get
            Return txtDataIN.ReadOnly
        End Get
        Set(value As Boolean)
            txtDataIN.ReadOnly = value
            TextBoxNormalValue.ReadOnly = value
            TextBoxWarningValue.ReadOnly = value
            TextBoxErrorValue.ReadOnly = value
            ComboBoxNormalState.Enabled = Not value
            ComboBoxWarningState.Enabled = Not value
            ComboBoxErrorState.Enabled = Not value
        End Set
    End Property

    ''' <summary>
    ''' Hosting code reads and writes the serialized comparison data through the control's Text, not
    ''' a caption.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return GetControlData()
        End Get
        Set(value As String)
            SetControlData(value)
        End Set
    End Property

    ''' <summary>
    ''' For the state-based comparer, values 5, 10 and 20 give "5 // 10 // 20", shown unencoded,
    ''' unlike GetControlData.
    ''' </summary>
    Public ReadOnly Property DisplayText As String
        Get
            Select Case _currentComparer
                Case EvvaLinComparer.Comparers.StateBased
                    Return String.Format("{0} // {1} // {2}", normalData, warningData, errorData)
                Case Else
                    Return txtDataIN.Text
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Raised with Nothing as the event arguments.
    ''' </summary>
    Public Event ValueChanged(sender As System.Windows.Forms.Control, e As System.EventArgs)

    Public Sub InitializeControl()
        ' Only comparers passing IsBasicComparer are offered, keyed by comparer id with the
        ' display string as value.
        Dim comparers As Dictionary(Of Integer, String) = EvvaLinComparer.GetDictionaryOfOptions(
            Function(c As EvvaLinComparer.Comparers) EvvaLinComparer.IsBasicComparer(c))

        ComboBoxNormalState.Items.Clear()
        ComboBoxWarningState.Items.Clear()
        ComboBoxErrorState.Items.Clear()

        _savedLayoutStyle = OuterTableLayoutPanel.ColumnStyles(0)
        Dim id As Integer
        Dim data As SimpleDataHolder
        For Each id In comparers.Keys
            ' One SimpleDataHolder instance is shared by all three combos; each combo keeps its
            ' own selection.
            data = New SimpleDataHolder(id, comparers(id))

            ComboBoxNormalState.Items.Add(data)
            ComboBoxWarningState.Items.Add(data)
            ComboBoxErrorState.Items.Add(data)
        Next

        ' Selecting the first item keeps SelectedItem from being Nothing when the comparer
        ' properties cast it after initialization; SetControlData relies on index 0 as the
        ' default.
        If ComboBoxNormalState.Items.Count > 0 Then
            ComboBoxNormalState.SelectedIndex = 0
        End If

        If ComboBoxWarningState.Items.Count > 0 Then
            ComboBoxWarningState.SelectedIndex = 0
        End If

        If ComboBoxErrorState.Items.Count > 0 Then
            ComboBoxErrorState.SelectedIndex = 0
        End If

        ' Runs before _initialized is set, so no ValueChanged can result from this first layout
        ' change.
        SetComparor(EvvaLinComparer.Comparers.Equals)
        _initialized = True
    End Sub

    Public Sub SetComparor(c As EvvaLinComparer.Comparers)
        ' Layout work happens only when the comparer actually changes.
        If _currentComparer <> c Then
            _currentComparer = c

            ' Each case shows one control and gives its column of OuterTableLayoutPanel a fresh
            ' 100 percent style, while the other two columns are collapsed to width 0: column 0
            ' for the state group box, 1 for txtDataIN, 2 for the helper label.
            Select Case c
                Case EvvaLinComparer.Comparers.StateBased
                    GroupBoxStateConditions.Visible = True
                    txtDataIN.Visible = False
                    LabelHelperText.Visible = False
                    OuterTableLayoutPanel.ColumnStyles(2).Width = 0
                    OuterTableLayoutPanel.ColumnStyles(1).Width = 0
                    ' A new Percent style replaces the old one, so the column fills the panel
                    ' whatever size type it had before.
                    OuterTableLayoutPanel.ColumnStyles(0) = New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100)
                Case EvvaLinComparer.Comparers.Exists, EvvaLinComparer.Comparers.Missing
                    LabelHelperText.Visible = True
                    GroupBoxStateConditions.Visible = False
                    txtDataIN.Visible = False
                    OuterTableLayoutPanel.ColumnStyles(0).Width = 0
                    OuterTableLayoutPanel.ColumnStyles(1).Width = 0
                    OuterTableLayoutPanel.ColumnStyles(2) = New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100)
                    ' The helper label explains the chosen comparer, since neither Exists nor
                    ' Missing takes a value to enter.
                    If c = EvvaLinComparer.Comparers.Exists Then
                        LabelHelperText.Text = "Exists will cause the monitor to be considered successful if the check result returns any data. For example, File monitors will always be in a success state when using Exists, since the check result is -1 for missing files."
                    Else
                        LabelHelperText.Text = "Missing will cause the monitor to be considered successful if the check result returns no data. For example, File monitors will always be in a failed state when using Missing, since the check result is -1 for missing files."
                    End If

                Case Else
                    txtDataIN.Visible = True
                    GroupBoxStateConditions.Visible = False
                    LabelHelperText.Visible = False
                    OuterTableLayoutPanel.ColumnStyles(0).Width = 0
                    OuterTableLayoutPanel.ColumnStyles(1) = New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100)
                    OuterTableLayoutPanel.ColumnStyles(2).Width = 0

            End Select

        End If
    End Sub

    Private Sub ucComparerData_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' True if the current state select seems valid.
    ''' </summary>
    Public Function CheckValidity(showMessage As Boolean) As Boolean

        ' Checks run in the order normal, warning, error, and the first unselected combo throws,
        ' so only its message is shown. The combos are checked whatever comparer is current.
        Try
            If ComboBoxNormalState.SelectedIndex = -1 Then
                Throw New Exception("Please select Normal Condition")
            End If
            If ComboBoxWarningState.SelectedIndex = -1 Then
                Throw New Exception("Please select Warning Condition")
            End If
            If ComboBoxErrorState.SelectedIndex = -1 Then
                Throw New Exception("Please select Error Condition")
            End If
        Catch ex As Exception
            If showMessage Then MessageBox.Show(ex.Message)
            Return False
        End Try

        Return True
    End Function

    Public Function GetControlData() As String
        ' For ids 2, 3 and 4 with values a, b and c, the result is 2|E(a)|3|E(b)|4|E(c), where E
        ' is EvvaLinStringEncode. This gives SetControlData six fields in fixed positions.
        Select Case _currentComparer
            Case EvvaLinComparer.Comparers.StateBased
                'For the conditions based stuff, we need to encode the text in order for
                'the delimiter character "|" to be allowed in any of the categories.
                Return String.Format("{0}|{1}|{2}|{3}|{4}|{5}", CType(normalComparer, Integer),
                                                        StringUtilities.EvvaLinStringEncode(normalData),
                                                        CType(warningComparor, Integer),
                                                        StringUtilities.EvvaLinStringEncode(warningData),
                                                        CType(errorComparer, Integer),
                                                        StringUtilities.EvvaLinStringEncode(errorData))
            Case Else
                Return txtDataIN.Text
        End Select
    End Function

    Private Sub SetControlData(data As String)
        Try
            Select Case _currentComparer
                Case EvvaLinComparer.Comparers.StateBased
                    Dim vals() As String
                    ' Even positions hold comparer ids and odd positions hold encoded values. A
                    ' string with fewer than six fields changes nothing, and fields past the sixth
                    ' are ignored.
                    vals = data.Split(New Char() {"|"c})

                    'Note any unfound entries will be left alone and default to index 0
                    'which should be set to equals as a sane default.
                    If vals.Length >= 6 Then
                        ' A non-numeric id throws, and control jumps to the handler. Any combo
                        ' already set stays changed, and the text boxes are left as they were.
                        SimpleComboBoxEnsureIdSelected(ComboBoxNormalState, CType(vals(0), Integer))
                        SimpleComboBoxEnsureIdSelected(ComboBoxWarningState, CType(vals(2), Integer))
                        SimpleComboBoxEnsureIdSelected(ComboBoxErrorState, CType(vals(4), Integer))
                        TextBoxNormalValue.Text = StringUtilities.EvvaLinStringDecode(vals(1))
                        TextBoxWarningValue.Text = StringUtilities.EvvaLinStringDecode(vals(3))
                        TextBoxErrorValue.Text = StringUtilities.EvvaLinStringDecode(vals(5))
                    End If
                Case Else
                    ' Every comparer other than the state-based one stores its raw text unencoded.
                    txtDataIN.Text = data
            End Select
        Catch ex As Exception
            ' Failures are logged and not rethrown, so assigning malformed data to Text never
            ' raises an error to the caller.
            LogEvent(String.Format("Error processing data {0}: {1}", data, ex.Message))
        End Try
    End Sub

    Private Sub SomethingChanged(sender As Object, e As System.EventArgs) Handles ComboBoxErrorState.SelectedIndexChanged, ComboBoxNormalState.SelectedIndexChanged, ComboBoxWarningState.SelectedIndexChanged, TextBoxErrorValue.TextChanged, TextBoxNormalValue.TextChanged, TextBoxWarningValue.TextChanged, txtDataIN.TextChanged
        ' Ignores events caused by InitializeControl filling and selecting the combos.
        If Not _initialized Then Return
        ' Compares the whole serialized string, so each edit raises ValueChanged while the data
        ' differs from the snapshot. Reverting to the snapshot just stops the events.
        If originalValue IsNot Nothing AndAlso Not originalValue.Equals(GetControlData()) Then
            RaiseEvent ValueChanged(Me, Nothing)
        End If
    End Sub


    Public Sub SetCurrentStateAsOriginal()
        ' Assigns the backing field of the originalValue auto-property directly, taking a snapshot
        ' of the current serialized data.
        _originalValue = GetControlData()
    End Sub
End Class
