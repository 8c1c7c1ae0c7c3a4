' Fills the dataview creator's pickers when the form loads: comparison operator names go into
' three combo boxes, permission names into a checked list, navigation images into two icon
' drop-downs, table names into a tree, and cached dataviews and folders into combo boxes. Dataview
' and folder entries pack the display name and the record ID into one string, separated by a null
' character. Each icon menu item carries its image index in Tag, and clicking it copies that index
' and image onto its drop-down button. The colour buttons read and write a six-digit hex RGB value
' in a text box named by the button's Tag.
Imports EvvaLinCommon
Imports System.Windows.Forms
Imports EvvaLin.Data
Imports MySql.Data.MySqlClient

Partial Public Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

    Private Sub frmDataviewCreator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        comboBoxFieldComparor.Items.Clear()
        comboBoxIconCondition.Items.Clear()
        comboBoxFieldConditionCondition.Items.Clear()

        'Load Comparors
        For Each op In [Enum].GetValues(GetType(Comparors))
            comboBoxFieldComparor.Items.Add([Enum].GetName(GetType(Comparors), op))
            comboBoxIconCondition.Items.Add([Enum].GetName(GetType(Comparors), op))
            comboBoxFieldConditionCondition.Items.Add([Enum].GetName(GetType(Comparors), op))
        Next

        'Populate list of permissions
        PermissionsCheckedListBox.Items.Clear()
        ' Maps each permission's integer value to its position in the checked list. It is cleared
        ' here so a repeated load does not hit duplicate keys.
        _indexEnumDictionary.Clear()
        Dim nValue = 0
        For Each pm In [Enum].GetValues(GetType(PermissionsManager.UserPermissions))
            ' A right that the enum names in more than one way is listed once.
            If _indexEnumDictionary.ContainsKey(CType(pm, Integer)) Then Continue For
            Dim nvp = New PermissionNameValue([Enum].GetName(GetType(PermissionsManager.UserPermissions), pm), CType(pm, Integer))
            PermissionsCheckedListBox.Items.Add(nvp)
            ' nValue advances only when an item is added, so skipped duplicate values leave no
            ' gap. For example, enum values 1, 2, 2 and 4 give the map 1→0, 2→1 and 4→2.
            _indexEnumDictionary.Add(nvp.Value, nValue)
            nValue += 1
        Next

        listViewIconControl.SmallImageList = modMain.objFrmMain.imgListNav
        Dim toolStripItemsFields As New List(Of ToolStripMenuItem)
        Dim toolStripItemsIcons As New List(Of ToolStripMenuItem)
        ' Two separate items are built for each image because a ToolStripItem can belong to only
        ' one item collection at a time. Each set is wired to a different drop-down's handler.
        For i As Integer = 0 To (modMain.objFrmMain.imgListNav.Images.Count - 1)
            Dim itemImage As Image = modMain.objFrmMain.imgListNav.Images(i)

            Dim newControl As New ToolStripMenuItem(itemImage)
            newControl.DisplayStyle = ToolStripItemDisplayStyle.Image
            ' Tag holds the image's index in imgListNav, and the click handlers copy it onto the
            ' drop-down button.
            newControl.Tag = i
            newControl.Size = New Size(19, 19)
            AddHandler newControl.Click, AddressOf dataViewIconClick
            toolStripItemsFields.Add(newControl)

            newControl = New ToolStripMenuItem(itemImage)
            newControl.DisplayStyle = ToolStripItemDisplayStyle.Image
            newControl.Tag = i
            newControl.Size = New Size(19, 19)
            AddHandler newControl.Click, AddressOf iconConditionIconClick
            toolStripItemsIcons.Add(newControl)
        Next
        toolStripDropDownButtonIcon.DropDownItems.AddRange(toolStripItemsFields.ToArray())
        toolStripDropDownIconIcon.DropDownItems.AddRange(toolStripItemsIcons.ToArray())

        'Load Table List
        treeViewAvailableTables.BeginUpdate()
        For Each s As String In _tableList
            treeViewAvailableTables.Nodes.Add(s, s)
        Next
        treeViewAvailableTables.EndUpdate()

        'Load Dataview Folders
        LoadDataviewFolders()

        'Load Dataview Combobox
        Dim ds As DataSet = objCache.RSDataViews
        ' Only the first table is read, so a null data set or an empty table leaves the combo box
        ' empty.
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each dr As DataRow In ds.Tables(0).Rows
                cbxDataviews.Items.Add(dr("Name").ToString & Chr(0) & dr("DataviewID").ToString)
            Next
        End If
        ds = Nothing

        ' The developer button stays visible only when the config's Dev flag is set.
        If Not objConfig.Dev Then
            buttonShowDev.Visible = False
        End If
    End Sub

    Private Sub LoadDataviewFolders(Optional ByVal selectedID As Integer = 0)
        comboBoxFolder.Items.Clear()
        Dim ds As DataSet = objCache.RSDataViewFolders
        If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            For Each dr As DataRow In ds.Tables(0).Rows
                comboBoxFolder.Items.Add(dr("Name").ToString & Chr(0) & dr("FolderID").ToString)
            Next
        End If
        ds = Nothing

        ' The default of 0 loads the folders without selecting one.
        If selectedID > 0 Then
            comboBoxFolder.SelectedIndex = FindInCombo(comboBoxFolder.ComboBox, selectedID, 0)
        End If
    End Sub

    Public Sub dataViewIconClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedItem = DirectCast(sender, ToolStripMenuItem)
        toolStripDropDownButtonIcon.Tag = clickedItem.Tag
        toolStripDropDownButtonIcon.Image = clickedItem.Image
    End Sub

    Public Sub iconConditionIconClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedItem = DirectCast(sender, ToolStripMenuItem)
        toolStripDropDownIconIcon.Tag = clickedItem.Tag
        toolStripDropDownIconIcon.Image = clickedItem.Image
    End Sub


    Private Sub ButtonColorPicker_Click(sender As Object, e As EventArgs) Handles buttonFieldForeColorPick.Click, buttonFieldConditionBackColorPick.Click, buttonFieldConditionForeColorPick.Click, buttonFieldBackColorPick.Click
        Dim MyButton As Button = sender
        ' The button's Tag must name a TextBox that sits in the same parent container as the
        ' button.
        Dim subject As String = CType(MyButton.Parent.Controls(MyButton.Tag.ToString), TextBox).Text
        ' Only text of exactly six characters is parsed. For example, "FF8000" gives R=255, G=128
        ' and B=0.
        If subject.Length = 6 Then
            Try
                ' CInt on an "&H" string parses hex and throws InvalidCastException when the
                ' digits are not valid.
                colorDialogPicker.Color = Color.FromArgb(CInt("&H" & subject.Substring(0, 2)), CInt("&H" & subject.Substring(2, 2)), CInt("&H" & subject.Substring(4, 2)))
            Catch ex As InvalidCastException
                ' Text that is not valid hex keeps the dialog's previous colour.
            End Try
        End If
        If (colorDialogPicker.ShowDialog(Me) = DialogResult.OK) Then
            With CType(MyButton.Parent.Controls(MyButton.Tag.ToString), TextBox)
                ' Hex drops leading zeros (8 gives "8"), so each channel goes through Pad with
                ' width 2 to keep the result six characters long.
                .Text = Pad(Hex(colorDialogPicker.Color.R).ToString, 2) & Pad(Hex(colorDialogPicker.Color.G).ToString, 2) & Pad(Hex(colorDialogPicker.Color.B).ToString, 2)
            End With
        End If
    End Sub

End Class
