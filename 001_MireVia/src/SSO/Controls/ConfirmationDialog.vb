' A dialog whose OK button is enabled only while the confirmation check box is ticked; the
' write-only properties set the prompt, the check-box text and the button captions.
Namespace SSO.Controls
Public Class ConfirmationDialog

    Public Sub New()
        InitializeComponent()
        OkText = "OK"
        CancelText = "Cancel"
        ConfirmationCheckBox.Checked = False
        ' The binding ties OkButton.Enabled to Checked, so starting unchecked keeps OK disabled
        ' until the user confirms.
        OkButton.DataBindings.Add("Enabled", ConfirmationCheckBox, "Checked")
    End Sub

    Public WriteOnly Property Prompt As String
        Set(value As String)
            PromptLabel.Text = value
        End Set
    End Property

    Public WriteOnly Property Confirmation As String
        Set(value As String)
            ConfirmationCheckBox.Text = value
        End Set
    End Property

    Public WriteOnly Property OkText As String
        Set(value As String)
            OkButton.Text = value
        End Set
    End Property

    Public WriteOnly Property CancelText As String
        Set(value As String)
            CancelButton.Text = value
        End Set
    End Property

End Class
End Namespace
