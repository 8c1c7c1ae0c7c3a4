Imports EvvaLin.Interfaces

' The pieces of LabListView that hold the settings a list is configured with (the SELECT
' parts, the columns shown and hidden, paging, sorting and grouping, formatting, filters and icons),
' the selection, RefreshList, and the filling of the rows once the background query is done.
Partial Public Class LabListView
    Inherits System.Windows.Forms.UserControl
    Implements ILabListView

    Private m_FormatControlText As String = ""
    Private m_FilterControlText As String = ""
    Private m_IconControlText As String = ""
    Private m_ListTag As Object
    ' Ticks of tmrRefresh since the last automatic refresh.
    Private m_RefreshTicks As Integer

#Region " Properties "

    Public Property SQLBody As String
        Get
            Return m_SQLBody
        End Get
        Set(value As String)
            m_SQLBody = value
        End Set
    End Property

    Public Property SQLWhere As String
        Get
            Return m_SQLWhere
        End Get
        Set(value As String)
            m_SQLWhere = value
            m_SqlWhereCurrent = value
        End Set
    End Property

    Public Property GroupField As String
        Get
            Return m_GroupField
        End Get
        Set(value As String)
            m_GroupField = value
        End Set
    End Property

    Public Property SortField As String
        Get
            Return m_SortField
        End Get
        Set(value As String)
            m_SortField = value
        End Set
    End Property

    ''' <summary>
    ''' 1 ascending, 2 descending, 0 unsorted.
    ''' </summary>
    Public Property SortOrder As Integer
        Get
            Return m_SortOrder
        End Get
        Set(value As Integer)
            m_SortOrder = value
        End Set
    End Property

    ''' <summary>
    ''' The sort orders of the list (m_SortOrder): none, by the sort field ascending or descending,
    ''' or with the groups in descending order.
    ''' </summary>
    Public Enum ListSortOrder
        None = 0
        Ascending = 1
        Descending = 2
        GroupDescending = 3
    End Enum

    ''' <summary>
    ''' Which list a filter's condition drop-down offers (Filtering.CompareListMode).
    ''' </summary>
    Private Enum compareMode
        CompareList = 0
        CompareLikeList = 1
        CompareDateList = 2
    End Enum

    ''' <summary>
    ''' The SQL expression of each field by its column name.
    ''' </summary>
    Friend ReadOnly Property Fields As Hashtable
        Get
            Return m_Fields
        End Get
    End Property

    Public Property AutoRefresh As Boolean
        Get
            Return m_AutoRefresh
        End Get
        Set(value As Boolean)
            m_AutoRefresh = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds between automatic refreshes (-1: the list's own choice).
    ''' </summary>
    Public Property AutoRefreshTime As Integer
        Get
            Return m_AutoRefreshTime
        End Get
        Set(value As Integer)
            m_AutoRefreshTime = value
        End Set
    End Property

    ''' <summary>
    ''' The columns shown, by name, in order.
    ''' </summary>
    Public Property ColumnList As ArrayList
        Get
            Return m_ColumnList
        End Get
        Set(value As ArrayList)
            m_ColumnList = If(value, New ArrayList)
        End Set
    End Property

    ''' <summary>
    ''' The shown columns as one comma-separated text (as dataviews store them).
    ''' </summary>
    Public ReadOnly Property ColumnListing As String
        Get
            Dim names As New List(Of String)
            For Each col As ColumnHeader In lstMain.Columns
                names.Add(col.Name)
            Next
            Return String.Join(",", names)
        End Get
    End Property

    ''' <summary>
    ''' The SELECT expressions ("expression as `Name`"), one a field.
    ''' </summary>
    Public Property FieldList As ArrayList
        Get
            Return m_FieldList
        End Get
        Set(value As ArrayList)
            m_FieldList = If(value, New ArrayList)
        End Set
    End Property

    Public Property HiddenList As ArrayList
        Get
            Return m_HiddenList
        End Get
        Set(value As ArrayList)
            m_HiddenList = If(value, New ArrayList)
        End Set
    End Property

    ''' <summary>
    ''' The column whose value becomes each row's Tag (its id).
    ''' </summary>
    Public Property IDColumn As String
        Get
            Return m_IDColumn
        End Get
        Set(value As String)
            m_IDColumn = value
        End Set
    End Property

    Public Property ImageList As ImageList
        Get
            Return lstMain.SmallImageList
        End Get
        Set(value As ImageList)
            lstMain.SmallImageList = value
        End Set
    End Property

    Public Property ListTag As Object
        Get
            Return m_ListTag
        End Get
        Set(value As Object)
            m_ListTag = value
        End Set
    End Property

    Public Property PageNumber As Integer
        Get
            Return m_PageNo
        End Get
        Set(value As Integer)
            m_PageNo = Math.Max(1, value)
        End Set
    End Property

    Public Property PageSize As Integer
        Get
            Return m_PageSize
        End Get
        Set(value As Integer)
            m_PageSize = Math.Max(1, value)
        End Set
    End Property

    ''' <summary>
    ''' The registry key (Software\Evvalin\Client\Lists\name) the list keeps its settings under.
    ''' </summary>
    Public Property SettingsName As String
        Get
            Return m_SettingsName
        End Get
        Set(value As String)
            m_SettingsName = value
        End Set
    End Property

    Public Property AlternatingRowColor As Color
        Get
            Return m_AlternatingRowColor
        End Get
        Set(value As Color)
            m_AlternatingRowColor = value
        End Set
    End Property

    Public Property LabListName As String
        Get
            Return Me.Name
        End Get
        Set(value As String)
            Me.Name = value
        End Set
    End Property

    Public Property ShowFilterMenu As Boolean
        Get
            Return m_FiltersVisible
        End Get
        Set(value As Boolean)
            m_FiltersVisible = value
            btnFilter.Visible = value
        End Set
    End Property

    Public Property ShowOptionsMenu As Boolean
        Get
            Return m_OptionsVisible
        End Get
        Set(value As Boolean)
            m_OptionsVisible = value
            OptionsButton.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The connection the list queries.
    ''' </summary>
    Public Property objDB As db
        Get
            Return m_objdb
        End Get
        Set(value As db)
            m_objdb = value
        End Set
    End Property

    ' Lists a filter drop-down offers; Nothing takes them from the cache.
    Public Property ClientList As ArrayList
    Public Property ComputersList As ArrayList
    Public Property LocationsList As ArrayList
    Public Property UsersList As ArrayList

    ''' <summary>
    ''' Per-column formats ("Column,font,fore,back,align,onNull,divider,prefix,suffix[,conditions]"
    ''' joined by "|").
    ''' </summary>
    Public Property FormatControl As String
        Get
            Return m_FormatControlText
        End Get
        Set(value As String)
            m_FormatControlText = If(value, "")
            m_FormatControl = New Hashtable
            For Each part As String In m_FormatControlText.Split("|"c)
                If part.Trim().Length = 0 OrElse Not part.Contains(",") Then Continue For
                Dim f As New Formating(part)
                If Not String.IsNullOrEmpty(f.ColumnName) Then m_FormatControl(f.ColumnName) = f
            Next
        End Set
    End Property

    ''' <summary>
    ''' Per-column filters ("Column,type,compareMode,fill,useInSearch" joined by "|").
    ''' </summary>
    Public Property FilterControl As String
        Get
            Return m_FilterControlText
        End Get
        Set(value As String)
            m_FilterControlText = If(value, "")
            m_FilterControl = New Hashtable
            For Each part As String In m_FilterControlText.Split("|"c)
                If part.Trim().Length = 0 OrElse Not part.Contains(",") Then Continue For
                Dim f As New Filtering(part)
                If Not String.IsNullOrEmpty(f.ColumnName) Then m_FilterControl(f.ColumnName) = f
            Next
        End Set
    End Property

    ''' <summary>
    ''' The icon of each row: a default image index and conditions on one column.
    ''' </summary>
    Public Property IconControl As String
        Get
            Return m_IconControlText
        End Get
        Set(value As String)
            m_IconControlText = If(value, "")
            m_IconControl = New IconSelector(m_IconControlText)
        End Set
    End Property

    Public Property PrepareListItemHandler As ILabListView.PrepareSubItem
        Get
            Return m_PrepareSubItem
        End Get
        Set(value As ILabListView.PrepareSubItem)
            m_PrepareSubItem = value
        End Set
    End Property

    ''' <summary>
    ''' All the settings of the list at once (as a dataview stores them).
    ''' </summary>
    Public Property Properties As ILabListView.LabListViewProperties
        Get
            Return New ILabListView.LabListViewProperties With {
                .fieldlist = String.Join(",", m_FieldList.Cast(Of Object)),
                .hiddenlist = String.Join(",", m_HiddenList.Cast(Of Object)),
                .columnlist = String.Join(",", m_ColumnList.Cast(Of Object)),
                .body = m_SQLBody, .where = m_SQLWhere, .groupField = m_GroupField, .sortField = m_SortField,
                .sortOrder = m_SortOrder, .idColumn = m_IDColumn, .settingsName = m_SettingsName,
                .filterControl = m_FilterControlText, .formatControl = m_FormatControlText,
                .iconControl = m_IconControlText, .imageList = Me.ImageList}
        End Get
        Set(value As ILabListView.LabListViewProperties)
            FieldList = New ArrayList(value.fieldlist.Split(","c))
            HiddenList = New ArrayList(value.hiddenlist.Split(","c))
            ColumnList = New ArrayList(value.columnlist.Split(","c))
            SQLBody = value.body
            SQLWhere = If(value.where, "")
            GroupField = value.groupField
            SortField = value.sortField
            SortOrder = value.sortOrder
            IDColumn = value.idColumn
            If Not String.IsNullOrEmpty(value.settingsName) Then SettingsName = value.settingsName
            FilterControl = value.filterControl
            FormatControl = value.formatControl
            IconControl = value.iconControl
            ImageList = value.imageList
        End Set
    End Property

    Public ReadOnly Property Items As ListView.ListViewItemCollection
        Get
            Return lstMain.Items
        End Get
    End Property

    Public ReadOnly Property SelectedItems As ListView.SelectedListViewItemCollection Implements ILabListView.SelectedItems
        Get
            Return lstMain.SelectedItems
        End Get
    End Property

    Public ReadOnly Property SelectedID As String Implements ILabListView.SelectedID
        Get
            If lstMain.SelectedItems.Count = 0 OrElse lstMain.SelectedItems(0).Tag Is Nothing Then Return ""
            Return lstMain.SelectedItems(0).Tag.ToString()
        End Get
    End Property

    Public ReadOnly Property SelectedIDs As List(Of String) Implements ILabListView.SelectedIDs
        Get
            Return lstMain.SelectedItems.Cast(Of ListViewItem).Where(Function(i) i.Tag IsNot Nothing).Select(Function(i) i.Tag.ToString()).ToList()
        End Get
    End Property

    Public ReadOnly Property ListMenu As ContextMenu Implements ILabListView.ListMenu
        Get
            Return cmsListMenu
        End Get
    End Property

    ''' <summary>
    ''' The rows' menu. A menu a window gives the list (the computer window's software menu) joins
    ''' it at the top, as AddMenus puts them, so its items act on the selected rows.
    ''' </summary>
    Public Shadows Property ContextMenu As ContextMenu
        Get
            Return cmsListMenu
        End Get
        Set(value As ContextMenu)
            If value Is Nothing OrElse value Is cmsListMenu Then Return
            AddMenus(value.MenuItems.Cast(Of MenuItem)().ToArray())
        End Set
    End Property

    Public ReadOnly Property OptionsButton As ToolStripDropDownButton Implements ILabListView.OptionsButton
        Get
            Return btnOptions
        End Get
    End Property

    ''' <summary>
    ''' The list view inside the control.
    ''' </summary>
    Public ReadOnly Property MainList As ListView Implements ILabListView.MainList
        Get
            Return lstMain
        End Get
    End Property

    ''' <summary>
    ''' The tool strip of the column filters.
    ''' </summary>
    Public ReadOnly Property FiltersToolStrip As ToolStrip
        Get
            Return tsFilter
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Puts menu items at the top of the rows' context menu, before the list's own items.
    ''' </summary>
    Public Sub AddMenus(ByVal ParamArray menus() As MenuItem)
        Dim index As Integer = cmsListMenu.MenuItems.Count - 9
        For Each menu As MenuItem In menus
            cmsListMenu.MenuItems.Add(Math.Max(0, index), menu)
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Sets the list up on first use and loads the current page in the background.
    ''' </summary>
    Public Sub RefreshList() Implements ILabListView.RefreshList
        If Me.InvokeRequired Then
            Me.BeginInvoke(New dsRefreshList(AddressOf RefreshList))
            Return
        End If
        If m_objdb Is Nothing Then m_objdb = objdbfrm
        If m_ColumnList Is Nothing Then m_ColumnList = New ArrayList
        If m_FieldList Is Nothing Then m_FieldList = New ArrayList
        If m_HiddenList Is Nothing Then m_HiddenList = New ArrayList
        If String.IsNullOrEmpty(m_SettingsName) Then m_SettingsName = "Generic"
        If m_PageNo < 1 Then m_PageNo = 1
        If m_PageSize < 1 Then m_PageSize = 30
        If Not m_SetupRun Then SetupListView()
        RefreshListData()
    End Sub

    ''' <summary>
    ''' Fills the rows from the page the background query read: item text from the first shown
    ''' column, sub items from the others, Tag from the id column, with formats, icons, groups
    ''' and alternating row colours.
    ''' </summary>
    Private Sub bgwRefreshList_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwRefreshList.RunWorkerCompleted
        Try
            barProgress.Visible = False
            Cursor = Cursors.Default
            m_Loading = False
            If m_PendingRefresh Then
                m_PendingRefresh = False
                RefreshListData()
                Return
            End If
            If e.Cancelled OrElse e.Error IsNot Nothing OrElse e.Result Is Nothing Then Return
            Dim info() As Object = DirectCast(e.Result, Object())
            If m_PageNo = 1 Then
                m_PageCount = Math.Max(1, CInt(info(0)))
                tslTotals.Text = CInt(info(1)) & " Items"
            End If
            lblPageCount.Text = "of " & m_PageCount
            txtPageNumber.Text = m_PageNo.ToString()
            Dim data As DataSet = TryCast(info(2), DataSet)
            If data Is Nothing OrElse data.Tables.Count = 0 Then Return
            FillRows(data.Tables(0))
            RaiseEvent RefreshListComplete(Me, EventArgs.Empty)
        Catch ex As Exception
            g_Logger.LogEvent("Refresh List - RunWorkerCompleted: " & ex.Message, EventLogEntryType.Information, 1, False)
        End Try
    End Sub

    Friend Sub FillRows(ByVal table As DataTable)
        lstMain.BeginUpdate()
        lstMain.Items.Clear()
        lstMain.Groups.Clear()
        Dim rowIndex As Integer = 0
        For Each row As DataRow In table.Rows
            Dim item As New ListViewItem With {.UseItemStyleForSubItems = False}
            For c As Integer = 0 To lstMain.Columns.Count - 1
                Dim colName As String = lstMain.Columns(c).Name
                Dim value As String = If(table.Columns.Contains(colName), Convert.ToString(row(colName)), "")
                Dim subItem As ListViewItem.ListViewSubItem
                If c = 0 Then
                    item.Text = value
                    subItem = item.SubItems(0)
                    subItem.Name = colName
                ElseIf m_PrepareSubItem IsNot Nothing Then
                    subItem = m_PrepareSubItem(item, colName, value, True)
                    If subItem Is Nothing Then subItem = item.SubItems.Add(value) Else item.SubItems.Add(subItem)
                    subItem.Name = colName
                Else
                    subItem = item.SubItems.Add(value)
                    subItem.Name = colName
                End If
                ApplyFormat(item, subItem, colName, row.IsNull(colName) OrElse Not table.Columns.Contains(colName))
            Next
            ' The query reads the id column first (BuildSQLFields); MySQL names it without its table.
            If Not String.IsNullOrEmpty(m_IDColumn) AndAlso table.Columns.Count > 0 Then item.Tag = row(0)
            If m_IconControl IsNot Nothing Then
                item.ImageIndex = m_IconControl.DefaultIconIndex
                If m_IconControl.ColumnName.Length > 0 AndAlso table.Columns.Contains(m_IconControl.ColumnName) Then
                    For Each cond As ConditionalIcon In m_IconControl.Conditions
                        If cond.CompareResult(Convert.ToString(row(m_IconControl.ColumnName))) Then
                            item.ImageIndex = cond.IconIndex
                            Exit For
                        End If
                    Next
                End If
            End If
            If Not String.IsNullOrEmpty(m_GroupField) AndAlso table.Columns.Contains(m_GroupField) Then
                Dim groupName As String = Convert.ToString(row(m_GroupField))
                Dim group As ListViewGroup = lstMain.Groups(groupName)
                If group Is Nothing Then group = lstMain.Groups.Add(groupName, groupName)
                item.Group = group
            End If
            If rowIndex Mod 2 = 1 AndAlso Not m_AlternatingRowColor.IsEmpty Then
                For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                    If subItem.BackColor = lstMain.BackColor Then subItem.BackColor = m_AlternatingRowColor
                Next
            End If
            lstMain.Items.Add(item)
            rowIndex += 1
        Next
        lstMain.EndUpdate()
    End Sub

    ''' <summary>
    ''' The column's format: empty value text, divider, prefix / suffix, colours and font, and the
    ''' first condition that matches (effect 2 colours the whole row).
    ''' </summary>
    Private Sub ApplyFormat(ByVal item As ListViewItem, ByVal subItem As ListViewItem.ListViewSubItem, ByVal colName As String, ByVal isNull As Boolean)
        If m_FormatControl Is Nothing OrElse Not m_FormatControl.ContainsKey(colName) Then Exit Sub
        Dim f As Formating = CType(m_FormatControl(colName), Formating)
        Dim raw As String = subItem.Text
        If isNull OrElse raw.Length = 0 Then
            If Not String.IsNullOrEmpty(f.OnNull) Then subItem.Text = f.OnNull
        Else
            Dim number As Double
            If f.FieldDivider > 1 AndAlso Double.TryParse(raw, number) Then subItem.Text = Math.Round(number / f.FieldDivider, 2).ToString()
            subItem.Text = f.PreFix & subItem.Text & f.Suffix
        End If
        If f.FontType IsNot Nothing Then subItem.Font = f.FontType
        If Not f.ForeColor.IsEmpty Then subItem.ForeColor = f.ForeColor
        If Not f.BackColor.IsEmpty Then subItem.BackColor = f.BackColor
        If f.Conditions Is Nothing Then Exit Sub
        For Each cond As ConditionalFormat In f.Conditions
            If Not cond.CompareResult(raw) Then Continue For
            Dim targets As IEnumerable(Of ListViewItem.ListViewSubItem) = If(cond.Effect = 2, item.SubItems.Cast(Of ListViewItem.ListViewSubItem), {subItem})
            For Each target As ListViewItem.ListViewSubItem In targets
                If cond.FontType IsNot Nothing Then target.Font = cond.FontType
                If Not cond.ForeColor.IsEmpty Then target.ForeColor = cond.ForeColor
                If Not cond.BackColor.IsEmpty Then target.BackColor = cond.BackColor
            Next
            Exit For
        Next
    End Sub

End Class
