''' <summary>
''' Collects extra alert settings in a user control: an alert style picked from the names of
''' modEnums.AlertStyles, plus report category, ticket category and auto-fix script IDs picked from
''' lists held by modMain.objCache. The Load handler clears and fills all four combos and selects
''' their first item, so any value set through the properties before Load is replaced; set them
''' afterwards. The remaining handlers restore default email subjects, select subject text on click,
''' and swap which email group box is shown.
''' </summary>
Public Class ucAlert_ExtraProperties

    ''' <summary>
    ''' Alert style is the selected index, meaning the position of the name in the order
    ''' Enum.GetValues returned; it matches the enum value only when the values run 0, 1, 2 and so
    ''' on.
    ''' </summary>
    Public Property alertStyleID() As Integer
        Get
            Return cbxAlertStyle.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range input clears the selection: with three styles, a value of 5 or -2 sets
            ' index -1, and the getter then returns -1.
            If value >= 0 AndAlso value < cbxAlertStyle.Items.Count Then
                cbxAlertStyle.SelectedIndex = value
            Else
                cbxAlertStyle.SelectedIndex = -1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike alertStyleID, the three ID properties read and set the selection through modUtil
    ''' helpers instead of using the index directly.
    ''' </summary>
    Public Property reportCategoryID() As Integer
        Get
            Return modUtil.GetIDFromCombo(cbxReportCategory)
        End Get
        Set(ByVal value As Integer)
            cbxReportCategory.SelectedIndex = modUtil.FindInCombo(cbxReportCategory, value, -1)
        End Set
    End Property

    Public Property ticketCategoryID() As Integer
        Get
            Return modUtil.GetIDFromCombo(cbxTicketCategory)
        End Get
        Set(ByVal value As Integer)
            cbxTicketCategory.SelectedIndex = modUtil.FindInCombo(cbxTicketCategory, value, -1)
        End Set
    End Property

    Public Property scriptToRunID() As Integer
        Get
            Return modUtil.GetIDFromCombo(cbxAutoFixAction)
        End Get
        Set(ByVal value As Integer)
            cbxAutoFixAction.SelectedIndex = modUtil.FindInCombo(cbxAutoFixAction, value, -1)
        End Set
    End Property

    Private Sub ucAlert_ExtraProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        custom_email.Visible = False
        Dim arr As Array
        Dim i As Integer

        ' Clearing first keeps a repeated Load from adding the names twice.
        cbxAlertStyle.Items.Clear()
        arr = [Enum].GetValues(GetType(modEnums.AlertStyles))
        For i = arr.GetLowerBound(0) To arr.GetUpperBound(0)
            cbxAlertStyle.Items.Add([Enum].GetName(GetType(modEnums.AlertStyles), arr.GetValue(i)))
        Next i
        If cbxAlertStyle.Items.Count > 0 Then
            cbxAlertStyle.SelectedIndex = 0
        End If
        arr = Nothing

        ' Without the cache the three ID combos stay empty, so their properties have nothing to
        ' select.
        If Not (modMain.objCache Is Nothing) Then
            cbxReportCategory.Items.Clear()
            ' The default entry joins its text and ID 0 with a null character, the same separator
            ' handed to GetList for the cached rows.
            cbxReportCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
            cbxReportCategory.Items.AddRange(modMain.objCache.GetList(modMain.objCache.RSReportCategory.Tables(0).Select(), "Name", "ID", "", vbNullChar))
            If cbxReportCategory.Items.Count > 0 Then
                cbxReportCategory.SelectedIndex = 0
            End If
            cbxTicketCategory.Items.Clear()
            cbxTicketCategory.Items.Add("<Not Specified>" & vbNullChar & "0")
            cbxTicketCategory.Items.AddRange(modMain.objCache.InfoCategorylist.ToArray)
            If cbxTicketCategory.Items.Count > 0 Then
                cbxTicketCategory.SelectedIndex = 0
            End If
            cbxAutoFixAction.Items.Clear()
            cbxAutoFixAction.Items.Add("Do Nothing" & vbNullChar & "0")
            cbxAutoFixAction.Items.AddRange(modMain.objCache.GroupsAlertsScriptslist.ToArray)
            If cbxAutoFixAction.Items.Count > 0 Then
                cbxAutoFixAction.SelectedIndex = 0
            End If
        End If

    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private successSubject As String = "Subject: Success"
    Private failureSubject As String = "Subject: Failure"
    Private successMessage As String = "%name% %status% on %clientname%\%computername% at %locationname% for %fieldname% result %result%."
    Private failureMessage As String = "%name% %status% on %clientname%\%computername% at %locationname% for %fieldname% result %result%."

    ''' <summary>
    ''' Wired to MouseUp despite its name, so releasing a click in the box selects the whole
    ''' subject.
    ''' </summary>
    Private Sub txtSubjectSuccess_GotFocus(sender As Object, e As EventArgs) Handles txtSubjectSuccess.MouseUp
        txtSubjectSuccess.SelectAll()
    End Sub

    Private Sub txtSubjectFailure_GotFocus(sender As Object, e As EventArgs) Handles txtSubjectFailure.MouseUp
        txtSubjectFailure.SelectAll()
    End Sub

    ''' <summary>
    ''' An emptied box gets the default subject back once focus leaves it.
    ''' </summary>
    Private Sub txtSubjectSuccess_LostFocus(sender As Object, e As EventArgs) Handles txtSubjectSuccess.LostFocus
        If txtSubjectSuccess.Text = "" Then
            txtSubjectSuccess.Text = successSubject
        End If
    End Sub

    Private Sub txtSubjectFailure_LostFocus(sender As Object, e As EventArgs) Handles txtSubjectFailure.LostFocus
        If txtSubjectFailure.Text = "" Then
            txtSubjectFailure.Text = failureSubject
        End If
    End Sub

    ''' <summary>
    ''' Each branch sets both group boxes, so after this event exactly one of the success and
    ''' failure groups is visible.
    ''' </summary>
    Private Sub Unit91_CheckedChanged(sender As Object, e As EventArgs) Handles Unit91.CheckedChanged
        If Unit91.Checked Then
            gbEmailSuccess.Visible = True
            gbEmailFail.Visible = False
        Else
            gbEmailFail.Visible = True
            gbEmailSuccess.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Checked shows the failure group and unchecked shows success, the reverse of Unit91.
    ''' </summary>
    Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs) Handles Radio.CheckedChanged
        If Radio.Checked Then
            gbEmailFail.Visible = True
            gbEmailSuccess.Visible = False
        Else
            gbEmailSuccess.Visible = True
            gbEmailFail.Visible = False
        End If
    End Sub
End Class
