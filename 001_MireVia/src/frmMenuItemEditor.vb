''' <summary>
''' Edits a navigation menu item: its caption, what it opens (the "Object" that
''' modNavigation.MenuItem_Click dispatches on, with the id, dataview, window type, program or
''' address that object needs), its height and colours. WindowArgs returns the edited item.
''' </summary>
Public Class frmMenuItemEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents cbxObject As System.Windows.Forms.ComboBox
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents numHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ' The objects a menu item can open and the key of the hashtable its target goes into.
    Private Shared ReadOnly Objects As String(,) = {{"ucDataView", "ViewID"}, {"ucMyTasks", ""}, {"frmHUD", "ID"}, {"frmGroup", "ID"}, {"frmClients", "ID"}, {"frmLocation", "ID"}, {"frmOutput", "ID"}, {"FORM", "TYPE"}, {"Dashboard", ""}, {"Monitors", ""}, {"Search", ""}, {"Tickets", ""}, {"Timesheet", ""}, {"EXECUTABLE", "FILENAME"}, {"URL", "URL"}}

    Private ReadOnly m_Values As Hashtable

    Public Sub New(ByVal args As OpenWindowEventArgs)
        MyBase.New()
        InitializeComponent()
        For i As Integer = 0 To Objects.GetLength(0) - 1
            cbxObject.Items.Add(Objects(i, 0))
        Next
        If args IsNot Nothing AndAlso TypeOf args.Value Is Hashtable Then
            m_Values = CType(CType(args.Value, Hashtable).Clone(), Hashtable)
        Else
            m_Values = New Hashtable From {{"Name", "MenuItem" & Now.Ticks}, {"Text", "New Menu Item"}, {"Object", "URL"}}
        End If
        txtText.Text = Convert.ToString(m_Values("Text"))
        cbxObject.SelectedItem = Convert.ToString(m_Values("Object"))
        If m_Values("Height") IsNot Nothing Then numHeight.Value = Math.Max(numHeight.Minimum, Math.Min(numHeight.Maximum, CDec(m_Values("Height"))))
        If m_Values("BackColor") IsNot Nothing Then btnBackColor.BackColor = Color.FromArgb(CInt(m_Values("BackColor")))
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.cbxObject = New System.Windows.Forms.ComboBox()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.numHeight = New System.Windows.Forms.NumericUpDown()
        Me.btnBackColor = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Controls.Add(New System.Windows.Forms.Label With {.Text = "Caption", .Location = New System.Drawing.Point(12, 15), .Size = New System.Drawing.Size(80, 20)})
        Me.txtText.Location = New System.Drawing.Point(100, 12)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(260, 20)
        Me.Controls.Add(New System.Windows.Forms.Label With {.Text = "Opens", .Location = New System.Drawing.Point(12, 42), .Size = New System.Drawing.Size(80, 20)})
        Me.cbxObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxObject.Location = New System.Drawing.Point(100, 39)
        Me.cbxObject.Name = "cbxObject"
        Me.cbxObject.Size = New System.Drawing.Size(260, 21)
        Me.lblTarget.Location = New System.Drawing.Point(12, 69)
        Me.lblTarget.Size = New System.Drawing.Size(80, 20)
        Me.lblTarget.Text = "Target"
        Me.txtTarget.Location = New System.Drawing.Point(100, 66)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(260, 20)
        Me.Controls.Add(New System.Windows.Forms.Label With {.Text = "Height", .Location = New System.Drawing.Point(12, 96), .Size = New System.Drawing.Size(80, 20)})
        Me.numHeight.Location = New System.Drawing.Point(100, 93)
        Me.numHeight.Minimum = 16
        Me.numHeight.Maximum = 200
        Me.numHeight.Value = 40
        Me.numHeight.Name = "numHeight"
        Me.btnBackColor.Location = New System.Drawing.Point(230, 92)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(130, 22)
        Me.btnBackColor.Text = "Back Colour"
        Me.btnBackColor.BackColor = System.Drawing.Color.White
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(204, 126)
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 126)
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(372, 162)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtText, Me.cbxObject, Me.lblTarget, Me.txtTarget, Me.numHeight, Me.btnBackColor, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmMenuItemEditor"
        Me.Text = "Menu Item Options"
        Me.ResumeLayout(False)
    End Sub

    Private Function TargetKey() As String
        If cbxObject.SelectedIndex < 0 Then Return ""
        Return Objects(cbxObject.SelectedIndex, 1)
    End Function

    Private Sub cbxObject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxObject.SelectedIndexChanged
        Dim key As String = TargetKey()
        lblTarget.Text = If(key.Length > 0, key, "Target")
        txtTarget.Enabled = key.Length > 0
        txtTarget.Text = If(key.Length > 0, Convert.ToString(m_Values(key)), "")
    End Sub

    Private Sub btnBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackColor.Click
        Using dlg As New ColorDialog With {.Color = btnBackColor.BackColor}
            If dlg.ShowDialog(Me) = DialogResult.OK Then btnBackColor.BackColor = dlg.Color
        End Using
    End Sub

    ''' <summary>
    ''' The edited menu item (name "MenuItem", value the hashtable of its settings).
    ''' </summary>
    Public ReadOnly Property WindowArgs As OpenWindowEventArgs
        Get
            m_Values("Text") = txtText.Text
            m_Values("Object") = Convert.ToString(cbxObject.SelectedItem)
            Dim key As String = TargetKey()
            If key.Length > 0 Then m_Values(key) = If(key = "ID" OrElse key = "ViewID", CObj(CInt(Val(txtTarget.Text))), CObj(txtTarget.Text))
            If key = "ViewID" Then
                If m_Values("ViewType") Is Nothing Then m_Values("ViewType") = 0
                If m_Values("TypeID") Is Nothing Then m_Values("TypeID") = 0
                If m_Values("ExtraWhere") Is Nothing Then m_Values("ExtraWhere") = ""
                If m_Values("ExtraWhereOnly") Is Nothing Then m_Values("ExtraWhereOnly") = False
            End If
            m_Values("Height") = CInt(numHeight.Value)
            m_Values("BackColor") = btnBackColor.BackColor.ToArgb()
            Return New OpenWindowEventArgs("MenuItem", m_Values)
        End Get
    End Property

End Class
