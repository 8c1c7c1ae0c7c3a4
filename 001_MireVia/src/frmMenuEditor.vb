''' <summary>
''' A modal dialog for editing a menu entry's text, permission level and image. The caller reads the
''' results from MenuText, Permissions and Image after checking DialogResult. The constructor stores
''' its arguments in fields, and Load copies them into the text box and permissions list. Control
''' events then write the user's edits back into those fields. The image is kept only in the preview
''' picture box.
''' </summary>
Public Class frmMenuEditor

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Public Sub New(title As String, Optional text As String = "New Menu", Optional permissions As Integer = 0, Optional image As Drawing.Image = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        m_Title = title
        m_MenuText = text
        m_Permissions = permissions
        pbxImagePreview.Image = image

    End Sub

    ''' <summary>
    ''' m_Permissions uses -1 for the "Everyone" entry; any other value is an integer of the
    ''' UserPermissions enum.
    ''' </summary>
    Private m_Title As String = "", m_MenuText As String = "", m_Permissions As Integer = 0

#Region "Properties"

    Public Property MenuText As String
        Get
            Return m_MenuText
        End Get
        Set(value As String)
            m_MenuText = value
        End Set
    End Property

    Public Property Permissions As Integer
        Get
            Return m_Permissions
        End Get
        Set(value As Integer)
            m_Permissions = value
        End Set
    End Property

    ''' <summary>
    ''' There is no backing field, so this reads and writes whatever the preview box currently
    ''' shows, including images set by ImageSelector.
    ''' </summary>
    Public Property Image As System.Drawing.Image
        Get
            Return Me.pbxImagePreview.Image
        End Get
        Set(value As System.Drawing.Image)
            Me.pbxImagePreview.Image = value
        End Set
    End Property

#End Region

#Region "Control Events"

    Private Sub frmMenuEditor_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Just set the image size here.
        Me.ImageSelector.ImageSize = 24
        ' Dynamically add the permission options to the list.
        Me.cbxPermissions.Items.AddRange(New Object() {"Everyone", "SuperAdmin", "SystemConfig", "ClassConfig", "CreateTickets", "Sharedlinks"})
        Me.Text = Me.m_Title
        Me.txtMenuText.Text = Me.m_MenuText
        ' Values of -1 or below select "Everyone". Other values are matched by their enum name, so
        ' a name missing from the list gives index -1, which leaves nothing selected.
        If m_Permissions > -1 Then
            ' A stored 4 is looked up as 3, so the list selects the name the enum gives 3.
            If Me.m_Permissions = 4 Then
                Me.m_Permissions = 3
            End If
            Me.cbxPermissions.SelectedIndex = Me.cbxPermissions.Items.IndexOf([Enum].GetName(GetType(EvvaLinCommon.PermissionsManager.UserPermissions), Me.m_Permissions))
        Else
            Me.cbxPermissions.SelectedIndex = 0
        End If

    End Sub
    Private Sub cbxPermissions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxPermissions.SelectedIndexChanged
        ' Index 0 ("Everyone") maps to -1. Other entries are parsed by their displayed text, so
        ' the list strings must match enum member names exactly. Selections set in Load also run
        ' this handler.
        If (CType(sender, ComboBox)).SelectedIndex > 0 Then
            m_Permissions = CInt([Enum].Parse(GetType(EvvaLinCommon.PermissionsManager.UserPermissions), (CType(sender, ComboBox)).Text))
        Else
            m_Permissions = -1
        End If
    End Sub
    Private Sub txtMenuText_TextChanged(sender As Object, e As EventArgs) Handles txtMenuText.TextChanged
        m_MenuText = (CType(sender, TextBox)).Text
    End Sub
    Private Sub ImageSelector_IconChanged(sender As Object, e As EventArgs) Handles ImageSelector.IconChanged
        If sender Is Nothing Then
            Me.pbxImagePreview.Image = Nothing
        Else
            ' The event's sender is taken to be the chosen image itself, not the selector control.
            Me.pbxImagePreview.Image = DirectCast(sender, Drawing.Image)
        End If
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' With empty text, DialogResult stays unset, so the dialog remains open and focus returns
        ' to the text box.
        If Me.txtMenuText.Text.Length > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("You must enter some text for the menu.", MsgBoxStyle.OkOnly, "Missing Information")
            Me.txtMenuText.Focus()
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnClearImage_Click(sender As Object, e As EventArgs) Handles btnClearImage.Click
        Me.ImageSelector.Image = Nothing
    End Sub

#End Region

End Class
