' Shows the alert items that belong to one alert template in a list control and lets the user add,
' edit, delete and duplicate them. The template ID comes from the constructor, and the Load
' handler passes it to LoadList. LoadList points the list at the alerttemplates query and
' registers PrepareSubItem, which turns raw column values into readable text. The toolbar buttons
' and matching context-menu items open or change items, then refresh both the tree and the list.
' ToggleButtons keeps the item-specific actions enabled only while a row is selected.
Imports EvvaLin.Interfaces
Public Class ucAlert_TemplateItems
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' With an ID of 0, LoadList exits at once, so this control stays empty until LoadList is
        ' called with a real template ID.
        m_AlertActionID = 0
        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal alertTemplateID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' VB runs field initializers before the constructor body, so the "= 0" on m_AlertActionID
        ' does not overwrite this value.
        m_AlertActionID = alertTemplateID
    End Sub

#End Region
    Dim m_AlertActionID As Integer = 0
    Private Sub ucAlertTemplates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstAlertTemplates.btnFilter.Visible = False
        lstAlertTemplates.ToolStripSeparator5.Visible = False
        lstAlertTemplates.btnOptions.Visible = False
        lstAlertTemplates.ToolStripSeparator1.Visible = False
        ' Double-clicking a row goes through the Edit button, so it follows the same enabled
        ' state.
        AddHandler lstAlertTemplates.DoubleClickListItem, New EvvaLin.Interfaces.ILabListView.DoubleClickListItemEventHandler(AddressOf Me.List_DoubleClickItem)
        LoadList(m_AlertActionID)
    End Sub

    Sub LoadList(ByVal templateID As Integer)
        ' Both checks return before anything is cleared, so the existing list stays as it is when
        ' there is no database or no template.
        If objdbfrm Is Nothing Then Exit Sub
        If templateID = 0 Then
            Exit Sub
        End If
        m_AlertActionID = templateID

        With Me.lstAlertTemplates
            .SaveListInfo()
            .ClearList()

            .SettingsName = "Alert TemplateItems"
            Me.lstAlertTemplates.lstMain.ShowItemToolTips = True
            If objdbfrm Is Nothing = False Then
                .m_objdb = objdbfrm
            End If
            ' Commas inside SQL expressions are written as ";;" so that the Split on commas keeps
            ' each expression as a single entry. When AlertAction is 0 and the message is
            ' DIVERSION!!!, the column becomes -1, and PrepareSubItem shows that as "Suppress
            ' Alerts". A ContactId of -1 reads "Location Contact", any other negative ID reads
            ' "Computer Contact", and zero or positive IDs use the contact's full name.
            .FieldList = New ArrayList("AlertActionID as `TemplateID`,IF(Alertaction=0 and Message='DIVERSION!!!';;-1;;AlertAction) as `Error Action`,WarningAction as `Warning Action`,DayOfWeek as `Days`,TimeStart as `Start Time`,TimeEnd as `End Time`,IF(alerttemplates.ContactId<0;;IF(alerttemplates.ContactId=-1;;'Location Contact';;'Computer Contact');;CONCAT(Contacts.Firstname;;' ';;Contacts.Lastname)) as `Contact`,UserID as `User`,ScriptID as `Script`,Message,IF(Trump=0;;'False';;'True') as `Trump`".Split(","c))

            .ColumnList = New ArrayList("TemplateID,Error Action,Warning Action,Days,Start Time,End Time,Contact,User,Trump,Message,Script".Split(","c))
            .HiddenList = New ArrayList
            .SQLBody = "from alerttemplates left join Contacts Using(ContactID)"
            .SQLWhere = "alerttemplates.AlertActionID=" & m_AlertActionID
            .IDColumn = "alerttemplates.AlertID"
            .GroupField = ""
            .SortOrder = 0
            .FormatControl = ""
            .ImageList = objFrmMain.imgListNav
            .IconControl = ""
            .PrepareListItemHandler = New ILabListView.PrepareSubItem(AddressOf PrepareSubItem)
            .FiltersToolStrip.Visible = False
            ' The menu items get their names here, and ToggleButtons looks them up by those same
            ' names.
            AddTemplateItemMenus()
            .RefreshList()
        End With
        ' Rows are not selected right after loading, so the item actions start disabled.
        ToggleButtons(False)
    End Sub

    ''' <summary>
    ''' Replaces stored codes with display text, column by column. For example, an Error Action of 7
    ''' becomes GetAlertActionsNames(7). Contact and Trump are already formatted in the SQL, so they
    ''' pass through unchanged. Shown columns get the converted text. Hidden columns keep the column
    ''' name as text and store the value in Tag.
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As System.Windows.Forms.ListViewItem, ByVal name As String, ByVal value As String, ByVal shown As Boolean) As System.Windows.Forms.ListViewItem.ListViewSubItem
        Dim subItem As System.Windows.Forms.ListViewItem.ListViewSubItem = Nothing
        Select Case name
            Case "Error Action"
                If CInt(value) = -1 Then
                    value = "Suppress Alerts"
                Else
                    value = GetAlertActionsNames(CInt(value))
                End If
            Case "Warning Action"
                If CInt(value) = -1 Then
                    value = "Suppress Alerts"
                Else
                    value = GetAlertActionsNames(CInt(value))
                End If
            Case "Days"
                value = getDaysFromFlag(CInt(value))
            Case "Start Time", "End Time"
                ' The time string is parsed with the current culture and shown in its short time
                ' format.
                value = Date.Parse(value).ToShortTimeString
            Case "Contact"

            Case "User"
                value = getUserName(CInt(value))
            Case "Script"
                ' The script ID string is used as the key into the cached script table.
                value = CStr(objCache.Scripts(value))
            Case "Trump"

        End Select
        If shown Then
            subItem = New System.Windows.Forms.ListViewItem.ListViewSubItem()
            subItem.Text = value
        Else
            subItem = New System.Windows.Forms.ListViewItem.ListViewSubItem()
            subItem.Text = name
            subItem.Tag = value
        End If

        Return subItem
    End Function
    Private Sub AddTemplateItemMenus()
        Dim m As MenuItem = Nothing
        m = New MenuItem("Duplicate Alert", New EventHandler(AddressOf btnDuplicate_Click))
        m.Name = "Duplicate Alert"
        lstAlertTemplates.AddMenus(m)
        lstAlertTemplates.AddMenus(New MenuItem("-"))

        m = New MenuItem("Delete Alert", New EventHandler(AddressOf btnDelete_Click))
        m.Name = "Delete Alert"
        lstAlertTemplates.AddMenus(m)

        m = New MenuItem("Edit Alert", New EventHandler(AddressOf btnEdit_Click))
        m.Name = "Edit Alert"
        lstAlertTemplates.AddMenus(m)

        m = New MenuItem("New Alert", New EventHandler(AddressOf btnNew_Click))
        m.Name = "New Alert"
        lstAlertTemplates.AddMenus(m)
        m = Nothing
    End Sub

    Private Sub List_DoubleClickItem(ByVal li As ListViewItem)
        If Me.lstAlertTemplates.SelectedItems.Count <= 0 Then Return
        ' PerformClick does nothing while the button is disabled.
        btnEdit.PerformClick()
    End Sub
    Private Sub TemplateSaved(sender As Object, e As EventArgs)
        ' The list is refreshed only for saves from an item form. Other senders are ignored.
        If TypeOf sender Is _AlertTemplateItem Then

            Me.lstAlertTemplates.RefreshList()
        End If

    End Sub

    Private Sub lstAlertTemplates_SelectItemChanged(ByVal Li As EvvaLin.Interfaces.ILabListView) Handles lstAlertTemplates.SelectItemChanged
        ToggleButtons(Li.MainList.SelectedItems.Count > 0)
    End Sub


    Private Sub ToggleButtons(ByVal value As Boolean)
        btnEdit.Enabled = value
        btnDelete.Enabled = value
        btnDuplicate.Enabled = value
        lstAlertTemplates.cmsListMenu.MenuItems("Edit Alert").Enabled = value
        lstAlertTemplates.cmsListMenu.MenuItems("Delete Alert").Enabled = value
        lstAlertTemplates.cmsListMenu.MenuItems("Duplicate Alert").Enabled = value
    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' An item ID of 0 opens the form for a new item under this template.
        Dim appForm As Form = getAlertTemplateItemForm(m_AlertActionID, 0)
        ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own. The handle
        ' is released with DestroyIcon only after the form is disposed, so the form never uses a
        ' freed handle.
        Dim hIcon As IntPtr = CType(btnNew.Image, System.Drawing.Bitmap).GetHicon
        appForm.Icon = System.Drawing.Icon.FromHandle(hIcon)
        appForm.ShowDialog()
        If appForm.DialogResult = Windows.Forms.DialogResult.OK Then
            FullTreeRefresh()
            lstAlertTemplates.RefreshList()
        End If
        appForm.Dispose()
        LibWrap.DestroyIcon(hIcon)
        appForm = Nothing
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Only the first selected row is edited. The button is enabled only while at least one row
        ' is selected.
        Dim appForm As Form = getAlertTemplateItemForm(m_AlertActionID, CInt(lstAlertTemplates.lstMain.SelectedItems(0).Tag))
        Dim hIcon As IntPtr = CType(btnEdit.Image, System.Drawing.Bitmap).GetHicon
        appForm.Icon = System.Drawing.Icon.FromHandle(hIcon)
        appForm.ShowDialog()
        If appForm.DialogResult = Windows.Forms.DialogResult.OK Then
            FullTreeRefresh()
            lstAlertTemplates.RefreshList()
        End If
        appForm.Dispose()
        LibWrap.DestroyIcon(hIcon)
        appForm = Nothing
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim li As ListViewItem
        ' Each selected row's Tag is read as the ID to delete. The tree and list are refreshed
        ' once, after all rows are processed.
        For Each li In lstAlertTemplates.lstMain.SelectedItems
            deleteAlertTemplateItem(CInt(li.Tag))
        Next
        FullTreeRefresh()
        lstAlertTemplates.RefreshList()
    End Sub

    Private Sub btnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        Dim li As ListViewItem
        For Each li In lstAlertTemplates.lstMain.SelectedItems
            duplicateAlertTemplateItem(CInt(li.Tag))
        Next
        FullTreeRefresh()
        lstAlertTemplates.RefreshList()
    End Sub

    Private Sub tspCloseButton_Click(sender As System.Object, e As System.EventArgs) Handles tspCloseButton.Click
        ' Closes whichever form hosts this control, not just the control.
        Me.FindForm.Close()
    End Sub

    Private Sub lstAlertTemplates_Load(sender As System.Object, e As System.EventArgs) Handles lstAlertTemplates.Load

    End Sub
End Class
