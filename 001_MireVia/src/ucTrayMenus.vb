''' <summary>
''' A user control that splits tray menus between a combo box of menus not in use and a list box of
''' active menus whose order can be changed. Items move between the two by add, remove and
''' double-click, and each move or reorder raises ItemChanged so the host can react. New and edit
''' open frmTrayMenuDialog and raise MenuSaved with the dialog's TrayMenu as sender when it closes
''' with OK. Delete calls deleteTrayMenu on the combo's selected ID and raises MenuDeleted when that
''' returns True. The host reads or swaps both lists through AllMenuList and ActiveMenuList.
''' </summary>
Public Class ucTrayMenus

    Public Event ItemChanged(sender As Object, e As System.EventArgs)
    Public Event MenuSaved(sender As Object, e As System.EventArgs)
    Public Event MenuDeleted(sender As Object, e As System.EventArgs)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub ucTrayMenus_Load(sender As Object, e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Serves both a double-click on the active list and the remove button. The removed item is
    ''' appended to the combo and selected there, so with two combo items it lands at index 2, and
    ''' the combo's selection handler then enables its buttons.
    ''' </summary>
    Private Sub lstMenus_RemoveItem(sender As Object, e As System.EventArgs) Handles lstMenus.DoubleClick, btnRemoveMenu.Click
        If lstMenus.SelectedItems.Count > 0 Then
            cbxTrayMenus.Items.Add(lstMenus.SelectedItem)
            lstMenus.Items.Remove(lstMenus.SelectedItem)
            If cbxTrayMenus.Items.Count > 0 Then
                cbxTrayMenus.SelectedIndex = cbxTrayMenus.Items.Count - 1
            End If
            RaiseEvent ItemChanged(sender, e)
        End If
    End Sub

    Private Sub lstMenus_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstMenus.SelectedIndexChanged
        ' Remove works only on the active list's selection, so the button follows it.
        btnRemoveMenu.Enabled = lstMenus.SelectedIndex > -1
    End Sub

    Private Sub cbxTrayMenus_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbxTrayMenus.SelectedIndexChanged
        ' Add, delete and edit all act on the combo's selection, so they share one enabled state.
        btnAddMenu.Enabled = cbxTrayMenus.SelectedIndex > -1
        btnDeleteMenu.Enabled = cbxTrayMenus.SelectedIndex > -1
        btnEditMenu.Enabled = cbxTrayMenus.SelectedIndex > -1
    End Sub

    ''' <summary>
    ''' After the move, the first remaining combo item is selected, or the text is cleared when none
    ''' remain; the direct handler call brings the buttons up to date whether or not a selection
    ''' event fired.
    ''' </summary>
    Private Sub btnAddMenu_Click(sender As Object, e As System.EventArgs) Handles btnAddMenu.Click
        If cbxTrayMenus.SelectedIndex > -1 Then
            lstMenus.Items.Add(cbxTrayMenus.SelectedItem)
            cbxTrayMenus.Items.Remove(cbxTrayMenus.SelectedItem)
            RaiseEvent ItemChanged(sender, e)
            If cbxTrayMenus.Items.Count > 0 Then
                cbxTrayMenus.SelectedIndex = 0
            Else
                cbxTrayMenus.Text = ""
            End If
            cbxTrayMenus_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub btnNewMenu_Click(sender As Object, e As System.EventArgs) Handles btnNewMenu.Click
        ' The dialog gets 0 here, where edit passes a menu's ID; it is sized to the hosting form's
        ' width.
        Dim dlgMenu As New frmTrayMenuDialog(0)
        dlgMenu.Width = Me.FindForm.Width
        dlgMenu.ShowDialog()
        If dlgMenu.DialogResult = Windows.Forms.DialogResult.OK Then
            ' TrayMenu is read before Dispose below, and the host receives it as the event sender.
            RaiseEvent MenuSaved(dlgMenu.TrayMenu, e)
        End If
        dlgMenu.Dispose()
        dlgMenu = Nothing
    End Sub

    Private Sub btnDeleteMenu_Click(sender As Object, e As System.EventArgs) Handles btnDeleteMenu.Click
        If cbxTrayMenus.SelectedIndex > -1 Then
            ' The combo item is removed only when deleteTrayMenu returns True; the active list is
            ' not touched.
            If deleteTrayMenu(GetIDFromCombo(cbxTrayMenus)) Then
                'Remove the menu from the combo box
                cbxTrayMenus.Items.Remove(cbxTrayMenus.SelectedItem)
                RaiseEvent MenuDeleted(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A combo selection takes precedence; the active list's selection is used only when the combo
    ''' has none.
    ''' </summary>
    Private Sub btnEditMenu_Click(sender As Object, e As System.EventArgs) Handles btnEditMenu.Click
        If cbxTrayMenus.SelectedIndex > -1 Then
            Dim dlgMenu As New frmTrayMenuDialog(GetIDFromCombo(cbxTrayMenus))
            dlgMenu.Width = Me.FindForm.Width
            dlgMenu.ShowDialog()
            If dlgMenu.DialogResult = Windows.Forms.DialogResult.OK Then
                RaiseEvent MenuSaved(dlgMenu.TrayMenu, e)
            End If
            dlgMenu.Dispose()
            dlgMenu = Nothing
        ElseIf lstMenus.SelectedIndex > -1 Then
            Dim dlgMenu As New frmTrayMenuDialog(GetIDFromLBox(lstMenus, -1))
            dlgMenu.Width = Me.FindForm.Width
            dlgMenu.ShowDialog()
            If dlgMenu.DialogResult = Windows.Forms.DialogResult.OK Then
                RaiseEvent MenuSaved(dlgMenu.TrayMenu, e)
            End If
            dlgMenu.Dispose()
            dlgMenu = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Index 0 cannot move up. Otherwise the item is removed and reinserted one place higher, then
    ''' reselected, so an item at index 3 ends at index 2.
    ''' </summary>
    Private Sub btnMenuUp_Click(sender As Object, e As System.EventArgs) Handles btnMenuUp.Click
        If lstMenus.SelectedItems.Count > 0 Then
            If lstMenus.SelectedIndex > 0 Then
                Dim objMI
                Dim index As Integer = lstMenus.SelectedIndex
                Dim upItem As Integer = index - 1

                objMI = lstMenus.Items(index)
                lstMenus.Items.RemoveAt(index)
                lstMenus.Items.Insert(upItem, objMI)
                lstMenus.SelectedIndices.Add(upItem)
                objMI = Nothing
                index = Nothing
                upItem = Nothing
                RaiseEvent ItemChanged(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The last item cannot move down; with four items, index 3 stays, while index 1 is reinserted
    ''' at index 2 and reselected.
    ''' </summary>
    Private Sub btnMenuDown_Click(sender As Object, e As System.EventArgs) Handles btnMenuDown.Click
        If lstMenus.SelectedItems.Count > 0 Then
            If lstMenus.SelectedIndex < lstMenus.Items.Count - 1 Then
                Dim objMI
                Dim index As Integer = lstMenus.SelectedIndex
                Dim upItem As Integer = index + 1

                objMI = lstMenus.Items(index)
                lstMenus.Items.RemoveAt(index)
                lstMenus.Items.Insert(upItem, objMI)
                lstMenus.SelectedIndices.Add(upItem)
                objMI = Nothing
                index = Nothing
                upItem = Nothing
                RaiseEvent ItemChanged(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the host the combo of unused menus; the setter replaces the control these handlers
    ''' read.
    ''' </summary>
    Public Property AllMenuList() As ComboBox
        Get
            Return Me.cbxTrayMenus
        End Get
        Set(value As ComboBox)
            Me.cbxTrayMenus = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the host the active list, in the order set by the up and down buttons.
    ''' </summary>
    Public Property ActiveMenuList() As ListBox
        Get
            Return Me.lstMenus
        End Get
        Set(value As ListBox)
            Me.lstMenus = value
        End Set
    End Property

End Class
