' Declares the state of a Windows Forms window that is split across a partial class. Its
' designer-managed controls are held WithEvents, and it also keeps instance fields that persist
' between event handlers. That state covers the script being edited (ids, indentation, steps to
' delete, save and loading flags), a floating panel with its own move state, progress tracking,
' and debugging data kept per branch as integer-keyed dictionaries alongside variable snapshots.
' Because the class implements IEvvaLinWindowInformation, the compiler requires it to provide that
' interface's members. Every field is per instance except loadScriptParam, which is Shared.
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports EvvaLin.DataEngine
Imports EvvaLin.Timers
Imports EvvaLin.Controls
Imports System.Threading
Imports EvvaLin.Data
Imports EvvaLin.Language
Imports EvvaLin.Scripting
Imports MireVia.DebugExtension

Partial Public Class frmScripts
    Inherits System.Windows.Forms.Form
    Implements IEvvaLinWindowInformation

#Region "Windows Form Designer generated code"
    ''' <summary>
    ''' In the usual Windows Forms designer pattern, this container collects the form's non-visual
    ''' components so that they are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control below is declared WithEvents. Any method whose Handles clause names one of
    ''' these fields is attached when the field is assigned and detached when the field is set to
    ''' Nothing or to another instance.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbxIF As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Then and Else step lists are separate ListView controls, each with its own set of
    ''' declared column headers, so a change to one list's columns does not carry over to the other.
    ''' </summary>
    Friend WithEvents lstThen As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lstElse As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    ''' <summary>
    ''' These menus use the older ContextMenu and MenuItem classes rather than ContextMenuStrip, so
    ''' their items are MenuItem objects and not ToolStripItems.
    ''' </summary>
    Friend WithEvents cmUserGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents cmUserEGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents pnlIF As System.Windows.Forms.Panel
    Friend WithEvents lblIF As System.Windows.Forms.Label
    Friend WithEvents cmSteps As System.Windows.Forms.ContextMenu
    Friend WithEvents mniAdd As System.Windows.Forms.MenuItem
    Friend WithEvents mniRemove As System.Windows.Forms.MenuItem
    Friend WithEvents mniEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlFloat As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbxFunction As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlThen As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCloseFloat As System.Windows.Forms.Button
    Friend WithEvents btnSaveFloat As System.Windows.Forms.Button
    Friend WithEvents chkContinue As System.Windows.Forms.CheckBox
    Friend WithEvents cbxOS As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents pnlFloatInner As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnShowLog As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents mniMoveThen As System.Windows.Forms.MenuItem
    Friend WithEvents mniMoveElse As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mniCopy As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents lstEGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' The tab pages declared here and further down all belong to this TabControl's page collection
    ''' only once they are added to it; declaring a field alone does not place a page.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents lstParams As System.Windows.Forms.ListBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents txtPName As System.Windows.Forms.TextBox
    Friend WithEvents btnPAdd As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents txtGName As System.Windows.Forms.TextBox
    Friend WithEvents btnGAdd As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents cbxField As System.Windows.Forms.ComboBox
    Friend WithEvents btnFAdd As System.Windows.Forms.Button
    Friend WithEvents lstGlobals As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtGValue As System.Windows.Forms.TextBox
    Friend WithEvents btnGClear As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lstReplacements As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents chkOffline As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents chkSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkFunction As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaintenance As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocation As System.Windows.Forms.CheckBox
    Friend WithEvents chkPublic As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lstFindScript As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPermissionsCopyAll As System.Windows.Forms.Button
    Friend WithEvents ttFormTips As System.Windows.Forms.ToolTip
    Friend WithEvents TabPageLicensing As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxLicenseControls As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The expiration days and the remaining uses are entered in TextBoxes, so any numeric value
    ''' arrives as text and has to be parsed before it can be used as a number.
    ''' </summary>
    Friend WithEvents TextBoxDaysExpirationValue As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLicenseMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsesLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ButtonIndent As System.Windows.Forms.Button
    Friend WithEvents Label30 As Label
    Friend WithEvents buttonUnindent As System.Windows.Forms.Button
    Friend WithEvents TextBoxScriptGuid As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents TabPageTime As TabPage
    Friend WithEvents chkSTCreateTime As CheckBox
    Friend WithEvents chkSTNewTicket As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel26 As Panel
    ''' <summary>
    ''' Despite the txt prefix, txtSTMRecordTime, txtSTMOwner, txtSTMCategory, txtSTTCloseTicket and
    ''' txtSTTCategory are ComboBoxes, while the other txtST fields are TextBoxes. Code that reads
    ''' them has to use the members of the actual type.
    ''' </summary>
    Friend WithEvents txtSTMRecordTime As ComboBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Panel27 As Panel
    Friend WithEvents txtSTMOwner As ComboBox
    Friend WithEvents Label40 As Label
    Friend WithEvents Panel28 As Panel
    Friend WithEvents txtSTMCategory As ComboBox
    Friend WithEvents Label41 As Label
    Friend WithEvents Panel29 As Panel
    Friend WithEvents txtSTMMinutes As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Panel30 As Panel
    Friend WithEvents txtSTMDescription As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents txtSTTTicketID As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents Panel22 As Panel
    Friend WithEvents txtSTTCloseTicket As ComboBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Panel23 As Panel
    Friend WithEvents txtSTTRequestor As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents txtSTTCategory As ComboBox
    Friend WithEvents Label32 As Label
    Friend WithEvents Panel19 As Panel
    Friend WithEvents txtSTTSubject As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents btnTimeSave As Button
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents MenuItem5 As MenuItem
    Friend WithEvents MenuItem3 As MenuItem
    Friend WithEvents mnsDisableFunction As MenuItem
    Friend WithEvents mnuEnableFunction As MenuItem
    Friend WithEvents mnuSelectOS As MenuItem
    Friend WithEvents MenuItem6 As MenuItem
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents cbxFunctionSearch As ComboBox
    Friend WithEvents Label33 As Label
    Friend WithEvents txtSearchString As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents btnReplace As Button
    Friend WithEvents Panel25 As Panel
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents mnScriptlets As MenuItem
    Friend WithEvents MenuItem9 As MenuItem
    Friend WithEvents MenuItem11 As MenuItem
    Friend WithEvents MenuItem7 As MenuItem
    Friend WithEvents MenuItem8 As MenuItem
    Friend WithEvents TargetSelectionLabel As Label
    Friend WithEvents TargetSelectionComboBox As ComboBox
    Friend WithEvents DebugPanel As Panel
    Friend WithEvents LaunchDebugBtn As Button
    Friend WithEvents targetIdLabel As Label
    ''' <summary>
    ''' The type is fully qualified because System.Threading is imported and also defines a Timer. A
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can touch controls
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents mainLoopCtrlTimer As System.Windows.Forms.Timer
    Friend WithEvents mniPaste As MenuItem
    Friend WithEvents OverrideMenu As MenuItem
    Friend WithEvents addBreakMenu As MenuItem
    Friend WithEvents breakMenu As MenuItem
    Friend WithEvents remBreakMenu As MenuItem
    Friend WithEvents remOverAll As MenuItem
    Friend WithEvents editOverride As MenuItem
    Friend WithEvents menuDivder1 As MenuItem
    Friend WithEvents menuDivder2 As MenuItem
    Friend WithEvents menuDivder3 As MenuItem
    Friend WithEvents menuDivder4 As MenuItem
    Friend WithEvents deleteDebugInfo As MenuItem
    Friend WithEvents debugContextMenu As ContextMenu
    Friend WithEvents debugSubScript As MenuItem
    Friend WithEvents targetLabel As Label
    Friend WithEvents targetNameBox As TextBox
    Friend WithEvents targetIDBox As TextBox
    Friend WithEvents controlGroupBox As GroupBox
    ''' <summary>
    ''' A ProgressBar only accepts a Value between Minimum and Maximum (0 to 100 unless changed);
    ''' setting anything outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents ProgressBarStartup As ProgressBar
    Friend WithEvents LabelProgressText As Label
    Friend WithEvents KillButton As Button
    Friend WithEvents StartDebugBtn As Button
    Friend WithEvents LabelCounter As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents ReloadButton As Button
    Friend WithEvents FinishButton As Button
    Friend WithEvents NextStepButton As Button
    Friend WithEvents NextBreakButton As Button
    Friend WithEvents EditInternalVarBtn As Button
    Friend WithEvents AddVarButton As Button
    Friend WithEvents internalGroupBox As GroupBox
    Friend WithEvents ListViewInternalVariables As ListView
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents userVarGroupBox As GroupBox
    Friend WithEvents ListViewScriptVariables As ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CloseButton As Button
    Friend WithEvents btnGRemove As Button
    Friend WithEvents btnPRemove As Button
    Friend WithEvents btnFRemove As Button
    Friend WithEvents InternalVarLabel As Label
    Friend WithEvents UserVarLabel As Label
    Friend WithEvents EditUserVarBtn As Button
    Friend WithEvents controlGroupLabel As Label
    ''' <summary>
    ''' A SplitContainer's two panels and its splitter distance are set through the container
    ''' itself, not through separate Splitter controls like Splitter1 and Splitter2 above.
    ''' </summary>
    Friend WithEvents DebugSplitContainer As SplitContainer
    Friend WithEvents MenuItem12 As MenuItem
    Friend WithEvents MenuItem13 As MenuItem
    Friend WithEvents MenuItem14 As MenuItem
#End Region

    Private objDB As db
    ''' <summary>
    ''' Dim at class level declares a Private field. This ToolTip is a separate object from the
    ''' designer's ttFormTips, so tips set on one are not shown by the other.
    ''' </summary>
    Dim tTip As ToolTip

#Region "Variable Definitions"

    ''' <summary>
    ''' An Integer field starts at 0, so until it is assigned, this id reads as 0.
    ''' </summary>
    Private m_ScriptID As Integer

    Private m_FolderID As Integer

    ''' <summary>
    ''' The steps to delete are kept as one String rather than a collection. The field starts as
    ''' Nothing until something assigns it.
    ''' </summary>
    Private StepsToDelete As String

    Private m_CdKey As String

    Private m_CurrentIndentation As Integer

    ''' <summary>
    ''' Holds a reference to one ListView, or Nothing until one is assigned. Whatever uses it must
    ''' allow for Nothing.
    ''' </summary>
    Private m_lastSelectedListView As ListView
    Private m_resizeListColumns As Boolean
    Private m_NeedSave As Boolean

    ''' <summary>
    ''' These two constant captions name the failure behaviours of a step. As Const values they are
    ''' fixed when compiled, and any text compared against them has to match these exact strings.
    ''' </summary>
    Private Const ContinueOnErrorMessage As String = "Continue On Failure"
    Private Const ExitOnErrorMessage As String = "Exit On Failure"
    ''' <summary>
    ''' A fixed limit of five script parameters. Because it is a Const, raising the limit means
    ''' changing this value and recompiling.
    ''' </summary>
    Private Const MaxScriptParams As Integer = 5

    ''' <summary>
    ''' A Date field starts at DateTime.MinValue (midnight, 1 January of year 1) until it is
    ''' assigned.
    ''' </summary>
    Private RecordDate As Date
    ''' <summary>
    ''' An ArrayList stores items as Object, so values read from it need a cast. The field is
    ''' Nothing until a list is created.
    ''' </summary>
    Private IfParam As ArrayList
    ''' <summary>
    ''' Boolean flags start as False, so each state described below is off until code sets it.
    ''' </summary>
    Private mloading As Boolean
    Private mSystemScript As Boolean
    Private mScriptSaveButtonEnabledStatus As Boolean
    Private mSavePriorToCloseSuccessful As Boolean
    Private mFloatPanelInMoveMode As Boolean
    ''' <summary>
    ''' Point is a value structure starting at (0, 0). Assigning it copies the coordinates instead
    ''' of sharing a reference.
    ''' </summary>
    Private mFloatPanelMoveModeLastPosition As Point
    Private mPackedScript As clsPackedScript
    ''' <summary>
    ''' A DataSet held at form level, Nothing until one is assigned. Its tables stay available to
    ''' every handler of this form.
    ''' </summary>
    Private mScriptFunctionsDataSet As DataSet

    'This boolean was added to help pass the actions   '
    'from the text editor to the list control.          '
    Private ScriptTextEditorOpen As Boolean
    ''' <summary>
    ''' These four script-kind flags are independent Booleans. Their declarations do not stop more
    ''' than one from being True at once.
    ''' </summary>
    Private isComputerScript As Boolean
    Private isMobileScript As Boolean
    Private isNetworkDeviceScript As Boolean
    Private isContactBasedScript As Boolean
    Private m_OSLimit As Integer

    '******************** VARIABLES FOR SCRIPT FUNCTIONALITY

    ''' <summary>
    ''' Tracking class for progress
    ''' </summary>
    Private _progressTracking As ProgressTracking

    ''' <summary>
    ''' Current state of progress
    ''' </summary>
    Private _progressTrackingState As ProgressTrackingState

    ''' <summary>
    ''' The current object being tracked
    ''' </summary>
    Private _progressTracingObject As Object

    ''' <summary>
    ''' Did we recieve the start scripting command? (testing path)
    ''' Will need to check with other bool to determine if scripting comleted
    ''' </summary>
    Private _debugStarted As Boolean

    ''' <summary>
    ''' The host is held only through the IControlCenter interface, so this form can call on it
    ''' solely through that interface's members.
    ''' </summary>
    Private _Host As IControlCenter

    '**************** DATA STRUCTS ****************
    Private _runtimeCounter As Integer

    Private _di As clsScriptDebuggingInformation

    'Continous scripts
    Private test As Integer
    Private test2 As Integer
    Private scriptStarted As Boolean


    Private lstNameIsThen As Boolean
    Private lstIndex As Integer


    'Is the original debugging script loaded?
    Private orgScriptLoaded As Boolean

    'True if in a subscript (need to check after)
    Private subScriptOpened As Boolean


    'Various members for debugging ...
    Private computerId As Integer
    Private clientId As Integer
    Private scriptStatus As Integer

    'Might be id 0 or anything the GetDebug says
    Private subScriptId As Integer

    ''' <summary>
    ''' Each branch keeps its own Integer-keyed dictionary, so a key holds at most one
    ''' DebuggingInformation. Add throws on an existing key, while assigning through the indexer
    ''' replaces the entry. Being Public, both fields can be read or replaced from outside the form.
    ''' </summary>
    Public DebuggingInfoListThen As Dictionary(Of Integer, DebuggingInformation)
    Public DebuggingInfoListElse As Dictionary(Of Integer, DebuggingInformation)


    ''' <summary>
    ''' A Public field, so other classes can read or overwrite this DebuggingInformation directly
    ''' without going through any method of the form.
    ''' </summary>
    Public tempDebuggingInformation As DebuggingInformation

    Private curScriptId As Integer
    Private rowSection As Integer
    Private rowNum As Integer

    ''' <summary>
    ''' An array of strings that is Nothing until assigned. Its length is fixed once created and
    ''' changes only when the whole array is replaced.
    ''' </summary>
    Private scriptDepth As String()
    ''' <summary>
    ''' A DateTime that starts at DateTime.MinValue, so before it is set, any comparison against the
    ''' current time treats it as far in the past.
    ''' </summary>
    Private safetyTimestamp As DateTime

    Private functionId As Integer

    '********* OTHER VARIABLES FOR CONTROLSET AND DEBUGGER DUTIES
    Private VarInternalCompare As Hashtable
    Private VarUserCompare As Hashtable

    'Name of the changed variable (value was changed through line of script)
    Private changedVarName As String
    Private changedVarValue As String

    ''' <summary>
    ''' Both are plain Strings and start as Nothing until assigned.
    ''' </summary>
    Private columnBreakPoints As String
    Private columnOverrides As String

    ''' <summary>
    ''' Shared means a single value for every frmScripts instance. Setting it through one form
    ''' changes what all other open instances read, and it is accessible from outside the class.
    ''' </summary>
    Public Shared loadScriptParam As String

    Private scriptRunning As Boolean

    ''' <summary>
    ''' A List(Of Integer) allows duplicate entries, and Contains scans it from start to end.
    ''' </summary>
    Private canOverride As List(Of Integer)

    ''' <summary>
    ''' Raising this event with RaiseEvent when no handler is attached does nothing, so it needs no
    ''' listeners to be safe to raise. Handlers must match OnDebuggingChangeEventHandler.
    ''' </summary>
    Event OnDebuggingChange As OnDebuggingChangeEventHandler

    ''' <summary>
    ''' Four consecutive license indexes from 0 to 3. Each constant has a distinct value, so a
    ''' single Integer can select exactly one of them.
    ''' </summary>
    Private Const LicenseIndexUnlicensed As Integer = 0
    Private Const LicenseIndexTrialDays As Integer = 1
    Private Const LicenseIndexTrialUses As Integer = 2
    Private Const LicenseIndexFullyLicensed As Integer = 3

    ''' <summary>
    ''' A ListViewItem can belong to only one ListView at a time. Before any saved item is put back
    ''' into a list, it has to be removed from its current owner or cloned, because adding it while
    ''' still owned throws.
    ''' </summary>
    Private m_SavedItems As List(Of ListViewItem)

#End Region

End Class
