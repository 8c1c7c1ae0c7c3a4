' Declares a list view user control that implements ILabListView, with all its toolbars, menus,
' list, panel, timer and background worker held as fields, plus the private state it keeps: column
' and field lists, SQL text pieces, search flags, paging numbers and auto-refresh settings.
' Dispose releases the component container first and then lets the base UserControl tear down its
' handle and child controls. Every control is a Friend WithEvents field, so handlers in the class
' can bind to it with a Handles clause. Apart from the three operator arrays, no field is given a
' value here, so each starts at its type's default until code assigns it.
Imports EvvaLin.Interfaces
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LabListView
    Inherits System.Windows.Forms.UserControl
    Implements ILabListView

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the component container throws,
        ' so the control's window handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched then. The container is Nothing when no component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods hook these controls through Handles clauses. Assigning a new
    ''' instance to one of these fields moves those handlers to the new object and drops them from
    ''' the old one.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents barProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents cmsColumnMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuArrangeBy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortAssending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGroupBy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemoveColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFieldChooser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAlignment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlignCenter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBestFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This is the older MenuItem-based ContextMenu, unlike cmsColumnMenu, which is a
    ''' ContextMenuStrip. Items moved between the two menus must change type from MenuItem to
    ''' ToolStripMenuItem or the other way.
    ''' </summary>
    Friend WithEvents cmsListMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuRefreshColumn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisableSorting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveGrouping As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly, but a long Tick handler blocks the UI.
    ''' </summary>
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents CopyTextToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CopyRowToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PrintSelectedListToolStripMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Despite its name this is a MenuItem, since it sits in the MenuItem-based cmsListMenu, which
    ''' has no ToolStripSeparator type.
    ''' </summary>
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch the controls. ProgressChanged and
    ''' RunWorkerCompleted come back on the thread that started the worker when that thread has a
    ''' synchronization context, as the UI thread does.
    ''' </summary>
    Friend WithEvents bgwRefreshList As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsClientWhere As System.Windows.Forms.ToolStrip
    Friend WithEvents btnActions As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnResetFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstMain As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlMain As NoScrollPanel
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFilter As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents GgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SubjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslPageCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnPageNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPageNumber As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnPagePrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtPageSize As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuAutoRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableAutoRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbxRefreshTime As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ListSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSettingsOnExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreDefaultSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAllExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnSearch As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents WildCardSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchVisibleColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblPageCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRunScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunScriptOnAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendCommand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendCommandToAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCreateAnAlert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateATicket As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsListActions As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tsListActionsExtra As System.Windows.Forms.ToolStrip
    Friend WithEvents tslTotals As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPerformSearch As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Hashtable keys and values are typed Object, so every lookup needs a cast, and a missing key
    ''' returns Nothing rather than throwing.
    ''' </summary>
    Private m_FilterControl As Hashtable
    Private m_FormatControl As Hashtable
    Private m_IconControl As IconSelector
    ''' <summary>
    ''' Holds a callback of the delegate type nested in ILabListView. It stays Nothing until
    ''' assigned, so any call through it needs a Nothing check first.
    ''' </summary>
    Private m_PrepareSubItem As ILabListView.PrepareSubItem

    ''' <summary>
    ''' ArrayList holds Object items and allows duplicates, so a column added twice appears twice.
    ''' </summary>
    Private m_ColumnList As ArrayList
    Private m_FieldList As ArrayList
    Private m_SortField As String
    Private m_GroupField As String

    Private m_HiddenList As ArrayList
    Private m_IDColumn As String
    Private m_SQLBody As String
    Private m_SQLWhere As String
    Private m_SqlWhereCurrent As String
    Private m_SearchAll As Boolean
    Private m_WildSearch As Boolean
    Private m_ClearSearch As Boolean
    Private m_SaveSearch As Boolean
    Private m_RestoreDefault As Boolean
    Private m_AutoRefresh As Boolean
    Private m_Fields As Hashtable
    ''' <summary>
    ''' These Integer fields start at 0, so a page size of 0 or a page count of 0 is what the
    ''' control holds before any value is set.
    ''' </summary>
    Private m_GroupColumnID As Integer
    Private m_OrderColumnID As Integer
    Private m_SortOrder As Integer
    Private m_PageNo As Integer
    Private m_PageSize As Integer
    Private m_PageCount As Integer

    Private m_AutoRefreshTime As Integer

    Private m_SettingsName As String
    Private m_SetupRun As Boolean
    Private m_Loading As Boolean
    Private m_Saving As Boolean

    Private m_OptionsVisible As Boolean
    Private m_FiltersVisible As Boolean
    Private m_FilterList As String
    Private m_ListWidth As Integer
    Private m_ListHeight As Integer
    ''' <summary>
    ''' The choices of a filter's condition box: the operator BuildSQLWhere puts between the field
    ''' and the quoted value. Dates compare only by order; text may also match a LIKE pattern.
    ''' </summary>
    Private m_ConditionList() As String = {"=", "<>", "<", ">", "<=", ">="}
    ''' <summary>
    ''' The first six entries match m_ConditionList in the same order, so an index below 6 names the
    ''' same operator in either list, and indexes 6 and 7 exist only here.
    ''' </summary>
    Private m_ConditionLikeList() As String = {"=", "<>", "<", ">", "<=", ">=", "LIKE", "NOT LIKE"}
    ''' <summary>
    ''' The date list omits "&lt;&gt;", so its indexes do not line up with the other two. For
    ''' example, index 1 is "&lt;" here but "&lt;&gt;" in m_ConditionList, and index 4 is "&gt;="
    ''' here but "&lt;=" there.
    ''' </summary>
    Private m_ConditionDateList() As String = {"=", "<", ">", "<=", ">="}
    ''' <summary>
    ''' Color is a structure, so this field starts as Color.Empty rather than Nothing until it is
    ''' set.
    ''' </summary>
    Private m_AlternatingRowColor As System.Drawing.Color
    Private m_PendingRefresh As Boolean

    Private m_ActiveColumnIndex As Integer

    ''' <summary>
    ''' As a Public field it can be read or replaced by any caller at any time, with no notice to
    ''' the control. It is Nothing until assigned.
    ''' </summary>
    Public m_objdb As db

    ''' <summary>
    ''' The Implements clause ties these events to the interface, so a handler added through an
    ''' ILabListView reference attaches to this same event.
    ''' </summary>
    Public Event DoubleClickListItem As ILabListView.DoubleClickListItemEventHandler Implements ILabListView.DoubleClickListItem
    Public Event SelectItemChanged As ILabListView.SelectItemChangedEventHandler Implements ILabListView.SelectItemChanged
    ''' <summary>
    ''' These two events carry no Implements clause, so callers holding only an ILabListView
    ''' reference cannot subscribe to them.
    ''' </summary>
    Public Event RefreshListComplete As RefreshListCompleteEventHandler
    Public Event ProgressChanged As ProgressChangedEventHandler

    ''' <summary>
    ''' Starts at 0 and, being Private, can change only from inside this class.
    ''' </summary>
    Private ScrollPos As Integer

End Class
