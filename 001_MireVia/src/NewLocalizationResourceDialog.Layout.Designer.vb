Partial Class NewLocalizationResourceDialog
    Inherits System.Windows.Forms.Form

    ' The designer code that builds the dialog: the fields of a new localization
    ' resource (category, key, default value, description, note) stacked in the layout control,
    ' the error line and the OK / Cancel buttons below.

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.DirectionsLabel = New DevExpress.XtraEditors.LabelControl()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.KeyCombo = New System.Windows.Forms.ComboBox()
        Me.ValueEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DescriptionEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.NoteEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.ErrorLabel = New DevExpress.XtraEditors.LabelControl()
        Me.OkDialogButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.LabelLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CategoryLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.KeyLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ValueLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DescriptionLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.NoteLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ErrorLabelLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CreateNewLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CancelButtonLayoutControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Controls
        '
        Me.DirectionsLabel.Name = "DirectionsLabel"
        Me.DirectionsLabel.Text = "Enter the category and key of the new resource and its default (English) value."
        Me.CategoryCombo.Name = "CategoryCombo"
        Me.KeyCombo.Name = "KeyCombo"
        Me.ValueEdit.Name = "ValueEdit"
        Me.DescriptionEdit.Name = "DescriptionEdit"
        Me.NoteEdit.Name = "NoteEdit"
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Text = "This category and key already exist."
        Me.ErrorLabel.Visible = False
        Me.OkDialogButton.Name = "OkDialogButton"
        Me.OkDialogButton.Text = "Create New"
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Text = "Cancel"
        Me.LayoutControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.DirectionsLabel, Me.CategoryCombo, Me.KeyCombo, Me.ValueEdit, Me.DescriptionEdit, Me.NoteEdit, Me.ErrorLabel, Me.OkDialogButton, Me.CancelDialogButton})
        '
        'Layout items, top to bottom (x, y, width, height in the 420 x 330 client area)
        '
        SetItem(Me.LabelLayoutControl, Me.DirectionsLabel, "", 0, 0, 400, 30)
        SetItem(Me.CategoryLayoutControl, Me.CategoryCombo, "Category", 0, 30, 400, 26)
        SetItem(Me.KeyLayoutControl, Me.KeyCombo, "Key", 0, 56, 400, 26)
        SetItem(Me.ValueLayoutControl, Me.ValueEdit, "Default Value", 0, 82, 400, 26)
        SetItem(Me.DescriptionLayoutControl, Me.DescriptionEdit, "Description", 0, 108, 400, 70)
        SetItem(Me.NoteLayoutControl, Me.NoteEdit, "Note", 0, 178, 400, 70)
        SetItem(Me.ErrorLabelLayoutControl, Me.ErrorLabel, "", 0, 248, 400, 22)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(240, 30)
        SetItem(Me.CreateNewLayoutControl, Me.OkDialogButton, "", 240, 0, 80, 30)
        SetItem(Me.CancelButtonLayoutControl, Me.CancelDialogButton, "", 320, 0, 80, 30)
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 270)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(400, 30)
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1, Me.CreateNewLayoutControl, Me.CancelButtonLayoutControl})
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(400, 300)
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LabelLayoutControl, Me.CategoryLayoutControl, Me.KeyLayoutControl, Me.ValueLayoutControl, Me.DescriptionLayoutControl, Me.NoteLayoutControl, Me.ErrorLabelLayoutControl, Me.LayoutControlGroup2})
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        '
        'NewLocalizationResourceDialog
        '
        Me.AcceptButton = Me.OkDialogButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(420, 330)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewLocalizationResourceDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Localization Resource"
        Me.LayoutControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Shared Sub SetItem(ByVal item As DevExpress.XtraLayout.LayoutControlItem, ByVal control As System.Windows.Forms.Control, ByVal caption As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        item.Control = control
        item.Name = control.Name & "Item"
        item.Text = caption
        item.TextVisible = caption.Length > 0
        item.Location = New System.Drawing.Point(x, y)
        item.Size = New System.Drawing.Size(width, height)
    End Sub

End Class
