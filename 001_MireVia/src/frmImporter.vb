''' <summary>
''' The import / pick list: callers fill lst (check boxes, details view) and read the checked rows
''' back after ShowDialog returns OK (Button1). chkAll checks or clears every row; chkLocation is
''' an option a caller may show ("Import locations"); SingleCheck keeps at most one row checked.
''' </summary>
Public Class frmImporter
    Inherits System.Windows.Forms.Form

    Friend WithEvents lst As System.Windows.Forms.ListView
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocation As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private m_Checking As Boolean

    ''' <summary>
    ''' When True, checking a row clears the check of every other row.
    ''' </summary>
    Public Property SingleCheck As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lst = New System.Windows.Forms.ListView()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.chkLocation = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        Me.lst.CheckBoxes = True
        Me.lst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst.FullRowSelect = True
        Me.lst.Name = "lst"
        Me.lst.View = System.Windows.Forms.View.Details
        Me.pnlBottom.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkAll, Me.chkLocation, Me.Button1, Me.btnCancel})
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(600, 36)
        Me.chkAll.Location = New System.Drawing.Point(8, 9)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(90, 20)
        Me.chkAll.Text = "Check All"
        Me.chkLocation.Location = New System.Drawing.Point(104, 9)
        Me.chkLocation.Name = "chkLocation"
        Me.chkLocation.Size = New System.Drawing.Size(160, 20)
        Me.chkLocation.Text = "Import Locations"
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(432, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 24)
        Me.Button1.Text = "Import"
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(513, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.pnlBottom)
        Me.Name = "frmImporter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import"
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmImporter_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lst.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If SingleCheck Then Exit Sub
        m_Checking = True
        For Each item As ListViewItem In lst.Items
            item.Checked = chkAll.Checked
        Next
        m_Checking = False
    End Sub

    Private Sub lst_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lst.ItemChecked
        If m_Checking OrElse Not SingleCheck OrElse Not e.Item.Checked Then Exit Sub
        m_Checking = True
        For Each item As ListViewItem In lst.CheckedItems.Cast(Of ListViewItem).ToList()
            If item IsNot e.Item Then item.Checked = False
        Next
        m_Checking = False
    End Sub

End Class
