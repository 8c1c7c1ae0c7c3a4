Imports System.Windows.Forms

Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' The list view of the Control Center (LabListView) as plug-ins and forms see it.
    ''' </summary>
    Public Interface ILabListView
        Delegate Sub DoubleClickListItemEventHandler(li As ListViewItem)
        Delegate Sub SelectItemChangedEventHandler(labList As ILabListView)
        ''' <summary>
        ''' Gives the sub item shown for a column of a row (name = column, value = text).
        ''' </summary>
        Delegate Function PrepareSubItem(ByRef li As ListViewItem, name As String, value As String, shown As Boolean) As ListViewItem.ListViewSubItem

        Event DoubleClickListItem As DoubleClickListItemEventHandler
        Event SelectItemChanged As SelectItemChangedEventHandler

        Sub AddOptionsMenuItem(menu As ToolStripMenuItem)
        Sub ClearList()
        Sub RefreshList()
        ''' <summary>The list control itself.</summary>
        ReadOnly Property MainList As ListView
        ''' <summary>The rows selected in the list.</summary>
        ReadOnly Property SelectedItems As ListView.SelectedListViewItemCollection
        ''' <summary>The id column of the first selected row ("" when none).</summary>
        ReadOnly Property SelectedID As String
        ReadOnly Property SelectedIDs As List(Of String)
        ''' <summary>The context menu of the rows.</summary>
        ReadOnly Property ListMenu As ContextMenu
        ''' <summary>The options drop-down of the list's tool strip.</summary>
        ReadOnly Property OptionsButton As ToolStripDropDownButton
        Function GetFilterList() As String
        Function LabListFindForm() As Form
        Sub SaveListInfo()

        ''' <summary>
        ''' What a list shows: the SELECT parts (fields, body, where, grouping, sort), the columns
        ''' shown or hidden, and how rows are formatted, filtered and given icons. A value: its users
        ''' set the fields of their own copy (also of one declared = Nothing), which start as Nothing.
        ''' </summary>
        Structure LabListViewProperties
            Public fieldlist As String
            Public hiddenlist As String
            Public columnlist As String
            Public body As String
            Public where As String
            Public groupField As String
            Public sortField As String
            Public sortOrder As Integer
            Public idColumn As String
            Public settingsName As String
            Public filterControl As String
            Public formatControl As String
            Public iconControl As String
            Public imageList As ImageList
        End Structure
    End Interface

    ''' <summary>
    ''' A window that tells the window list its name and whether it needs attention.
    ''' </summary>
    Public Interface IEvvaLinWindowInformation
        ReadOnly Property AttentionRequired As Boolean
        ReadOnly Property WindowName As String
    End Interface

    ''' <summary>
    ''' The main form as plug-ins reach it.
    ''' </summary>
    Public Interface IProgramForm
        Function CreateTicket(clientid As Integer, ComputerID As Integer, ProjectID As Integer, Email As String, CCEmails As String, Subject As String, Priority As Integer, Optional level As Integer = Nothing, Optional UserID As Integer = Nothing) As Integer
        Function CreateTicketItem(mTicketID As Integer, mType As Integer, mData As String, m_Filename As String, UserID As Integer, mClientID As Integer, mMins As Integer, Optional attach() As Byte = Nothing, Optional Address As String = "", Optional Headers As String = "", Optional TimeCategory As Integer = 1, Optional TimeWhen As String = "NOW()", Optional SENDEMAIL As Boolean = True) As Integer
        Sub SetComputerCacheInfo(ComputerID As Integer, ClientID As Integer, LocationID As Integer, LastContact As DateTime, OS As String, Flags As Integer, Username As String, Name As String, DefaultRedirector As Integer, IdleTime As Long, ServiceVersion As String)
    End Interface
End Namespace

Namespace EvvaLin.Communications
    ''' <summary>
    ''' The state and settings of one remote monitor, as the agent side reports and uses them.
    ''' </summary>
    Public Interface IRemoteMonitorConfiguration
        ReadOnly Property MonitorActionCode As Integer
        ReadOnly Property MonitorAddress As String
        ReadOnly Property MonitorAlertType As Integer
        ReadOnly Property MonitorComparer As String
        ReadOnly Property MonitorCurrentState As Integer
        ReadOnly Property MonitorDataIn As String
        ReadOnly Property MonitorDataOut As String
        ReadOnly Property MonitorFailCount As Integer
        ReadOnly Property MonitorInterval As Integer
        ReadOnly Property MonitorIsDataCollecting As Boolean
        ReadOnly Property MonitorIsRunning As Boolean
        ReadOnly Property MonitorIsTest As Boolean
        Property MonitorLastResult As String
        Property MonitorLastRetrievedData As String
        Property MonitorLastRetrievedDataTime As Date
        ReadOnly Property MonitorLastScan As Date
        ReadOnly Property MonitorName As String
        ReadOnly Property MonitorPort As Integer
    End Interface
End Namespace

Namespace MellaTia.Inform.Common.Interfaces
    ''' <summary>
    ''' When a scheduled script repeats; carried along with a schedule message.
    ''' </summary>
    Public Interface IRecurrenceInfo
    End Interface
End Namespace
