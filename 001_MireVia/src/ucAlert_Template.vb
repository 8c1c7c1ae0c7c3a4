''' <summary>
''' User control that edits an alert template's name and comment, loading it by ID on Load or
''' whenever the AlertTemplateID property is set. The ID field is the shared state: zero or less
''' means nothing is loaded, and Save or Add Alerts replaces it with the ID returned by
''' saveAlertTemplate. Both buttons stay disabled until a key is released in either text box while
''' the name is non-empty. Add Alerts saves a new template first, shows the items form modally with
''' an icon taken from the button image, then closes the host form.
''' </summary>
Public Class ucAlert_Template
    'Class Members
    Private m_AlertTemplateID As Integer

#Region "Constructors & Destructors"

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_AlertTemplateID = 0
    End Sub

    Sub New(alertTemplateID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_AlertTemplateID = alertTemplateID
    End Sub

    Private Sub ucAlert_Template_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        m_AlertTemplateID = 0
    End Sub

#End Region

#Region "Form Actions"

    Private Sub ucAlert_Template_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        loadTemplate()
    End Sub

#End Region

#Region "Form Functions"

    Private Sub loadTemplate()
        Dim currentTemplate As String
        Dim uRec() As String
        ' Buttons are disabled before the ID check, so a new template opens with both buttons off.
        toggleButtons(False)
        If m_AlertTemplateID <= 0 Then Exit Sub
        currentTemplate = getAlertTemplate(m_AlertTemplateID)
        If currentTemplate IsNot Nothing Then
            ' The record holds the name and comment separated by Chr(0), so "Alpha" & Chr(0) &
            ' "Note" gives a name of "Alpha" and a comment of "Note". Any further parts are
            ' ignored, and a value without the separator leaves the boxes unchanged.
            If currentTemplate.Contains(Chr(0)) Then
                uRec = currentTemplate.Split(Chr(0))
                txtName.Text = uRec(0).ToString
                txtComment.Text = uRec(1)
                gbxAlertTemplate.Text = "Editing " & txtName.Text
                ' Only Add Alerts is enabled for a loaded template; Save waits for a key release.
                btnAddAlerts.Enabled = True
            End If
        End If
        currentTemplate = Nothing
    End Sub

    Private Sub toggleButtons(value As Boolean)
        btnSave.Enabled = value
        btnAddAlerts.Enabled = value
        ' An empty name overrides the argument, so neither button can be enabled without a name.
        If txtName.Text.Length <= 0 Then
            btnSave.Enabled = False
            btnAddAlerts.Enabled = False
        End If
    End Sub

#End Region

#Region "Button Events"

    Private Sub ucAlert_Template_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyUp, txtComment.KeyUp
        toggleButtons(True)
    End Sub


    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If txtName.Text.Length <= 0 Then Exit Sub
        ' Keeping the returned ID lets Add Alerts reuse it rather than save a second time.
        m_AlertTemplateID = saveAlertTemplate(m_AlertTemplateID, txtName.Text, txtComment.Text)
        toggleButtons(False)
        FindForm.DialogResult = DialogResult.OK
        FindForm.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        FindForm.DialogResult = DialogResult.Cancel
        FindForm.Close()
    End Sub

    Private Sub btnAddAlerts_Click(sender As System.Object, e As System.EventArgs) Handles btnAddAlerts.Click
        Dim itemForm As Form

        If txtName.Text.Length <= 0 Then Exit Sub
        ' Only an unsaved template is saved here; edits to an existing one are not written before
        ' the items form opens.
        If m_AlertTemplateID = 0 Then m_AlertTemplateID = saveAlertTemplate(m_AlertTemplateID, txtName.Text, txtComment.Text)
        toggleButtons(False)

        itemForm = getAlertTemplateItemsForm(m_AlertTemplateID, txtName.Text)
        If itemForm IsNot Nothing Then
            ' GetHicon creates a new icon handle, which the Finally block passes to
            ' LibWrap.DestroyIcon after the items form is disposed, even if ShowDialog throws.
            Dim hIcon As IntPtr = DirectCast(btnAddAlerts.Image, Bitmap).GetHicon()
            itemForm.Icon = Icon.FromHandle(hIcon)
            Try
                itemForm.ShowDialog()
            Finally
                itemForm.Dispose()
                LibWrap.DestroyIcon(hIcon)
            End Try
        End If
        itemForm = Nothing
        ' The host form closes whatever the items dialog returned, and no DialogResult is set
        ' here.
        FindForm.Close()

    End Sub

#End Region

    Public Property AlertTemplateID() As Integer
        Get
            Return m_AlertTemplateID
        End Get
        Set(value As Integer)
            ' Setting the ID reloads at once; a value of zero or less only disables the buttons
            ' and leaves the current text in place.
            m_AlertTemplateID = value
            loadTemplate()
        End Set
    End Property

End Class
