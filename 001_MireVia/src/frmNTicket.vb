' Declares the state of a Windows Forms window: integer keys and a status code, two dates, a file
' name, two 1-based VB Collections, two string lists and the controls on five tab pages. No
' methods appear here, so nothing runs in this code. Fields declared with New exist as soon as the
' form is built. The others keep their type's default until they are assigned: 0, False, Nothing
' or DateTime.MinValue.
Imports System.ComponentModel

Partial Public Class frmNTicket
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside the class can set it directly, for example before the window is
    ''' shown. Like every Integer field here, it reads 0 until it is assigned.
    ''' </summary>
    Public mTicketID As Integer
    Public mTimerID As Integer
    ''' <summary>
    ''' Private, unlike the two IDs above, so only this class can change it.
    ''' </summary>
    Private mTicketDataID As Integer

    Private objdb As db

    Private m_userid As Integer
    Private m_OwnerID As Integer
    Private m_ClientID As Integer
    Private m_ComputerID As Integer
    Private m_DeviceID As Integer
    Private m_Status As Integer
    Private m_FileName As String
    ''' <summary>
    ''' An unset Date field holds DateTime.MinValue, which still reads as a valid date rather than
    ''' as an empty value.
    ''' </summary>
    Private m_OrigDueDate As Date
    Private m_StartDate As Date
    Private m_Type As Integer

    ''' <summary>
    ''' Like mloading below, this Boolean starts False.
    ''' </summary>
    Private mFullHeaders As Boolean
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, not 0, so loops over it run from 1 to
    ''' Count.
    ''' </summary>
    Private mFilewatchers As New Collection
    Private mloading As Boolean
    ''' <summary>
    ''' Like mFilewatchers, this is a 1-based VB Collection.
    ''' </summary>
    Private mTempFiles As New Collection

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' A class-level Dim is Private. It has no New, so it is Nothing until it is assigned.
    ''' </summary>
    Dim tTip As ToolTip
    Private changed As Boolean
	''' <summary>
	''' WithEvents lets methods of this class handle the control's events through Handles clauses,
	''' and it keeps them bound when the field is reassigned.
	''' </summary>
	Friend WithEvents lblLevel As Label
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents lblLocation As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblCompany As Label
    Friend WithEvents Panel11 As Panel
    Friend WithEvents lblPhone As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblContact As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblUpdate As Label
	Friend WithEvents pnlInfoBase As GroupBox
	Friend WithEvents Panel15 As Panel
	Friend WithEvents chkPublish As CheckBox
	Friend WithEvents pnlInfoData As Panel
	Friend WithEvents txtInfoData As TextBox
	Friend WithEvents Panel16 As Panel
	Friend WithEvents cbxInfoSCat As ComboBox
	Friend WithEvents Label23 As Label
	Friend WithEvents cbxInfoCat As ComboBox
	Friend WithEvents Label24 As Label
	Friend WithEvents Panel12 As Panel
	Friend WithEvents txtInfoAuthor As TextBox
	Friend WithEvents Label1 As Label
	Friend WithEvents txtInfoKeywords As TextBox
	Friend WithEvents Label8 As Label
	Friend WithEvents Panel13 As Panel
	Friend WithEvents txtInfoTitle As TextBox
	Friend WithEvents Label15 As Label
	Friend WithEvents lblInfoClient As Label
    ''' <summary>
    ''' This field is not declared WithEvents, so Handles clauses cannot bind to it, and handlers
    ''' for it would need AddHandler.
    ''' </summary>
    Private cmUsers As ContextMenu
	Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tbpReading As TabPage
    Friend WithEvents tbpTicket As TabPage
    Friend WithEvents tbpItems As TabPage
    Friend WithEvents tbpTime As TabPage
    Friend WithEvents tbpInfo As TabPage
    Friend WithEvents Panel14 As Panel
    Friend WithEvents pnlExtraData As Panel
    Friend WithEvents wbReadingView As WebBrowser
	Friend WithEvents Panel19 As Panel
	Friend WithEvents Panel18 As Panel
	Friend WithEvents cbxProjects As ComboBox
	Friend WithEvents Label12 As Label
	Friend WithEvents Panel17 As Panel
	Friend WithEvents cbxAsset As ComboBox
	Friend WithEvents Label5 As Label
	Friend WithEvents txtCCEmail As TextBox
	Friend WithEvents Label10 As Label
    Friend WithEvents ToolBarButton1 As ToolBarButton
    Friend WithEvents ToolBarButton3 As ToolBarButton
    Friend WithEvents ToolBarButton4 As ToolBarButton
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents chkInfoArticle As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents chkInfoPublic As CheckBox
    Friend WithEvents Label25 As Label
    Friend WithEvents cbxInfoImportance As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents gbxExtraData As GroupBox
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents cbxTimeStatus As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtTimeDate As DateTimePicker
    Friend WithEvents Label19 As Label
    Friend WithEvents txtTimeDesc As TextBox
    Friend WithEvents txtTimeMins As TextBox
    Friend WithEvents lnlMin As Label
    Friend WithEvents txtTimeHours As TextBox
    Friend WithEvents lblhour As Label
    Friend WithEvents txtRequest As TextBox
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Splitter2 As Splitter
    Friend WithEvents Panel27 As Panel
    Friend WithEvents cbxTCategory As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TimeChart As QuadeLia
    Friend WithEvents MenuItem17 As MenuItem
    Friend WithEvents MenuItem16 As MenuItem
    Friend WithEvents Panel33 As Panel
    Friend WithEvents Panel32 As Panel
    ''' <summary>
    ''' An ArrayList stores Object items, so reads from it need a cast. It has no New, so it stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Dim TimeTips As ArrayList
    ''' <summary>
    ''' Both asset lists start empty: the designer's computer radio button reads them while the
    ''' window is made, before the ticket's client fills them.
    ''' </summary>
    Private assetListComputers As New List(Of String)
    Private assetListNetworkDevices As New List(Of String)
    ''' <summary>
    ''' Has no New here, so it is Nothing until it is assigned.
    ''' </summary>
    Private components As IContainer

#End Region
End Class
