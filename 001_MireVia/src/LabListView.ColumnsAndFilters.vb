Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces
Imports MySql.Data.MySqlClient
Imports System.Timers
Imports EvvaLin.Library
Imports EvvaLin.Controls

Partial Public Class LabListView
    Inherits System.Windows.Forms.UserControl
    Implements ILabListView

#Region "Private Declarations"

    '' Sort String

    '' Grouping

    '' List Sort 1 Ascending, 2 Descending

    ''This event can be used by the form to display a progress bar

    Private m_BuildingFilterBar As Boolean
#End Region

    Private Sub mnuAlignCenter_Click(sender As Object, e As EventArgs) Handles mnuAlignCenter.Click
        If cmsColumnMenu.Tag Is Nothing Then Return
        lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).TextAlign = HorizontalAlignment.Center
        lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Tag = CInt(lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Tag) And 125
    End Sub

    Private Sub mnuAlignRight_Click(sender As Object, e As EventArgs) Handles mnuAlignRight.Click
        If cmsColumnMenu.Tag Is Nothing Then Return
        lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).TextAlign = HorizontalAlignment.Right
        lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Tag = CInt(lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Tag) And 125
    End Sub

    Public Sub AddColumnHandler(sender As Object, e As EventArgs)
        ''Column already added
        With CType(sender, ToolStripMenuItem)
            If lstMain.Columns.ContainsKey(.Text) Then
                cmsColumnMenu.Tag = lstMain.Columns.IndexOfKey(.Text)
                Me.mnuRemoveColumn_Click(sender, e)
                Return
            End If

            .Checked = True
            lstMain.Columns.Insert(CType(cmsColumnMenu.Tag, Integer), .Text, .Text)
            lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Tag = 3
            m_PageNo = 1
            Me.RefreshList()
        End With
    End Sub

    Private Sub mnuRemoveColumn_Click(sender As Object, e As EventArgs) Handles mnuRemoveColumn.Click
        If cmsColumnMenu.Tag Is Nothing Then Return
        Dim col As ToolStripMenuItem
        For Each col In mnuFieldChooser.DropDownItems
            If col.Text = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Text Then
                col.Checked = False
                Exit For
            End If
        Next
        lstMain.Columns.RemoveAt(CType(cmsColumnMenu.Tag, Integer))
    End Sub

    Public Sub SortHandler(sender As Object, e As EventArgs)
        Dim mnuSort As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If m_SortField = mnuSort.Text Then
            If m_SortOrder = ListSortOrder.Ascending Then
                m_SortOrder = ListSortOrder.Descending
            Else
                m_SortOrder = ListSortOrder.Ascending
            End If
        Else
            m_SortOrder = ListSortOrder.Ascending
            m_SortField = mnuSort.Text
        End If
        Me.RemoveSortIndicator(sender, e)
        If m_SortOrder = ListSortOrder.Ascending Then
            mnuSort.Image = My.Resources.view_sort_ascending
        Else
            mnuSort.Image = My.Resources.view_sort_descending
        End If
        If lstMain.Columns.ContainsKey(m_SortField) Then
            Dim ch As ColumnHeader = lstMain.Columns(m_SortField)
            m_OrderColumnID = ch.Index
        Else
            m_OrderColumnID = -1
        End If
        m_PageNo = 1
        RefreshList()
    End Sub

    Private Sub RemoveSortIndicator(sender As Object, e As EventArgs)
        If m_GroupField <> "" Then Return
        Dim ts As ToolStripMenuItem
        Dim ch As ColumnHeader

        For Each ts In mnuArrangeBy.DropDownItems
            ts.Image = Nothing
        Next
        For Each ch In lstMain.Columns
            If ch.ImageIndex > -1 Then
                ch.ImageIndex = -1
            End If
        Next
    End Sub

    Private Sub AddSortIndicator(sender As Object, e As EventArgs)
        Dim ch As ColumnHeader = Nothing
        If TypeOf e Is ColumnClickEventArgs Then
            Dim eCCEA As ColumnClickEventArgs
            eCCEA = (CType(e, ColumnClickEventArgs))
            ch = (CType(sender, ListView)).Columns(eCCEA.Column)
        ElseIf TypeOf sender Is ToolStripMenuItem Then
            ch = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer))
        End If

        If m_GroupField = "" Then
            Try
                Select Case m_SortOrder
                    Case ListSortOrder.None, ListSortOrder.Descending
                        ch.ImageIndex = ch.ImageList.Images.IndexOfKey("view_sort_descending.png")
                    Case ListSortOrder.Ascending
                        ch.ImageIndex = ch.ImageList.Images.IndexOfKey("view_sort_ascending.png")
                End Select
            Catch ex As Exception
                ch.ImageIndex = -1
            End Try
        End If
        ch = Nothing
    End Sub

    Private Sub mnuSortAssending_Click(sender As Object, e As EventArgs) Handles mnuSortAssending.Click
        modTips.ShowTipToUser("DataViewSort", "When sorting a dataview the group by is used first and may appear that the sort is not working correctly. " &
                              "Remove the grouping to make the sort work as expected.")
        If cmsColumnMenu.Tag Is Nothing Then Return
        Me.RemoveSortIndicator(sender, e)
        Dim ts As ToolStripMenuItem
        For Each ts In mnuArrangeBy.DropDownItems
            If ts.Text = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Text Then
                ts.Image = My.Resources.view_sort_ascending
            Else
                ts.Image = Nothing
            End If
        Next
        m_SortField = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Text
        m_OrderColumnID = CType(cmsColumnMenu.Tag, Integer)
        m_SortOrder = ListSortOrder.Ascending
        Me.AddSortIndicator(sender, e)
        m_PageNo = 1
        RefreshList()
    End Sub

    Private Sub mnuSortDescending_Click(sender As Object, e As EventArgs) Handles mnuSortDescending.Click
        modTips.ShowTipToUser("DataViewSort", "When sorting a dataview the group by is used first and may appear that the sort is not working correctly. " &
                              "Remove the grouping to make the sort work as expected.")
        If cmsColumnMenu.Tag Is Nothing Then Return
        Me.RemoveSortIndicator(sender, e)
        Dim ts As ToolStripMenuItem
        For Each ts In mnuArrangeBy.DropDownItems
            If ts.Text = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Text Then
                ts.Image = My.Resources.view_sort_descending
            Else
                ts.Image = Nothing
            End If
        Next
        m_SortField = lstMain.Columns(CType(cmsColumnMenu.Tag, Integer)).Text
        m_OrderColumnID = CType(cmsColumnMenu.Tag, Integer)
        m_SortOrder = ListSortOrder.None
        Me.AddSortIndicator(sender, e)
        m_PageNo = 1
        RefreshList()
    End Sub

    Private Sub mnuDisableSorting_Click(sender As Object, e As EventArgs) Handles mnuDisableSorting.Click
        Me.RemoveSortIndicator(sender, e)
        m_SortOrder = ListSortOrder.Ascending
        m_OrderColumnID = - 1
        m_SortField = ""
        m_PageNo = 1
        RefreshList()
    End Sub

    Private Sub mnuRefreshColumn_Click(sender As Object, e As EventArgs) Handles mnuRefreshColumn.Click
        Me.RefreshList()
    End Sub

    Private Sub mnuRemoveGrouping_Click(sender As Object, e As EventArgs) Handles mnuRemoveGrouping.Click
        Dim ts As ToolStripMenuItem
        For Each ts In mnuGroupBy.DropDownItems
            ts.Checked = False
        Next
        Dim ch As ColumnHeader
        For Each ch In lstMain.Columns
            ch.ImageIndex = - 1
        Next
        m_GroupColumnID = - 1
        m_GroupField = ""
        m_PageNo = 1
        RefreshList()
    End Sub

    Public Sub GroupHandler(sender As Object, e As EventArgs)
        Dim mnuGroup As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ''remove checks from other group menu items
        Dim menuSort As ToolStripMenuItem
        For Each menuSort In mnuGroupBy.DropDownItems
            menuSort.Checked = False
        Next
        If m_GroupField = mnuGroup.Text Then
            m_GroupColumnID = - 1
            m_GroupField = ""
        Else
            m_GroupField = mnuGroup.Text
            mnuGroup.Checked = True
            If lstMain.Columns.ContainsKey(m_GroupField) Then
                Dim ch As ColumnHeader = lstMain.Columns(m_GroupField)
                m_GroupColumnID = ch.Index
                ch.ImageIndex = 132
            Else
                m_GroupColumnID = - 1
            End If
        End If
        m_PageNo = 1
        RefreshList()
    End Sub

    Public Sub Control_KeyUp(sender As Object, e As KeyEventArgs)
        Try
            If btnFilter.Text = "Filtered" Then
                Select Case e.KeyCode
                    Case Keys.Tab,
                         Keys.Enter
                        m_PageNo = 1
                        RefreshList()
                        Exit Select
                End Select
            End If
        Catch
        End Try
    End Sub

    Public Sub FilterHandler(sender As Object, e As EventArgs)
        If m_Loading Then Return

        '' Selected Item Needs To Be Turned On/OFF For The Filter but the handler sets the check value before it gets here
        If TypeOf sender Is ToolStripMenuItem Then
            CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        ElseIf TypeOf sender Is ToolStripComboBox Then
        Else
        End If
        If TypeOf sender Is ToolStripItem Then
            If btnFilter.Text = "Filtered" Then
                m_PageNo = 1
                RefreshList()
            End If
        End If
    End Sub

    Private Sub btnFilter_ButtonClick(sender As Object, e As EventArgs) Handles btnFilter.ButtonClick
        '' Toggle The Filter State.  Different Than The Filter ON/OFF Which Runs The Sub Just Prior To This
        If btnFilter.Text = "No Filter" Then
            btnFilter.Text = "Filtered"
        Else
            btnFilter.Text = "No Filter"
        End If

        '' Refresh The List As We Need To Run The SQL With The WHERE Bit.
        m_PageNo = 1
        RefreshList()
    End Sub

    Public Sub FilterON(sender As Object)
        '' When ANY Filter Item (Combo, Check Box, Dropdown, Etc) Is Changed To Not Empty
        If TypeOf CType(sender, ToolStripItem).OwnerItem Is ToolStripMenuItem Then CType(CType(sender, ToolStripItem).OwnerItem, ToolStripMenuItem).Checked = True
    End Sub

    Public Sub FilterOFF(sender As Object)
        '' When ALL Filter Items (Combo, Check Box, Dropdown, Etc) Is Changed To Empty
        btnFilter.Text = "No Filter"
        If TypeOf CType(sender, ToolStripItem).OwnerItem Is ToolStripMenuItem Then CType(CType(sender, ToolStripItem).OwnerItem, ToolStripMenuItem).Checked = False
    End Sub

    Public Sub ucLabListView_RefreshListComplete(sender As Object, e As EventArgs) Handles Me.RefreshListComplete
        '' Run if not left panel calls populate
        If lstMain.Items.Count = 0 Then
            m_ListHeight = 25
        End If
        If lstMain.Items.Count > 0 Then
            m_ListHeight = (lstMain.Items.Count * lstMain.Items(0).Bounds.Height) + 25
        End If

        If m_ListWidth > pnlMain.Width Then
            lstMain.Height = Math.Max(m_ListHeight, pnlMain.Height - 43) ''horizontal scroll bar Is four pixels Or so higher than the vertical.
        Else
            lstMain.Height = Math.Max(m_ListHeight, pnlMain.Height - 25)
        End If

        If ColumnList Is Nothing Then Return
        If m_FilterList = ColumnListing Then
            lstMain.Visible = True
            pnlMain.PerformLayout()
            pnlMain.ScrollControlIntoView(tsFilter)
        Else
            BuildFilterBar()
        End If
    End Sub

    Public Sub BuildFilterBar()
        Try
            If m_BuildingFilterBar Then Return
            m_BuildingFilterBar = True
            m_Loading = True
            Console.WriteLine("BuildFilterBar")
            tsFilter.SuspendLayout() ''Do Not Draw Until Done

            Dim oldItems(tsFilter.Items.Count - 1) As ToolStripItem
            tsFilter.Items.CopyTo(oldItems, 0)
            tsFilter.Items.Clear()
            For Each oldItem As ToolStripItem In oldItems
                If TypeOf oldItem Is ToolStripComboBox Then
                    Dim oldFont As Font = oldItem.Font
                    oldItem.Dispose()
                    oldFont.Dispose()
                End If
            Next
            m_FilterList = ColumnListing

            Dim tsc As ToolStripItem = Nothing
            Dim ColCnt As Integer = 0
            Dim ViewCnt As Integer = 0
            Dim ListWidth As Integer = 14
            Dim col As String
            Dim colCount As Integer

            colCount = ColumnListing.Split(",".ToCharArray()).Length

            For Each col In ColumnListing.Split(",".ToCharArray())
                RaiseEvent ProgressChanged(ColCnt, colCount)

                If col.Length > 0 Then
                    tsc = New ToolStripComboBox()
                    tsc.Name = "cbx" & col
                    With CType(tsc, ToolStripComboBox)
                        .BeginUpdate()
                        .Margin = New Padding(0)
                        .Padding = New Padding(0)
                        .Font = New Font(Font.Name, 8.25F)
                        .Width = lstMain.Columns(col).Width
                        ListWidth += .Width
                        .DropDownWidth = 300
                        .Overflow = ToolStripItemOverflow.Never
                        .AutoSize = False
                        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                        .AutoCompleteSource = AutoCompleteSource.ListItems

                        AddHandler .DropDown, New EventHandler(AddressOf Me.Filter_DropDown)
                        AddHandler .KeyUp, New KeyEventHandler(AddressOf Me.Filter_KeyUp)
                        AddHandler .Enter, New EventHandler(AddressOf Me.Filter_Enter)
                        AddHandler .Leave, New EventHandler(AddressOf Me.Filter_Leave)

                        .ForeColor = Color.DarkGray
                        .Tag = col
                        .Text = getFilter(tsc, Nothing)
                        If .Text.Length > 0 AndAlso .Text <> CStr(tsc.Tag) Then
                            .ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                        .EndUpdate()
                    End With
                    tsFilter.Items.Add(tsc)
                    ViewCnt += 1
                End If
                ColCnt += 1
            Next
            m_ListWidth = ListWidth
            If pnlMain.VerticalScroll.Visible Then
                lstMain.Width = Math.Max(m_ListWidth, pnlMain.Width - 18) ''There Is a scroll - 18 pixels
            Else
                lstMain.Width = Math.Max(m_ListWidth, pnlMain.Width) ''There Is no scroll bar.
            End If
            RemoveHandler pnlMain.Resize, AddressOf Me.pnlMain_Resize
            AddHandler pnlMain.Resize, New EventHandler(AddressOf Me.pnlMain_Resize)
            ColCnt = 0
            colCount = 0
            ListWidth = 0
            ViewCnt = 0
            tsc = Nothing
            RaiseEvent ProgressChanged(0, 0)

            tsFilter.ResumeLayout()
            tsFilter.PerformLayout() ''Needed to draw the toolstrip

            lstMain.Visible = True
            pnlMain.PerformLayout() ''Needed to draw the scroll bars, for some reason.
            pnlMain.ScrollControlIntoView(tsFilter)
        Catch ex As Exception
        End Try
        m_BuildingFilterBar = False
        m_Loading = False
    End Sub

    Private Sub Filter_DropDown(sender As Object, e As EventArgs)
        '' Fill In Combos On First Dropdown Selection (Do It Once)
        Dim fltCriteria As String = GetFilterList()
        If CType(sender, ToolStripComboBox).Items.Count = 0 Then
            CType(sender, ToolStripComboBox).Items.AddRange(objdbfrm.GetValues("select distinct " & Fields(CStr(CType(sender, ToolStripComboBox).Tag)).ToString & " " & SQLBody & If(SQLWhere.Length > 0, (" where " & SQLWhere), "").ToString() & " order by " & Fields(CStr(CType(sender, ToolStripComboBox).Tag)).ToString & " limit 100").ToArray())
        End If
    End Sub

    Private Sub Filter_Enter(sender As Object, e As EventArgs)
        Dim fltText2 As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If fltText2.Text = CStr(fltText2.Tag) Then
            fltText2.ForeColor = SystemColors.ControlText
            fltText2.Text = ""
        End If
        fltText2 = Nothing
    End Sub

    Private Sub Filter_Leave(sender As Object, e As EventArgs)
        Dim fltText2 As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If fltText2.Text.Length = 0 Then
            fltText2.ForeColor = System.Drawing.Color.DarkGray
            fltText2.Text = CStr(fltText2.Tag)
        End If
        fltText2 = Nothing
    End Sub

    Private Sub Filter_KeyUp(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                If TypeOf sender Is ToolStripComboBox Then
                    ''When ever we loose focus we need to check the value and set the item to active.
                    If CType(sender, ToolStripComboBox).Text.Length > 0 Then
                        FilterON(sender)
                    Else
                        FilterOFF(sender)
                    End If
                End If
                setFilter(sender, e)
                btnFilter.Text = "No Filter"
                For Each d As ToolStripMenuItem In btnFilter.DropDownItems
                    If CType(d, ToolStripMenuItem).Checked Then
                        btnFilter.Text = "Filtered"
                        Exit For
                    End If
                Next
                m_PageNo = 1
                RefreshList()
        End Select
    End Sub

    Private Sub frmDataView_KeyUp(sender As Object, e As KeyEventArgs)
        '' Display Help?
        If e.KeyCode <> Keys.F1 Then Return
        modUtil.OpenHelp(Me.Name)
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        If txtSearch.Text.Length > 0 Then
            '' Refresh The List As We Need To Run The SQL With The WHERE Bit.
            m_PageNo = 1
            RefreshList()
            If m_ClearSearch Then
                txtSearch.Text = ""
            End If
        Else

            Dim displayClear As Boolean = False
            For Each tsc As ToolStripItem In tsClientWhere.Items
                If TypeOf tsc Is ToolStripComboBox Then
                    setFilter(tsc, Nothing)
                    If tsc.Text <> CStr(tsc.Tag) Then
                        displayClear = True
                    End If
                End If
            Next
            For Each tsc As ToolStripItem In tsFilter.Items
                If TypeOf tsc Is ToolStripComboBox Then
                    setFilter(tsc, Nothing)
                    If tsc.Text <> CStr(tsc.Tag) Then
                        displayClear = True
                    End If
                End If
            Next
            If displayClear Then
                FilterON(sender)
                If btnFilter.Text = "No Filter" Then
                    btnFilter.Text = "Filtered"
                End If
            Else
                FilterOFF(sender)
            End If
            displayClear = False
            m_PageNo = 1
            RefreshList()
        End If
    End Sub

    Private Sub setFilter(sender As Object, e As EventArgs)
        '' set filtermenu Text
        If Not (TypeOf sender Is ToolStripItem) Then Return
        With CType(sender, ToolStripItem)
            Try
                If .Tag Is Nothing Then Return
                If .Text.Length > 0 AndAlso .Text <> CStr(.Tag) Then
                    '' Flag Active Filter
                    .Text = .Text.Replace("*"c, "%"c)

                    CType(btnFilter.DropDownItems("mnu" & .Name.Substring(3).Replace(" ", "")), ToolStripMenuItem).DropDownItems("tsi" & .Name.Substring(3).Replace(" ", "")).Text = .Text.Substring(Math.Max(.Text.LastIndexOf("\"c) + 1, 0))
                Else
                    '' Flag Empty / Ignore Filter
                    CType(btnFilter.DropDownItems("mnu" & .Name.Substring(3).Replace(" ", "")), ToolStripMenuItem).DropDownItems("tsi" & .Name.Substring(3).Replace(" ", "")).Text = ""
                End If
                CType(btnFilter.DropDownItems("mnu" & .Name.Substring(3).Replace(" ", "")), ToolStripMenuItem).Checked = (.Text.Length > 0 AndAlso .Text <> CStr(.Tag))
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Function getFilter(sender As Object, e As EventArgs) As String
        ''set filtermenu Text
        If Not (TypeOf sender Is ToolStripItem) Then Return ""
        Dim SearchText As String
        With CType(sender, ToolStripItem)
            Try
                If .Tag Is Nothing Then
                    SearchText = ""
                    Return SearchText
                End If
                If CType(btnFilter.DropDownItems(("mnu" & .Name.Substring(3)).Replace(" ", "")), ToolStripMenuItem).DropDownItems(("tsi" & .Name.Substring(3)).Replace(" ", "")).Text.Length > 0 AndAlso CType(btnFilter.DropDownItems(("mnu" & .Name.Substring(3)).Replace(" ", "")), ToolStripMenuItem).Checked Then
                    SearchText = (CType(btnFilter.DropDownItems(("mnu" & .Name.Substring(3)).Replace(" ", "")), ToolStripMenuItem).DropDownItems(("tsi" & .Name.Substring(3)).Replace(" ", "")).Text)
                Else
                    SearchText = CStr(.Tag)
                End If
            Catch ex As Exception
                SearchText = ""
            End Try
        End With
        Return SearchText
    End Function

    Private Sub btnResetFilter_Click(sender As Object, e As EventArgs) Handles btnResetFilter.Click
        For Each tsc As ToolStripItem In tsFilter.Items
            If TypeOf tsc Is ToolStripComboBox Then
                '' Ignore Phantom Controls
                If tsc.Text <> CStr(tsc.Tag) Then resetFilterItem(tsc, Nothing)
            End If
        Next
        txtSearch.Text = ""
        FilterOFF(sender)
        RefreshList()
        tsFilter.Focus()
    End Sub

End Class
