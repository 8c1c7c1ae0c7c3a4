''' <summary>
''' Lets the user pick the look (skin) of the navigation bar; SkinChanged reports the choice.
''' </summary>
Public Class frmSkinSelector
    Inherits System.Windows.Forms.Form

    Public Event SkinChanged(ByVal skinName As String)

    Friend WithEvents lstSkins As System.Windows.Forms.ListBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ' The skins the console's own screens use.
    Private Shared ReadOnly SkinNames As String() = {"DevExpress Style", "Office 2007 Blue", "Seven Classic", "Sharp"}

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lstSkins.Items.AddRange(SkinNames)
        Dim current As String = CStr(modMain.RegTech.GetValue("SkinName", ""))
        lstSkins.SelectedItem = If(SkinNames.Contains(current), current, SkinNames(0))
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSkins = New System.Windows.Forms.ListBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        Me.lstSkins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSkins.Name = "lstSkins"
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Size = New System.Drawing.Size(260, 36)
        Me.btnOK.Location = New System.Drawing.Point(92, 6)
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.Location = New System.Drawing.Point(173, 6)
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(260, 220)
        Me.Controls.Add(Me.lstSkins)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSkinSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Skin"
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, lstSkins.DoubleClick
        If lstSkins.SelectedItem IsNot Nothing Then RaiseEvent SkinChanged(CStr(lstSkins.SelectedItem))
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
