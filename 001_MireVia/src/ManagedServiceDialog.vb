' Hosts a validating content control inside a modal dialog and hands its field data back to the
' caller. Init must run before the dialog loads, because the load handler docks the stored content
' into the panel and then calls the content's own Init. Add and Save share one validation path.
' Cancel asks for confirmation only when the content reports unsaved changes.
Imports EvvaLin.Interfaces
Imports DevExpress.XtraEditors

Public Class ManagedServiceDialog

    Private Property Title As String
    Private Property Content As IValidateControl

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Call before showing the dialog, since Me_Load reads both stored values.
    ''' </summary>
    Public Sub Init(ByVal Title As String, ByVal Content As IValidateControl)
        Me.Title = Title
        Me.Content = Content
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Without a branding icon, the title bar shows no icon rather than the default one.
        If objConfig.Branding.ContainsKey(4) Then
            Me.Icon = CType(objConfig.Branding(4), System.Drawing.Icon)
        Else
            Me.ShowIcon = False
        End If
        MissingFieldsLabel.Visible = False
        Me.Text = Title
        ' The content must also be a UserControl, or DirectCast throws InvalidCastException.
        Dim CastContent = DirectCast(Content, UserControl)
        CastContent.Dock = DockStyle.Fill
        ContentPanel.Controls.Add(CastContent)
        Content.Init()
    End Sub

    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles AddButton.Click
        SaveData()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles SaveButton.Click
        SaveData()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles CancelButton.Click
        ' Answering No leaves the dialog open with its content untouched.
        If Content.NeedsSaving Then
            If MessageBox.Show("Would you like continue without saving?", "Form has been modified.", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub CreateNewButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateNewButton.Click
        Content.AuxillaryButtonClick()
    End Sub

    Private Sub SaveData()
        Dim ErrorMessage As String = String.Empty
        If Content.IsInputValid(ErrorMessage) Then
            ' Callers read the collected data from Tag once ShowDialog returns OK.
            Me.Tag = Content.GetFieldData
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MissingFieldsLabel.Visible = True
            MessageBox.Show(ErrorMessage, "Invalid Input")
        End If
    End Sub

End Class
