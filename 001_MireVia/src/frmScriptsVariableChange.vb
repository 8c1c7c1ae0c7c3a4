''' <summary>
''' Adds or edits a script variable: its name and value. For an internal variable only the value
''' can change. The caller reads VariableName and VariableValue after OK.
''' </summary>
Public Class frmScriptsVariableChange
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxValue As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxValue = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Size = New System.Drawing.Size(360, 18)
        Me.Label1.Text = "Name"
        Me.TextBoxName.Location = New System.Drawing.Point(12, 28)
        Me.TextBoxName.Name = "TextBoxName"
        Me.TextBoxName.Size = New System.Drawing.Size(360, 20)
        Me.Label2.Location = New System.Drawing.Point(12, 55)
        Me.Label2.Size = New System.Drawing.Size(360, 18)
        Me.Label2.Text = "Value"
        Me.TextBoxValue.Location = New System.Drawing.Point(12, 74)
        Me.TextBoxValue.Name = "TextBoxValue"
        Me.TextBoxValue.Size = New System.Drawing.Size(360, 20)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(216, 106)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(297, 106)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 142)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBoxName, Me.Label2, Me.TextBoxValue, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmScriptsVariableChange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Variable"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Property VariableName As String
        Get
            Return TextBoxName.Text
        End Get
        Set(value As String)
            TextBoxName.Text = value
        End Set
    End Property

    Public Property VariableValue As String
        Get
            Return TextBoxValue.Text
        End Get
        Set(value As String)
            TextBoxValue.Text = value
        End Set
    End Property

    ''' <summary>
    ''' An internal variable keeps its name: only its value is edited.
    ''' </summary>
    Public Property isInternalVar As Boolean
        Get
            Return TextBoxName.ReadOnly
        End Get
        Set(value As Boolean)
            TextBoxName.ReadOnly = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If TextBoxName.Text.Trim().Length = 0 Then
            MsgBox("You must enter a variable name.", MsgBoxStyle.Exclamation)
            Me.DialogResult = DialogResult.None
        End If
    End Sub

End Class
