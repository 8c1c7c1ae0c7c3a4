''' <summary>
''' Shows the stored VNC connection options in a form and writes edits back to the shared
''' objConfig.Windows settings. LoadSettings copies stored values into the check boxes, color radio
''' buttons and combo boxes, and then disables Save. Any later change to these controls enables Save
''' through enableSave. btnSave_Click writes every control back, calls objConfig.buildVNCargs and
''' disables Save again, so the button is enabled only while there are unsaved edits.
''' </summary>
Public Class VNC_Options
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub LoadSettings()
        chkAutoScale.Checked = objConfig.Windows("VNCAutoScale")
        chkShared.Checked = objConfig.Windows("VNCShared")
        chkNoToolBar.Checked = objConfig.Windows("VNCNoToolBar")
        chkSwapMouse.Checked = objConfig.Windows("VNCSwapmouse")
        chkClipboard.Checked = objConfig.Windows("VNCClipboard")
        chkNoStatus.Checked = objConfig.Windows("VNCNoStatus")

        ' Only the values 256, 64, 8, 4, 2 and 1 select a radio button; any other stored value
        ' leaves the radio buttons as they were.
        Dim iColor As Integer = objConfig.Windows("VNCColors")
        If iColor = 256 Then
            rad256.Checked = True
        ElseIf iColor = 64 Then
            rad64.Checked = True
        ElseIf iColor = 8 Then
            rad8.Checked = True
        ElseIf iColor = 4 Then
            rad4.Checked = True
        ElseIf iColor = 2 Then
            rad2.Checked = True
        ElseIf iColor = 1 Then
            radFull.Checked = True
        End If

        ' The stored value is matched against the item text, so a stored 5 selects the item "5" if
        ' the list has one; a value not in the list falls back to the first item.
        If cbxSpeed.Items.Contains(objConfig.Windows("VNCSpeed").ToString) Then
            cbxSpeed.SelectedIndex = cbxSpeed.Items.IndexOf(objConfig.Windows("VNCSpeed").ToString)
        Else
            cbxSpeed.SelectedIndex = 0
        End If
        If cbxQuality.Items.Contains(objConfig.Windows("VNCQuality").ToString) Then
            cbxQuality.SelectedIndex = cbxQuality.Items.IndexOf(objConfig.Windows("VNCQuality").ToString)
        Else
            cbxQuality.SelectedIndex = 0
        End If
        If cbxCompression.Items.Contains(objConfig.Windows("VNCCompression").ToString) Then
            cbxCompression.SelectedIndex = cbxCompression.Items.IndexOf(objConfig.Windows("VNCCompression").ToString)
        Else
            cbxCompression.SelectedIndex = 0
        End If
        ' Setting the controls above raises the CheckedChanged and SelectedIndexChanged events
        ' that enableSave handles, so Save has to be disabled last, after loading.
        btnSave.Enabled = False
    End Sub

    ''' <summary>
    ''' One handler covers every option control, so any user change makes the unsaved state visible.
    ''' </summary>
    Private Sub enableSave(ByVal sender As Object, ByVal e As EventArgs) Handles rad64.CheckedChanged, rad2.CheckedChanged, rad4.CheckedChanged, rad8.CheckedChanged, rad256.CheckedChanged, radFull.CheckedChanged, chkNoStatus.CheckedChanged, chkSwapMouse.CheckedChanged, chkNoToolBar.CheckedChanged, chkAutoScale.CheckedChanged, chkShared.CheckedChanged, chkClipboard.CheckedChanged, cbxSpeed.SelectedIndexChanged, cbxQuality.SelectedIndexChanged, cbxCompression.SelectedIndexChanged
        btnSave.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The value saved is the checked button's Tag converted with CInt, so each color radio
        ' button's Tag must hold integer text.
        If rad256.Checked Then
            objConfig.Windows("VNCColors") = CInt(rad256.Tag)
        End If

        If rad64.Checked Then
            objConfig.Windows("VNCColors") = CInt(rad64.Tag)
        End If

        If rad8.Checked Then
            objConfig.Windows("VNCColors") = CInt(rad8.Tag)
        End If

        If rad4.Checked Then
            objConfig.Windows("VNCColors") = CInt(rad4.Tag)
        End If
        If rad2.Checked Then
            objConfig.Windows("VNCColors") = CInt(rad2.Tag)
        End If

        If radFull.Checked Then
            objConfig.Windows("VNCColors") = CInt(radFull.Tag)
        End If

        ' The check boxes' settings keys come from their Tag values rather than the literal keys
        ' LoadSettings reads.
        objConfig.Windows(chkAutoScale.Tag.ToString) = chkAutoScale.Checked
        objConfig.Windows(chkNoStatus.Tag.ToString) = chkNoStatus.Checked
        objConfig.Windows(chkNoToolBar.Tag.ToString) = chkNoToolBar.Checked
        objConfig.Windows(chkSwapMouse.Tag.ToString) = chkSwapMouse.Checked
        objConfig.Windows(chkShared.Tag.ToString) = chkShared.Checked
        objConfig.Windows(chkClipboard.Tag.ToString) = chkClipboard.Checked

        ' The combo boxes' Text is saved, which LoadSettings later matches against the item list.
        objConfig.Windows("VNCSpeed") = cbxSpeed.Text
        objConfig.Windows("VNCQuality") = cbxQuality.Text
        objConfig.Windows("VNCCompression") = cbxCompression.Text

        ' This call comes after every option has been written to objConfig.Windows.
        objConfig.buildVNCargs()
        MessageBox.Show("Saved LabVNC connection options.")
        btnSave.Enabled = False
    End Sub
End Class
