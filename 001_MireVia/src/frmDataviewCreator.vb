' Declares the controls of a Windows Forms dialog as Friend WithEvents fields, plus two private
' fields: a list of strings and a LabListView. The controls form editor groups that each end in an
' Apply and a Cancel button: join settings for tables, per-field formatting and sorting, field
' conditions with colors and font style, and icon conditions keyed by column. Context menus carry
' add, remove and move-up/move-down items for those lists, and a checked list box holds permission
' entries. Only names and types are fixed here, and every field is Nothing until something assigns
' it.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports FenvaRel
Imports System.IO.Compression

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDataviewCreator
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is WithEvents, so assigning a new instance to it moves any
    ''' Handles-clause handlers from the old object to the new one; a control swapped in without
    ''' going through its field gets none of those handlers.
    ''' </summary>
    Friend WithEvents tableListFieldConditionBackColorHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListFieldConditionAffectHeader As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' One ColorDialog held as a field; after ShowDialog returns DialogResult.OK, the chosen value
    ''' is read from its Color property.
    ''' </summary>
    Friend WithEvents colorDialogPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents pnlFCCondition As System.Windows.Forms.Panel
    Friend WithEvents checkBoxFieldConditionEffectsRow As System.Windows.Forms.CheckBox
    Friend WithEvents buttonFieldConditionBackColorPick As System.Windows.Forms.Button
    ''' <summary>
    ''' A TextBox holds a String, and the user can type into it unless it is read-only, so turning
    ''' its text into a Color means dealing with text that is not a valid color.
    ''' </summary>
    Friend WithEvents textBoxFieldConditionBackColor As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldConditionBackColor As System.Windows.Forms.Label
    Friend WithEvents buttonFieldConditionForeColorPick As System.Windows.Forms.Button
    Friend WithEvents textBoxFieldConditionForeColor As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldConditionForeColor As System.Windows.Forms.Label
    Friend WithEvents comboBoxFieldConditionFontStyle As System.Windows.Forms.ComboBox
    Friend WithEvents labelFieldConditionFontStyle As System.Windows.Forms.Label
    Friend WithEvents textBoxFieldConditionValue As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldConditionValue As System.Windows.Forms.Label
    Friend WithEvents comboBoxFieldConditionCondition As System.Windows.Forms.ComboBox
    Friend WithEvents labelFieldConditionCondition As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents textBoxFieldNullReplacement As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldNullReplacement As System.Windows.Forms.Label
    Friend WithEvents textBoxFieldSuffix As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldSuffix As System.Windows.Forms.Label
    Friend WithEvents textBoxFieldPrefix As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldPrefix As System.Windows.Forms.Label
    Friend WithEvents textBoxFieldDivisor As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldDivisor As System.Windows.Forms.Label
    Friend WithEvents comboBoxFieldAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents labelFieldAlignment As System.Windows.Forms.Label
    Friend WithEvents buttonFieldBackColorPick As System.Windows.Forms.Button
    Friend WithEvents textBoxFieldBackColor As System.Windows.Forms.TextBox
    Friend WithEvents labelFieldBackColor As System.Windows.Forms.Label
    Friend WithEvents buttonFieldConditionCancel As System.Windows.Forms.Button
    Friend WithEvents buttonFieldConditionApply As System.Windows.Forms.Button
    Friend WithEvents checkBoxFieldIDColumn As System.Windows.Forms.CheckBox
    Friend WithEvents checkBoxFieldHasFormatControl As System.Windows.Forms.CheckBox
    Friend WithEvents panelBottom As System.Windows.Forms.Panel
    Friend WithEvents panelIconConditions As System.Windows.Forms.Panel
    Friend WithEvents panelIconControl As System.Windows.Forms.Panel
    Friend WithEvents toolStripIcon As System.Windows.Forms.ToolStrip
    Friend WithEvents buttonIconCancel As System.Windows.Forms.Button
    Friend WithEvents buttonIconApply As System.Windows.Forms.Button
    Friend WithEvents labelIconIcon As System.Windows.Forms.Label
    Friend WithEvents textBoxIconValue As System.Windows.Forms.TextBox
    Friend WithEvents labelIconValue As System.Windows.Forms.Label
    Friend WithEvents comboBoxIconCondition As System.Windows.Forms.ComboBox
    Friend WithEvents labelIconCondition As System.Windows.Forms.Label
    ''' <summary>
    ''' ColumnHeader fields only supply column captions and widths; a ListViewItem's SubItems line
    ''' up with them by position in the list's Columns collection, so reordering headers changes
    ''' which subitem appears under which caption.
    ''' </summary>
    Friend WithEvents listViewIconControl As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents toolStripDropDownButtonIcon As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolStripDropDownIconIcon As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents comboBoxIconColumn As System.Windows.Forms.ComboBox
    Friend WithEvents labelIconColumn As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableTreeAddTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The menu strip and each of its items are separate WithEvents fields, so each item's Click
    ''' can be handled by its own method.
    ''' </summary>
    Friend WithEvents contextMenuTableListMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tableListMoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tableListMoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tableListRemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Typed as ComboBox despite its prefix, so code reading it works with SelectedIndex or
    ''' SelectedItem, not a Checked state.
    ''' </summary>
    Friend WithEvents checkBoxFieldSortDirection As System.Windows.Forms.ComboBox
    Friend WithEvents tableListFieldIDColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents groupBoxFieldWhereCondition As System.Windows.Forms.GroupBox
    Friend WithEvents buttonFieldCancel As System.Windows.Forms.Button
    Friend WithEvents buttonFieldApply As System.Windows.Forms.Button
    Friend WithEvents contextMenuFieldListMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fieldListRemoveColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuConditionListMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents conditionListAddConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conditionListRemoveConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tableListFieldTableHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListFieldFilterHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListFieldFormatHeader As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Separators raise no Click of their own and only split the condition menu's items visually.
    ''' </summary>
    Friend WithEvents conditionListToolStripMenuItemSeperator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents conditionListMoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents conditionListMoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextMenuIconConditionMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents iconConditionAddConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iconConditionRemoveConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iconConditionToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents iconConditionMoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents iconConditionMoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buttonTest As System.Windows.Forms.Button
    Friend WithEvents buttonShowDev As System.Windows.Forms.Button
    ''' <summary>
    ''' While nothing is chosen, SelectedIndex is -1 and SelectedItem is Nothing, so a load step
    ''' that reads this box has to handle an empty selection.
    ''' </summary>
    Friend WithEvents cbxDataviews As System.Windows.Forms.ComboBox
    Friend WithEvents buttonLoadDataview As System.Windows.Forms.Button
    Friend WithEvents buttonSaveDataview As System.Windows.Forms.Button
    Friend WithEvents buttonSaveNew As System.Windows.Forms.Button
    Friend WithEvents panelTableListAndData As System.Windows.Forms.Panel
    Friend WithEvents listViewTables As System.Windows.Forms.ListView
    Friend WithEvents tableListTableNameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListTableJoinTypeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListTableJoinedColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListTableSourceColumnColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents tableListTableJoinedColumnColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelTableJoinModifiers As System.Windows.Forms.Panel
    Friend WithEvents buttonTableCancel As System.Windows.Forms.Button
    Friend WithEvents buttonTableApply As System.Windows.Forms.Button
    Friend WithEvents comboBoxTableJoinedColumn As System.Windows.Forms.ComboBox
    Friend WithEvents labelTableJoinedColumn As System.Windows.Forms.Label
    Friend WithEvents comboBoxTableJoinedTable As System.Windows.Forms.ComboBox
    Friend WithEvents labelTableJoinedTable As System.Windows.Forms.Label
    Friend WithEvents comboBoxTableSourceColumn As System.Windows.Forms.ComboBox
    Friend WithEvents labelTableSourceColumn As System.Windows.Forms.Label
    Friend WithEvents comboBoxTableJoinType As System.Windows.Forms.ComboBox
    Friend WithEvents labelTableJoinType As System.Windows.Forms.Label
    ''' <summary>
    ''' Panel1 is its own Panel field, distinct from the Panel1 property of SplitContainer1 declared
    ''' below, so code naming Panel1 alone refers to this field.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A SplitContainer always has exactly two child panels, reached through its Panel1 and Panel2
    ''' properties, with SplitterDistance setting the size of the first.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Checked state is kept apart from selection: CheckedItems and CheckedIndices list the ticked
    ''' entries, and ItemCheck fires before the new state is stored, so a handler reading
    ''' CheckedItems sees the old set and must use the event's NewValue.
    ''' </summary>
    Friend WithEvents PermissionsCheckedListBox As System.Windows.Forms.CheckedListBox

#Region "Fields"

    ''' <summary>
    ''' Has no initializer, so it is Nothing until assigned; calling Add or Count on it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private _tableList As List(Of String)

    ''' <summary>
    ''' Private and not WithEvents, so events of the object it refers to reach only handlers
    ''' attached with AddHandler, and it stays Nothing until assigned.
    ''' </summary>
    Private _testingListView As LabListView

#End Region

End Class
