' Declares the controls and instance state of a Windows Forms form that edits one template. Its
' inputs are a name, a frequency, a server address, four groups of window, time and day selectors,
' cache and temp directories, several check boxes, VNC options and a reboot choice. The form also
' keeps a template ID, a computer ID, a DataSet and language-pack flags. It implements
' INotifyPropertyChanged, so code bound through that interface can listen for property changes.
' Option Strict forbids implicit narrowing conversions and late binding, and Option Explicit
' requires every variable to be declared.
Option Strict On
Option Explicit On

Imports EvvaLinCommon
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports MireVia.Globals

Partial Public Class frmTemplate
    Inherits System.Windows.Forms.Form
    Implements System.ComponentModel.INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures attach to these controls' events through Handles clauses, and
    ''' Friend makes each control reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents barStatus As System.Windows.Forms.StatusBar
    Friend WithEvents cmUserGroups As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' Free-text inputs like this one and txtSvrAddress accept any string, so any format rules have
    ''' to be checked before the value is used.
    ''' </summary>
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cbxFreq As System.Windows.Forms.ComboBox
    Friend WithEvents txtSvrAddress As System.Windows.Forms.TextBox
    Friend WithEvents cbxSWindow As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Despite the cbx prefix, this is a DateTimePicker, so it holds a DateTime value rather than a
    ''' list selection, and the same holds for cbxBTime, cbxUTime and cbxPTime.
    ''' </summary>
    Friend WithEvents cbxSTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxSDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxBWindow As System.Windows.Forms.ComboBox
    Friend WithEvents cbxBTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxBDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUWindow As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxUDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtCacheDir As System.Windows.Forms.TextBox
    Friend WithEvents txtTempDir As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These check boxes each hold an independent true/false value, so any combination of the three
    ''' is possible.
    ''' </summary>
    Friend WithEvents chkCUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkCApps As System.Windows.Forms.CheckBox
    Friend WithEvents chkCPatch As System.Windows.Forms.CheckBox
    Friend WithEvents cbxSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPWindow As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxPDay As System.Windows.Forms.ComboBox
    Friend WithEvents chkAllowVNC As System.Windows.Forms.CheckBox
    Friend WithEvents cbxVNCMode As System.Windows.Forms.ComboBox
    Friend WithEvents cbxReboot As System.Windows.Forms.ComboBox
    Friend WithEvents btnNewSched As System.Windows.Forms.Button
    Friend WithEvents btnEditSched As System.Windows.Forms.Button

    ''' <summary>
    ''' This is the only Public field, so other classes can set or read it directly, and it is 0
    ''' until something assigns it.
    ''' </summary>
    Public m_TemplateID As Integer
    ''' <summary>
    ''' At class level Dim means Private, so this field and the following Dim fields are visible
    ''' only inside this class, and this ID starts at 0.
    ''' </summary>
    Dim m_ComputerID As Integer
    Dim m_permid As String
    ''' <summary>
    ''' Starts as Nothing, so any member call on it before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim objDB As db
    Dim tTip As ToolTip

    ''' <summary>
    ''' Starts as Nothing until a DataSet is assigned, so readers must not assume any tables exist.
    ''' </summary>
    Dim m_AllProperties As System.Data.DataSet

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, so comparisons must allow for Nothing.
    ''' </summary>
    Private _selectedLanguagePack As String


    Private _languagePackEnabled As Boolean

    ''' <summary>
    ''' Boolean fields default to False, so this flag and _languagePackEnabled both start False.
    ''' </summary>
    Private ShownMessage As Boolean

    ''' <summary>
    ''' The event is Private to the class, yet because it implements
    ''' INotifyPropertyChanged.PropertyChanged, handlers can still subscribe through a reference
    ''' typed as that interface, and only this class can raise it.
    ''' </summary>
    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

End Class
