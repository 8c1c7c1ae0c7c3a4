' The form lists the recorded history of one script in a list view, with each row joined to its
' computer's name, and shows the selected row's text in a description box. The constructor stores
' the script id. On load, the form takes the shared database object, restores its saved bounds,
' sets up tooltips and calls displayData, which passes the column, table and filter pieces to the
' list view and refreshes it. The toolbar Refresh button and the F5 key both rerun displayData.
' Selecting a row rewrites its script and function codes using cached names.
Imports EvvaLin.Data
Imports EvvaLin.Extensions

Public Class frmScriptLog

    Private objDB As db
    ''' <summary>
    ''' The script whose history is listed; it is replaced only when displayData receives a positive
    ''' id.
    ''' </summary>
    Private mScriptID As Integer
    Private mWhereClause As String
    Private TableName As String
    Private OrderBY As String = ""
    Private AddNew As String = ""
    Private tTip As ToolTip
    Private lSQL As String = ""

    Public Sub New(ByVal ScriptID As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        Me.mScriptID = ScriptID
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub refreshToolTips()
        tTip = New ToolTip
        If CType(objConfig.Windows("ShowToolTips"), Boolean) Then
            tTip.RemoveAll()
            SetupToolTip(tTip, Me.Text, ToolTipType.Default)
        End If
    End Sub

    Private Sub frmConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the form's KeyUp handler see the function keys before any child control handles
        ' them.
        Me.KeyPreview = True
        ' Must be set before displayData runs, because displayData hands it to the list view.
        objDB = objdbfrm
        Settings.getObjectBounds(Me)
        refreshToolTips()
        Try
            displayData()
        Catch ex As Exception
            MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Friend Sub displayData(Optional ByVal Scriptid As Integer = 0)
        Dim lColumns As String = ""
        Dim lHide As String = ""
        Dim lWhere As String = ""
        Dim lTable As String = ""
        Dim lAge As String = ""
        Dim lStatus As String = ""
        Dim lType As String = ""
        Dim lShortcut As String = ""
        Dim lFormat As String = ""
        Dim lFilter As String = ""
        Dim lIcon As String = ""
        ' With zero or a negative id, the current script is kept: displayData() from Refresh
        ' reuses the constructor's id, while displayData(42) switches the list to script 42.
        If Scriptid > 0 Then
            Me.mScriptID = Scriptid
        End If
        ' The LEFT call writes its argument separator as ;; because this string is split on every
        ' comma when FieldList is built, and a literal comma would cut the expression into two
        ' fields.
        lColumns = "h_Scripts.hisid as `HistoryID`,Computers.Name as `Computer Name`,h_Scripts.ScriptStatus as `Status`,LEFT(h_Scripts.Message;;20000) as `Log Message`,h_Scripts.HistoryDate as `Date`"
        ' The display names follow the same order as the aliases in lColumns.
        lHide = "HistoryID,Computer Name,Status,Log Message,Date"
        lShortcut = "Computers.ComputerID"
        lTable = "From h_Scripts Left Join Computers on Computers.ComputerID=h_Scripts.ComputerID "
        lWhere = "h_Scripts.ScriptID=" & Me.mScriptID
        lStatus = "h_Scripts.hisid"
        lType = "HistoryID"
        lAge = ""
        lFilter = ""
        lFormat = ""
        lIcon = "36|"
        With Me.llvLogs
            .SettingsName = "Script Log1"
            .m_objdb = objDB
            .SearchVisibleColumnsToolStripMenuItem.Checked = True
            .WildCardSearchToolStripMenuItem.Checked = True
            ' Each comma-separated piece becomes one list entry; only the whole string is trimmed,
            ' not the individual pieces.
            .FieldList = New ArrayList(lColumns.Trim.Split(","c))
            .ColumnList = New ArrayList(lHide.Trim.Split(","c))
            .HiddenList = New ArrayList(lShortcut.Trim.Split(","c))
            .SQLBody = lTable
            .SQLWhere = lWhere
            .IDColumn = lStatus
            .SortField = lType
            .GroupField = lAge
            .SortOrder = 0
            .FormatControl = lFormat
            .FilterControl = lFilter
            .ImageList = objFrmMain.imgListNav
            .IconControl = lIcon
            .ShowFilterMenu = True
            .ShowOptionsMenu = True
            .PrepareListItemHandler = New EvvaLin.Interfaces.ILabListView.PrepareSubItem(AddressOf PrepareSubItem)
        End With
        LabListview_LinkMenus(llvLogs, "Computers.ComputerID", "", "", 0, 0, "", "")
        Me.llvLogs.RefreshList()
    End Sub

    Private Sub lstAlerts_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)

        SetListViewSorter(sender, e)

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim text As String = e.Button.Text

        Select Case text
            Case "Refresh"
                Try
                    displayData()
                Catch ex As Exception
                    MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
                End Try
        End Select
    End Sub

    Private Sub llvLogs_SelectItemChanged(ByVal li As EvvaLin.Interfaces.ILabListView) Handles llvLogs.SelectItemChanged
        Dim Temp As ListViewItem.ListViewSubItem
        Dim i As String
        Dim I2 As Integer
        Try
            ' The box is cleared first, so if no row is selected, SelectedItems(0) throws, the
            ' empty Catch runs, and the box stays blank.
            txtDescription.Text = ""
            For Each Temp In li.SelectedItems(0).SubItems
                txtDescription.Text &= Temp.Text & Chr(13) & Chr(10)
            Next
            ' Matching " S<key> " with a space on each side keeps key 1 from matching inside " S12
            ' ", so only whole codes are replaced.
            For Each i In objCache.Scripts.Keys
                txtDescription.Text = Replace(txtDescription.Text, " S" & i & " ", Chr(9) & objCache.Scripts(i).ToString)
            Next
            ' Each Functions value must be a Hashtable with a "Name" entry. Otherwise the cast or
            ' lookup throws, and the Catch skips every replacement after it.
            For Each I2 In objCache.Functions.Keys
                txtDescription.Text = Replace(txtDescription.Text, " F" & I2 & " ", Chr(9) & CType(objCache.Functions(I2), Hashtable).Item("Name").ToString & Chr(9))
            Next
            ' These label expansions run after the code replacements and apply to any occurrence
            ' of the prefix in the whole text.
            txtDescription.Text = Replace(txtDescription.Text, "P1:", Chr(9) & "Parameter1: ")
            txtDescription.Text = Replace(txtDescription.Text, "P2:", Chr(9) & "Parameter2: ")
            txtDescription.Text = Replace(txtDescription.Text, "P3:", Chr(9) & "Parameter3: ")
            txtDescription.Text = Replace(txtDescription.Text, "T:", Chr(9) & "Time Taken: ")

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A shown field puts its value in the subitem text. A hidden field puts its name in the text
    ''' and keeps its value in the Tag, so the value stays with the item.
    ''' </summary>
    Private Function PrepareSubItem(ByRef li As ListViewItem, ByVal name As String, ByVal Value As String, ByVal Shown As Boolean) As ListViewItem.ListViewSubItem
        Dim retval As ListViewItem.ListViewSubItem = Nothing
        If Shown = True Then
            retval = New ListViewItem.ListViewSubItem
            retval.Text = Value
        Else
            retval = New ListViewItem.ListViewSubItem
            retval.Text = name
            retval.Tag = Value
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Refresh errors on F5 are shown as for the toolbar refresh; other exceptions here are
    ''' swallowed without a message. F6 and F8 both close the form.
    ''' </summary>
    Private Sub frmScriptLog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F1
                    ' Exits at once, so F1 never falls through to the refresh or close cases.
                    OpenHelp(Me.Name)
                    Exit Sub
                Case Keys.F2
                Case Keys.F3
                Case Keys.F4
                Case Keys.F5
                    Try
                        Me.displayData()
                    Catch ex As Exception
                        MsgBox("Error in your SQL Statement. " & ex.Message, MsgBoxStyle.Critical)
                    End Try
                Case Keys.F6
                    Me.Close()
                Case Keys.F7
                Case Keys.F8
                    Me.Close()
            End Select
        Catch
        End Try
    End Sub

    Private Sub lstTickets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
