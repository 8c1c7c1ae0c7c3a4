' Declares the controls and working state of a multi-page wizard form, as one partial piece of the
' frmAgentWizard class. Every control is held in a Friend WithEvents field, so methods of the
' class can bind to its events with Handles clauses, and any code in the same assembly can reach
' it. The section banners group the tab pages and their inputs: a welcome step, then pages for
' event logs, system info, performance counters, services, files, network hosts and protocols,
' comparison, frequency, contact, message and finish. The plain Dim fields at the end are private
' per-form state.
Imports System.Data.Sql
Imports System.Windows
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports EvvaLinCommon
Imports EvvaLin
Imports MireVia.Classes.Automation.Agent
Imports MireVia.Library.Enums.Monitors
Imports EvvaLin.Controls
Imports DevExpress.XtraNavBar.NavBarControl
Imports MireVia.Classes.Monitor
Imports Monitors = MireVia.Classes.Monitor.DefaultMonitorTemplateClassProvider

Partial Public Class frmAgentWizard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A TabControl shows one TabPage at a time, so a wizard built from the TabPage fields below
    ''' can step through its pages by changing the selected tab; WithEvents allows Handles clauses
    ''' on its selection events.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ' - - - - - - - - - - - - - - - - - - - - - -
    'WELCOME PAGE
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabStart As System.Windows.Forms.TabPage
    Friend WithEvents TabMaint As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnMainNext As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons that share one parent container are mutually exclusive in Windows Forms, so if
    ''' these seven buttons sit on the same page, at most one of them is checked at any moment.
    ''' </summary>
    Friend WithEvents rbMMS As System.Windows.Forms.RadioButton
    Friend WithEvents rbMMPC As System.Windows.Forms.RadioButton
    Friend WithEvents rbMMSI As System.Windows.Forms.RadioButton
    Friend WithEvents rbMML As System.Windows.Forms.RadioButton
    Friend WithEvents rbMMF As System.Windows.Forms.RadioButton
    Friend WithEvents rbMMN As System.Windows.Forms.RadioButton
    Friend WithEvents rbMSM As System.Windows.Forms.RadioButton

    ' - - - - - - - - - - - - - - - - - - - - - -
    ' EVENT LOG
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabEvent As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' SYSTEM INFO
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabSystemInfo As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' PERFORMANCE COUNTERS
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabPerf As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' SERVICES PAGE
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabServices As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' FILES/DIRS
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabFiles As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox's Text is always a String, possibly empty, so code that reads this value has to
    ''' handle the empty case itself.
    ''' </summary>
    Friend WithEvents txtParam As System.Windows.Forms.TextBox
    Friend WithEvents lblParam As System.Windows.Forms.Label
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' FOLDER PROP PAGE
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabWhere As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as RadioButtons rather than CheckBoxes, so within one container checking either of
    ''' these two unchecks the other.
    ''' </summary>
    Friend WithEvents rbPUDP As System.Windows.Forms.RadioButton
    Friend WithEvents rbPSNMP As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A ComboBox with the default DropDown style accepts typed text as well as list items, so
    ''' SelectedIndex can be -1 while Text is non-empty.
    ''' </summary>
    Friend WithEvents cbxComputers As System.Windows.Forms.ComboBox
    Friend WithEvents lblComputer As System.Windows.Forms.Label
    ' - - - - - - - - - - - - - - - - - - - - - -
    ' LOCATION PAGE
    ' - - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents cbxLocations As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxClients As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    Friend WithEvents cbxMaintTask As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEvtSource As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The event ID is entered as free text, not in a numeric control, so any numeric use needs
    ''' parsing, and empty or non-digit input fails there.
    ''' </summary>
    Friend WithEvents txtEventID As System.Windows.Forms.TextBox
    Friend WithEvents txtEventMsg As System.Windows.Forms.TextBox


    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbxSystemInfo As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbxPerfCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPerfInstance As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    Friend WithEvents cbxSvcProcess As System.Windows.Forms.ComboBox
    Friend WithEvents lblSrvProcName As System.Windows.Forms.Label
    Friend WithEvents cbxSrvProcName As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A CheckBox holds an independent Boolean, unlike the radio buttons above, so its state does
    ''' not depend on any other control.
    ''' </summary>
    Friend WithEvents ChkSrvProcType As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtFileDir As System.Windows.Forms.TextBox

    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbxEvtType As System.Windows.Forms.ComboBox
    Friend WithEvents cbxEvtLogFile As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These two CheckBoxes are independent of each other, so all four combinations of checked and
    ''' unchecked are possible.
    ''' </summary>
    Friend WithEvents chkFileDirectory As System.Windows.Forms.CheckBox
    Friend WithEvents chkFileDirExists As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ' - - - - - - - - - - - - - - - - - - - - -
    ' HOST PAGE FOR PING
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabHost As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - -
    ' NETWORK  - TCP/UDP
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabTCPUDP As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - -
    ' NETWORK  - SNMP
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabSNMP As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - -
    ' COMPARE PAGE
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabCompare As System.Windows.Forms.TabPage
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblComparisonTitle As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbxComparor As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblCompareAgainst As System.Windows.Forms.Label
    ''' <summary>
    ''' As a ComboBox, this can carry a typed port value outside its list, so its Text needs
    ''' checking as well as its selection.
    ''' </summary>
    Friend WithEvents cbxPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both network inputs are plain TextBoxes, so the community string and the OID arrive as
    ''' unvalidated strings that may be empty.
    ''' </summary>
    Friend WithEvents txtNetCommunity As System.Windows.Forms.TextBox
    Friend WithEvents txtNetOID As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ' - - - - - - - - - - - - - - - - - - - - -
    ' OFTEN PAGE
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabOften As System.Windows.Forms.TabPage
    ' - - - - - - - - - - - - - - - - - - - - -
    ' CONTACT PAGE
    ' - - - - - - - - - - - - - - - - - - - - -
    Friend WithEvents TabContact As System.Windows.Forms.TabPage

    Friend WithEvents TabMessage As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel reports clicks through its LinkClicked event, which WithEvents lets a Handles
    ''' clause receive.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabFinish As System.Windows.Forms.TabPage
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckBoxes inside a GroupBox do not exclude one another, so any combination of the seven
    ''' days can be checked, including none at all.
    ''' </summary>
    Friend WithEvents gbxDaysOfWeek As System.Windows.Forms.GroupBox
    Friend WithEvents chkDay7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDay1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level Dim fields are Private, and Integer fields start at 0 and Boolean fields at
    ''' False, so until they are assigned, mComputerID, AgentType and ProtoType read 0 and SQLAgent
    ''' reads False.
    ''' </summary>
    Dim mComputerID As Integer
    Dim AgentType As Integer
    Dim ProtoType As Integer
    Dim SQLAgent As Boolean
    ''' <summary>
    ''' Both fields start at 0, the same value as the first index of a TabControl, so before either
    ''' is assigned it cannot be told apart from a real value of 0.
    ''' </summary>
    Dim PrevTab As Integer
    Dim PrevTab2 As Integer
    ''' <summary>
    ''' This reference starts as Nothing, so a member access on it before it is assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim objDB As db

End Class
